' Stand-in for the outside library XLSLib: reads the first sheet of an .xls or .xlsx file with the
' package ExcelDataReader.
Public Class clsXLSLib
    ''' <summary>
    ''' With header True the first row gives the column names, else the columns are Column1, Column2, ...
    ''' </summary>
    Public Function Get_Excel(ByVal file As String, ByVal header As Boolean) As DataTable
        Dim table As New DataTable
        Using stream As IO.FileStream = IO.File.OpenRead(file), reader As ExcelDataReader.IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(stream)
            Dim firstRow As Boolean = True
            While reader.Read()
                If firstRow Then
                    For i As Integer = 0 To reader.FieldCount - 1
                        table.Columns.Add(If(header AndAlso reader.GetValue(i) IsNot Nothing, reader.GetValue(i).ToString(), "Column" & (i + 1)))
                    Next
                End If
                If Not (firstRow AndAlso header) Then
                    Dim row As DataRow = table.NewRow()
                    For i As Integer = 0 To reader.FieldCount - 1
                        row(i) = If(reader.GetValue(i), DBNull.Value)
                    Next
                    table.Rows.Add(row)
                End If
                firstRow = False
            End While
        End Using
        Return table
    End Function
End Class
