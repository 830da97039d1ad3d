''' <summary>
''' MDI main window of DokMD and DokSA. On load it reads the settings into Globals, loads the users
''' from users.xml beside the program, keeps the print spooler fMehrfachdruck as hidden child and
''' opens the work form that the part's start hands in.
''' </summary>
Public Class frmMain
    Private m_Arbeitsform As Form

    Public Sub New(ByVal Arbeitsform As Form)
        InitializeComponent()
        m_Arbeitsform = Arbeitsform
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim settings As Specialized.NameValueCollection = Configuration.ConfigurationManager.AppSettings
        sConnectionString = settings("ConnectionString")
        Packagegroesse = CInt(settings("Packagegroesse"))
        DelayTime = CInt(settings("DelayTime"))
        If settings("temppfad") <> "" Then
            temppfad = settings("temppfad")
        End If

        Userdata.ReadXml(Application.StartupPath & "\users.xml")
        For Each r As DataRow In Userdata.Tables(0).Rows
            r(0) = DecryptText(r(0).ToString, "Selbstanzeigen")
        Next

        ' Shown once, so that its window belongs to this thread; InitForm hides it again.
        fMehrfachdruck = New frmMehrfachdruck
        fMehrfachdruck.MdiParent = Me
        fMehrfachdruck.Show()
        fMehrfachdruck.InitForm()

        ' Shown disabled: Mono's MDI activation would otherwise fire the Leave of the work form's
        ' first field (DokSA's partner number) before anything was typed.
        m_Arbeitsform.MdiParent = Me
        m_Arbeitsform.Enabled = False
        m_Arbeitsform.Show()
        m_Arbeitsform.Enabled = True
    End Sub

    Private Sub BenutzerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BenutzerToolStripMenuItem.Click
        Dim frm As New frmBenutzer
        frm.MdiParent = Me
        frm.Show()
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        Me.Close()
    End Sub
End Class
