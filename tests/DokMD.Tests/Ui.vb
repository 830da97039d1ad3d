''' <summary>
''' Drives the forms as the user does, in this process under the X display of the test run.
''' </summary>
Module Ui
    ''' <summary>
    ''' Lets the forms handle their messages for a while.
    ''' </summary>
    Sub Pump(Optional ByVal ms As Integer = 300)
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Date.Now < until
    End Sub

    ''' <summary>
    ''' Opens the main window with a work form, as each part's My.Application start does.
    ''' </summary>
    Function Start(ByVal work As Form) As frmMain
        Dim main As New frmMain(work)
        main.Show()
        Pump()
        Return main
    End Function

    ''' <summary>
    ''' Answers the next modal dialog while the form under test waits in it.
    ''' </summary>
    Sub OnDialog(ByVal answer As Action(Of Form))
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal AndAlso f.Visible Then
                                       t.Stop()
                                       answer(f)
                                       Exit Sub
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>
    ''' Types a file name into an open file dialog and clicks Open.
    ''' </summary>
    Sub ChooseFile(ByVal dialog As Form, ByVal file As String)
        Dim all As List(Of Control) = AllControls(dialog)
        all.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        all.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
    End Sub

    Function AllControls(ByVal parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each c As Control In parent.Controls
            all.Add(c)
            all.AddRange(AllControls(c))
        Next
        Return all
    End Function

    Function DataFile(ByVal name As String) As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", name)
    End Function
End Module
