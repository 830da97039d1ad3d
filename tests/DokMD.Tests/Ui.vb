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
    ''' Pumps until the condition holds, at most for the given seconds.
    ''' </summary>
    Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > until Then Return False
            Pump(100)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Puts stand-ins for the desktop's viewer (xdg-open) and printer (lp) first on PATH; each
    ''' writes its name and the file it is handed into the returned file.
    ''' </summary>
    Function FakeDesktop() As String
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim handed As String = IO.Path.Combine(dir, "handed.txt")
        For Each name As String In {"xdg-open", "lp"}
            Dim script As String = IO.Path.Combine(dir, name)
            IO.File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo """ & name & " $*"" >> " & handed & vbLf)
            Process.Start("chmod", "+x " & script).WaitForExit()
        Next
        Environment.SetEnvironmentVariable("PATH", dir & ":" & Environment.GetEnvironmentVariable("PATH"))
        IO.File.WriteAllText(handed, "")
        Return handed
    End Function

    ''' <summary>
    ''' The rows of the print spooler's list: type, count and status of each job.
    ''' </summary>
    Function SpoolerRows() As String()
        Return fMehrfachdruck.lvDruckauftraege.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text & "|" & i.SubItems(3).Text & "|" & i.SubItems(4).Text).ToArray()
    End Function

    ''' <summary>
    ''' Selects a job in the spooler and opens its context menu, as a right click does.
    ''' </summary>
    Sub SpoolerMenu(ByVal index As Integer)
        fMehrfachdruck.lvDruckauftraege.Items(index).Selected = True
        Dim popup As Reflection.MethodInfo = GetType(ContextMenu).GetMethod("OnPopup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        popup.Invoke(fMehrfachdruck.ContextMenu1, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Opens the main window with a work form, as each part's My.Application start does, on the
    ''' empty job and user tables of a new process.
    ''' </summary>
    Function Start(ByVal work As Form) As frmMain
        _HashDruckanzeige = Hashtable.Synchronized(New Hashtable())
        _HashThreads.Clear()
        Userdata = New DataSet
        Dim main As New frmMain(work)
        main.Show()
        Pump()
        Return main
    End Function

    ''' <summary>
    ''' Answers the next modal dialog while the form under test waits in it, or every one until
    ''' the returned timer is stopped.
    ''' </summary>
    Function OnDialog(ByVal answer As Action(Of Form), Optional ByVal every As Boolean = False) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal AndAlso f.Visible Then
                                       If Not every Then t.Stop()
                                       answer(f)
                                       Exit Sub
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Closes the main window. Closing moves the focus, and a work form may answer that with
    ''' messages (DokSA's empty partner number), which are closed too.
    ''' </summary>
    Sub Quit(ByVal main As frmMain)
        Dim t As Timer = OnDialog(Sub(d) d.Close(), True)
        main.Close()
        Pump()
        t.Stop()
    End Sub

    ''' <summary>
    ''' Clicks an import button and picks the file in its dialog.
    ''' </summary>
    Sub Import(ByVal button As Button, ByVal file As String)
        OnDialog(Sub(d) ChooseFile(d, DataFile(file)))
        button.PerformClick()
        Pump()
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

    ''' <summary>
    ''' Points the data classes at the database of app.config, as the start does.
    ''' </summary>
    Sub Connect()
        sConnectionString = Configuration.ConfigurationManager.AppSettings("ConnectionString")
    End Sub

    ''' <summary>
    ''' Points the data classes at a pool of their own that holds one connection, so a call that
    ''' leaves its connection open makes the next one fail.
    ''' </summary>
    Sub ConnectWithOneConnection()
        Connect()
        sConnectionString &= ";Max Pool Size=1;Connect Timeout=3;Application Name=" & Guid.NewGuid().ToString("N")
    End Sub

    ''' <summary>
    ''' The text of a message box, which Mono's MessageBox keeps in a field of its form.
    ''' </summary>
    Function MessageText(ByVal box As Form) As String
        Return box.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) CStr(f.GetValue(box))).FirstOrDefault(Function(s) s IsNot Nothing AndAlso s <> box.Text)
    End Function

    Function GridValues(ByVal grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid, ByVal column As String) As String()
        Return Enumerable.Range(0, grid.Splits(0).Rows.Count).Select(Function(i) grid.Columns(column).CellValue(i).ToString).ToArray()
    End Function

    Function DataFile(ByVal name As String) As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", name)
    End Function
End Module
