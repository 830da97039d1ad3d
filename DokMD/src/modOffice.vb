Module modOffice
    ''' <summary>
    ''' Fetches an office document from the table doks into temppfad and hands it to the desktop,
    ''' to its printer when drucken is True, else to its viewer. Throws when the document is not
    ''' found, so the caller skips it. frm, the calling form, is taken as frmMD passes it.
    ''' </summary>
    Public Sub print_office(ByVal dokumentid As String, ByVal frm As Form, ByVal drucken As Boolean)
        Dim dateiname As String = temppfad & dokumentid & ".doc"
        Dim dm As New DocMgmt
        If Not dm.Get_From_DB(dokumentid, dateiname) Then
            Throw New Exception("print_office::" & dokumentid & "::Dokument nicht gefunden")
        End If
        Dim PDFPRN As New clsPDF_print_show
        PDFPRN.PrintPDF(dateiname, If(drucken, clsPDF_print_show.Enum_Art.Drucken, clsPDF_print_show.Enum_Art.Anzeigen))
    End Sub
End Module
