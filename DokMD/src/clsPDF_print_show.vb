''' <summary>
''' Hands a file to the desktop: its viewer to show it, or its printer to print it. Under Mono on
''' Linux the shell hands no document on, so xdg-open shows it and lp prints it.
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
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            psi = New ProcessStartInfo(If(Art = Enum_Art.Drucken, "lp", "xdg-open"), """" & Dateiname & """")
            psi.UseShellExecute = False
        End If
        Process.Start(psi)
    End Sub
End Class
