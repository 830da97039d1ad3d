Namespace MyNameSpace
    ''' <summary>
    ''' Reads a text file of separated values into a new table of a DataSet. With hasHeader the
    ''' first line gives the column names; fields are taken as they stand, without quoting rules.
    ''' </summary>
    Public Class CSVDataAdapter
        Private m_file As String
        Private m_hasHeader As Boolean
        Private m_separator As Char

        Public Sub New(ByVal file As String, ByVal hasHeader As Boolean, ByVal separator As Char)
            m_file = file
            m_hasHeader = hasHeader
            m_separator = separator
        End Sub

        Public Function Fill(ByVal ds As DataSet) As Integer
            Dim table As New DataTable
            Dim header As Boolean = m_hasHeader
            For Each line As String In IO.File.ReadAllLines(m_file)
                If line.Trim() = "" Then Continue For
                Dim fields() As String = line.Split(m_separator)
                If header Then
                    For Each name As String In fields
                        table.Columns.Add(name.Trim())
                    Next
                    header = False
                    Continue For
                End If
                While table.Columns.Count < fields.Length
                    table.Columns.Add()
                End While
                table.Rows.Add(fields)
            Next
            ds.Tables.Add(table)
            Return table.Rows.Count
        End Function
    End Class
End Namespace
