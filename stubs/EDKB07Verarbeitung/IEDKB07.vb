' Stand-in for the interface assembly of the COLD print service, written from its one caller,
' frmMehrfachdruck.StartColdDruckJob, which reaches the service over .NET Remoting.
Namespace EDKB07Verarbeitung
    Public Interface IEDKB07
        ''' <summary>
        ''' Builds one PDF of the documents in DokumentDaten and hands it back in file as a byte array.
        ''' </summary>
        Sub GetColdMehrfachDruck(ByVal tgnummer As String, ByVal jobid As Integer, ByVal DokumentDaten As DataTable, ByRef file As Object)
    End Interface
End Namespace
