Public Class frmBenutzer

    Private Sub frmBenutzer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DokList.DataSource = Userdata.Tables(0)
        DokList.DataMember = Userdata.Tables(0).TableName
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        'Anpassung der Werte in der Datenbank
        For Each r As DataRow In Userdata.Tables(0).Rows
            ' Rows hold ciphertext until the decrypt loop below.
            r(0) = EncryptText(r(0).ToString, "Selbstanzeigen")
        Next

        Userdata.WriteXml(Application.StartupPath & "\users.xml")
        ' Clear first so ReadXml rebuilds the table from the file rather than merging into it.
        Userdata.Tables.Clear()
        Userdata.ReadXml(Application.StartupPath & "\users.xml")

        For Each r As DataRow In Userdata.Tables(0).Rows
            r(0) = DecryptText(r(0).ToString, "Selbstanzeigen")
        Next

        ' Clear removed the bound table; unbind before binding the new one.
        DokList.DataSource = Nothing
        DokList.DataSource = Userdata.Tables(0)
        DokList.DataMember = Userdata.Tables(0).TableName

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Me.Close()
    End Sub
End Class
