''' <summary>
''' Asks for the sheet of ExcelFile; ExcelSheet holds the name entered, confirmed with OK.
''' </summary>
Public Class frmExcelSheets
    Private m_ExcelFile As String

    Public Property ExcelFile() As String
        Get
            Return m_ExcelFile
        End Get
        Set(ByVal Value As String)
            m_ExcelFile = Value
            Me.Text = "Excel-Tabellenblatt: " & IO.Path.GetFileName(Value)
        End Set
    End Property

    Public ReadOnly Property ExcelSheet() As String
        Get
            Return txtSheet.Text
        End Get
    End Property
End Class
