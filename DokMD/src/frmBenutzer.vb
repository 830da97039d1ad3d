Public Class frmBenutzer

    Private Sub frmBenutzer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BenutzerList.DataSource = Userdata.Tables(0)
        BenutzerList.DataMember = Userdata.Tables(0).TableName
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        'Anpassung der Werte in der Datenbank
        ' The copy takes the ciphertext, so Userdata keeps the plain values when writing fails.
        Dim Kopie As DataSet = Userdata.Copy()
        For Each r As DataRow In Kopie.Tables(0).Rows
            r(0) = EncryptText(r(0).ToString, "Selbstanzeigen")
        Next

        ' With its schema the file gives the table back even when it holds no user.
        Kopie.WriteXml(Application.StartupPath & "\users.xml", XmlWriteMode.WriteSchema)
        ' Clear first so ReadXml rebuilds the table from the file rather than merging into it.
        Userdata.Tables.Clear()
        Userdata.ReadXml(Application.StartupPath & "\users.xml")

        For Each r As DataRow In Userdata.Tables(0).Rows
            r(0) = DecryptText(r(0).ToString, "Selbstanzeigen")
        Next

        ' Clear removed the bound table; unbind before binding the new one.
        BenutzerList.DataSource = Nothing
        BenutzerList.DataSource = Userdata.Tables(0)
        BenutzerList.DataMember = Userdata.Tables(0).TableName

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Me.Close()
    End Sub
End Class
