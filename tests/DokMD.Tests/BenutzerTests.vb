Imports DokMD

''' <summary>
''' Each test copies the text of users.xml beside the program before it acts and writes that text
''' back in Finally, so even a failed assertion leaves the user file unchanged for the other tests.
''' </summary>
Public Class BenutzerTests
    <Fact>
    Sub A_user_added_and_saved_is_stored_encrypted_and_there_again_after_a_restart()
        Dim file As String = IO.Path.Combine(Application.StartupPath, "users.xml")
        Dim original As String = IO.File.ReadAllText(file)
        Try
            Dim main As frmMain = Start(New frmMD)
            main.BenutzerToolStripMenuItem.PerformClick()
            Pump()
            Dim frm As frmBenutzer = main.MdiChildren.OfType(Of frmBenutzer).Single()
            Dim grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid = frm.BenutzerList
            ' Moving the current cell into the grid's new row and typing into it adds a user named
            ' ux9999.
            grid.CurrentCell = grid.Rows(grid.NewRowIndex).Cells(0)
            grid.BeginEdit(True)
            grid.EditingControl.Text = "ux9999"
            grid.EndEdit()
            ' Moving back to row 0 commits the new row before the save button is clicked.
            grid.CurrentCell = grid.Rows(0).Cells(0)
            Pump()
            frm.ToolStripButton2.PerformClick()
            Pump()
            Quit(main)

            Dim saved As String = IO.File.ReadAllText(file)
            ' The saved file must not hold the name as plain text, only in its EncryptText form
            ' under the key Selbstanzeigen.
            Assert.DoesNotContain("ux9999", saved)
            Assert.Contains(EncryptText("ux9999", "Selbstanzeigen"), saved)

            ' Start replaces Userdata with an empty DataSet, so finding ux9999 after the restart
            ' shows it was read back from the file.
            main = Start(New frmMD)
            Assert.Contains("ux9999", Userdata.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
            Quit(main)
        Finally
            IO.File.WriteAllText(file, original)
        End Try
    End Sub

    <Fact>
    Sub A_save_that_cannot_write_the_file_keeps_the_users_readable()
        Dim file As String = IO.Path.Combine(Application.StartupPath, "users.xml")
        Dim original As String = IO.File.ReadAllText(file)
        Try
            Dim main As frmMain = Start(New frmMD)
            main.BenutzerToolStripMenuItem.PerformClick()
            Pump()
            Dim frm As frmBenutzer = main.MdiChildren.OfType(Of frmBenutzer).Single()
            Dim users As String() = Userdata.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray()
            ' A directory under the file's name makes the save's write throw.
            IO.File.Delete(file)
            IO.Directory.CreateDirectory(file)
            Assert.ThrowsAny(Of Exception)(Sub() frm.ToolStripButton2.PerformClick())
            ' After the failed write, Userdata must still hold the same plain names in the same
            ' order.
            Assert.Equal(users, Userdata.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
            Quit(main)
        Finally
            ' The directory has to be removed before the file can be written back under the same
            ' path.
            If IO.Directory.Exists(file) Then IO.Directory.Delete(file)
            IO.File.WriteAllText(file, original)
        End Try
    End Sub
End Class
