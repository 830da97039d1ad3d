' Stand-in for the COLD print service: serves EDKB07Verarbeitung.IEDKB07 over .NET Remoting on
' 127.0.0.1 at the port of its setting, and answers each request with one PDF built from the rows
' it is sent, a page per document with its fields.
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Module Server
    Sub Main()
        PdfSharp.Fonts.GlobalFontSettings.FontResolver = New DejaVuFont
        Dim props As New Hashtable From {{"port", Configuration.ConfigurationManager.AppSettings("Port")}, {"bindTo", "127.0.0.1"}}
        ChannelServices.RegisterChannel(New Tcp.TcpChannel(props, Nothing, Nothing), False)
        RemotingConfiguration.RegisterWellKnownServiceType(GetType(ColdDruck), "EDKB07Verarbeitung", WellKnownObjectMode.SingleCall)
        Console.WriteLine("COLD print service stand-in on 127.0.0.1:" & CStr(props("port")))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module

Public Class ColdDruck
    Inherits MarshalByRefObject
    Implements EDKB07Verarbeitung.EDKB07Verarbeitung.IEDKB07

    Private Shared ReadOnly Fields As String() = {"DokumentId", "PartnerNr", "PartnerName", "DokumentTyp", "Erstellungsdatum", "Typ"}

    Public Sub GetColdMehrfachDruck(ByVal tgnummer As String, ByVal jobid As Integer, ByVal DokumentDaten As DataTable, ByRef file As Object) Implements EDKB07Verarbeitung.EDKB07Verarbeitung.IEDKB07.GetColdMehrfachDruck
        Dim doc As New PdfDocument
        doc.Options.NoCompression = True
        doc.Options.CompressContentStreams = False
        Dim options As New XPdfFontOptions(PdfFontEncoding.WinAnsi)
        Dim title As New XFont("DejaVu Sans", 14, XFontStyleEx.Regular, options)
        Dim text As New XFont("DejaVu Sans", 11, XFontStyleEx.Regular, options)
        For Each row As DataRow In DokumentDaten.Rows
            Using g As XGraphics = XGraphics.FromPdfPage(doc.AddPage())
                g.DrawString("COLD-Druck Auftrag " & jobid & " (" & tgnummer & ")", title, XBrushes.Black, 50, 60)
                Dim y As Integer = 100
                For Each field As String In Fields
                    g.DrawString(field & ": " & row(field).ToString(), text, XBrushes.Black, 50, y)
                    y += 20
                Next
            End Using
        Next
        Dim ms As New System.IO.MemoryStream
        doc.Save(ms, False)
        file = ms.ToArray()
    End Sub
End Class

''' <summary>
''' PDFsharp finds no fonts of its own here: every face is DejaVu Sans from Debian's fonts-dejavu-core.
''' </summary>
Public Class DejaVuFont
    Implements PdfSharp.Fonts.IFontResolver

    Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As PdfSharp.Fonts.FontResolverInfo Implements PdfSharp.Fonts.IFontResolver.ResolveTypeface
        Return New PdfSharp.Fonts.FontResolverInfo("DejaVuSans")
    End Function

    Public Function GetFont(ByVal faceName As String) As Byte() Implements PdfSharp.Fonts.IFontResolver.GetFont
        Return System.IO.File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf")
    End Function
End Class
