''' <summary>
''' Hands a file to the desktop: its viewer to show it, or its print verb to print it.
''' </summary>
Public Class clsPDF_print_show
    Public Enum Enum_Art
        Anzeigen = 0
        Drucken = 1
    End Enum

    Public Sub PrintPDF(ByVal Dateiname As String, ByVal Art As Enum_Art)
        Dim psi As New ProcessStartInfo(Dateiname)
        psi.UseShellExecute = True
        If Art = Enum_Art.Drucken Then
            psi.Verb = "print"
        End If
        Process.Start(psi)
    End Sub
End Class
