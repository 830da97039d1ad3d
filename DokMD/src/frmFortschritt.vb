''' <summary>
''' Progress of a print run: the callers set the bar and the text of Label5.
''' </summary>
Public Class frmFortschritt

End Class
