Imports DokMD

''' <summary>
''' Both parts start in frmMain and parent the shared spooler form to it; DokMD also sets
''' Packagegroesse to 10 and fills Userdata from the user file.
''' </summary>
Public Class StartTests
    <Fact>
    Sub DokMD_start_shows_frmMD_and_keeps_the_spooler_hidden()
        Dim main As frmMain = Start(New frmMD)
        Assert.True(main.MdiChildren.OfType(Of frmMD).Single().Visible)
        Assert.Same(main, fMehrfachdruck.MdiParent)
        Assert.False(fMehrfachdruck.Visible)
        Assert.Equal(10, Packagegroesse)
        Assert.Contains("ux4711", Userdata.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        Quit(main)
    End Sub

    <Fact>
    Sub DokSA_start_shows_Form1()
        Dim main As frmMain = Start(New DokSA.Form1)
        Assert.True(main.MdiChildren.OfType(Of DokSA.Form1).Single().Visible)
        Assert.Same(main, fMehrfachdruck.MdiParent)
        Quit(main)
    End Sub
End Class
