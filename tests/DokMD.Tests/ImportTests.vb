Imports DokMD

Public Class ImportTests
    ''' <summary>
    ''' Starts DokMD, picks the file from the test data folder in Button4's dialog and returns the
    ''' entries of ListBox1 as strings, closing the window before the caller compares them.
    ''' </summary>
    Private Function ImportPartners(ByVal file As String) As String()
        Dim main As frmMain = Start(New frmMD)
        Dim md As frmMD = main.MdiChildren.OfType(Of frmMD).Single()
        Import(md.Button4, file)
        ImportPartners = md.ListBox1.Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray()
        Quit(main)
    End Function

    <Fact>
    Sub Import_of_a_csv_list_fills_ListBox1_with_the_first_column()
        Assert.Equal({"4711", "4712"}, ImportPartners("partner.csv"))
    End Sub

    <Fact>
    Sub Import_of_an_xlsx_list_fills_ListBox1_with_the_first_column()
        Assert.Equal({"4711", "4713"}, ImportPartners("partner.xlsx"))
    End Sub
End Class
