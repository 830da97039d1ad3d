' Stand-in for SQL Server: a TDS listener on 127.0.0.1 that hands every statement to PostgreSQL.
' SQL batches and sp_executesql run as given (brackets taken off, @name parameters kept), a stored
' procedure call runs the PostgreSQL function of the same name, and the key and base-table
' metadata that SqlCommandBuilder asks for come from PostgreSQL's catalog.
' Usage: SqlServer <port> <Npgsql connection string>
Imports System.Data
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports Npgsql

Module Listener
    Sub Main(ByVal args As String())
        ' Only loopback connections are accepted here, and each one gets its own thread and its
        ' own PostgreSQL connection.
        Dim server As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        server.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & args(0))
        Do
            Dim client As TcpClient = server.AcceptTcpClient()
            Dim session As New Session(client.GetStream(), args(1))
            Dim t As New Threading.Thread(AddressOf session.Run)
            t.IsBackground = True
            t.Start()
        Loop
    End Sub
End Module

''' <summary>
''' One client connection with its own PostgreSQL connection.
''' </summary>
Public Class Session
    Private Const PACKET_SIZE As Integer = 4096
    Private Const RESULT As Byte = 4
    Private ReadOnly m_Stream As Stream
    Private ReadOnly m_Pg As NpgsqlConnection

    Private Class Parameter
        Public Name As String
        Public Type As TdsType
        Public Value As Object
        Public Output As Boolean
    End Class

    Public Sub New(ByVal stream As Stream, ByVal pg As String)
        m_Stream = stream
        m_Pg = New NpgsqlConnection(pg)
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte
                Dim payload As Byte() = ReadMessage(type)
                If payload Is Nothing Then Exit Do
                Dim r As New BinaryReader(New MemoryStream(payload), Encoding.Unicode)
                Select Case type
                    Case &H12 : Send(PreLogin())
                    Case &H10 : Send(Login())
                    Case 1 : Send(Batch(r))
                    Case 3 : Send(Rpc(r))
                    ' Transaction manager requests and every other message type not matched above
                    ' only get an empty done here, with the attention acknowledge bit for type 6.
                    ' SQL Server carries out transaction requests.
                    Case Else
                        Dim w As New TdsWriter
                        w.Done(TdsWriter.TOKEN_DONE, If(type = 6, &H20US, 0US), 0, 0)
                        Send(w)
                End Select
            Loop
        Catch ex As IOException
        Finally
            m_Stream.Dispose()
            m_Pg.Dispose()
        End Try
    End Sub

    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadFully(header) Then Return Nothing
            type = header(0)
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadFully(body) Then Return Nothing
            message.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadFully(ByVal buffer As Byte()) As Boolean
        Dim read As Integer = 0
        While read < buffer.Length
            Dim n As Integer = m_Stream.Read(buffer, read, buffer.Length - read)
            If n = 0 Then Return False
            read += n
        End While
        Return True
    End Function

    Private Sub Send(ByVal w As TdsWriter)
        Dim data As Byte() = w.Buffer.ToArray()
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            ' Packets are always cut at 4096 bytes here, whatever size the client asked for at
            ' login. SQL Server uses the negotiated size.
            Dim n As Integer = Math.Min(PACKET_SIZE - 8, data.Length - offset)
            Dim last As Boolean = offset + n = data.Length
            Dim length As Integer = n + 8
            m_Stream.Write({RESULT, CByte(If(last, 1, 0)), CByte(length >> 8), CByte(length And &HFF), 0, 0, packetId, 0}, 0, 8)
            m_Stream.Write(data, offset, n)
            offset += n
            packetId = CByte((packetId + 1) And &HFF)
            If last Then Exit Do
        Loop
        m_Stream.Flush()
    End Sub

    ''' <summary>
    ''' Version, no encryption, no instance check, no MARS.
    ''' </summary>
    Private Function PreLogin() As TdsWriter
        Dim w As New TdsWriter
        ' Encryption byte 2 reports encryption as not supported, so no TLS handshake follows and
        ' the login travels in clear. SQL Server encrypts at least the login.
        Dim options As Byte()() = {New Byte() {11, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}}
        Dim tokens As Byte() = {0, 1, 2, 4}
        Dim offset As Integer = tokens.Length * 5 + 1
        For i As Integer = 0 To tokens.Length - 1
            w.W.Write(tokens(i))
            w.W.Write(CByte(offset >> 8))
            w.W.Write(CByte(offset And &HFF))
            w.W.Write(CByte(0))
            w.W.Write(CByte(options(i).Length))
            offset += options(i).Length
        Next
        w.W.Write(CByte(&HFF))
        For Each o As Byte() In options
            w.W.Write(o)
        Next
        Return w
    End Function

    ''' <summary>
    ''' Any login is accepted; its database is the one of the PostgreSQL connection.
    ''' </summary>
    Private Function Login() As TdsWriter
        ' User name, password and the requested database are never read here. SQL Server checks
        ' the credentials and switches to the database the login names. Only the database and
        ' collation changes are sent, without the language and packet-size changes SQL Server also
        ' reports.
        m_Pg.Open()
        Dim w As New TdsWriter
        w.EnvChange(1, m_Pg.Database)
        w.Token(&HE3, Sub(t)
                          t.W.Write(CByte(7))
                          t.W.Write(CByte(5))
                          t.W.Write(TdsType.Collation)
                          t.W.Write(CByte(0))
                      End Sub)
        w.Token(&HAD, Sub(t)
                          t.W.Write(CByte(1))
                          t.W.Write(New Byte() {&H74, 0, 0, 4})
                          t.BVarchar("Microsoft SQL Server")
                          t.W.Write(New Byte() {11, 0, 0, 0})
                      End Sub)
        w.Done(TdsWriter.TOKEN_DONE, 0, 0, 0)
        Return w
    End Function

    Private Shared Sub SkipAllHeaders(ByVal r As BinaryReader)
        r.BaseStream.Position = r.ReadUInt32()
    End Sub

    Private Function Batch(ByVal r As BinaryReader) As TdsWriter
        SkipAllHeaders(r)
        Dim sql As String = Encoding.Unicode.GetString(r.ReadBytes(CInt(r.BaseStream.Length - r.BaseStream.Position)))
        Dim w As New TdsWriter
        Try
            Execute(w, sql, New List(Of Parameter), TdsWriter.TOKEN_DONE)
        Catch ex As Exception
            Return ErrorResponse(ex, TdsWriter.TOKEN_DONE)
        End Try
        w.Done(TdsWriter.TOKEN_DONE, 0, 0, 0)
        Return w
    End Function

    ''' <summary>
    ''' sp_executesql (procedure id 10) runs its statement; any other name runs the function of
    ''' that name, with the input parameters as named arguments. Output parameters come back as
    ''' return values from the function's OUT columns; without them the function's rows are the
    ''' result set.
    ''' </summary>
    Private Function Rpc(ByVal r As BinaryReader) As TdsWriter
        SkipAllHeaders(r)
        Dim nameLength As UShort = r.ReadUInt16()
        Dim proc As String = If(nameLength = &HFFFF, "#" & r.ReadUInt16(), Encoding.Unicode.GetString(r.ReadBytes(nameLength * 2)))
        r.ReadUInt16()
        Dim params As New List(Of Parameter)
        While r.BaseStream.Position < r.BaseStream.Length
            Dim p As New Parameter
            p.Name = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            p.Output = (r.ReadByte() And 1) = 1
            p.Type = TdsType.Read(r)
            p.Value = p.Type.ReadValue(r)
            params.Add(p)
        End While
        Dim w As New TdsWriter
        Try
            If proc = "#10" Then
                ' The second sp_executesql parameter, the declaration list, is skipped. Each
                ' parameter is typed by its own TDS type rather than by the declaration, as SQL
                ' Server does.
                Execute(w, CStr(params(0).Value), params.Skip(2).ToList(), TdsWriter.TOKEN_DONEINPROC)
                ' The return status is always 0 here. SQL Server sends the value the procedure
                ' returns.
                w.W.Write(CByte(&H79))
                w.W.Write(0)
            Else
                Dim name As String = Regex.Replace(proc, "^(dbo\.)|[\[\]]", "")
                Dim inputs As IEnumerable(Of Parameter) = params.Where(Function(p) Not p.Output)
                Dim sql As String = "select * from " & name & "(" & String.Join(", ", inputs.Select(Function(p) """" & p.Name.TrimStart("@"c).ToLowerInvariant() & """ => " & p.Name)) & ")"
                Dim outputs As List(Of Parameter) = params.Where(Function(p) p.Output).ToList()
                If outputs.Count = 0 Then
                    Execute(w, sql, inputs.ToList(), TdsWriter.TOKEN_DONEINPROC)
                    w.W.Write(CByte(&H79))
                    w.W.Write(0)
                Else
                    Dim row As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    Using cmd As NpgsqlCommand = Command(sql, inputs), reader As NpgsqlDataReader = cmd.ExecuteReader()
                        If reader.Read() Then
                            For i As Integer = 0 To reader.FieldCount - 1
                                row(reader.GetName(i)) = reader.GetValue(i)
                            Next
                        End If
                    End Using
                    w.W.Write(CByte(&H79))
                    w.W.Write(0)
                    For i As Integer = 0 To outputs.Count - 1
                        Dim p As Parameter = outputs(i)
                        Dim value As Object = Nothing
                        row.TryGetValue(p.Name.TrimStart("@"c), value)
                        w.W.Write(CByte(&HAC))
                        w.W.Write(CUShort(params.IndexOf(p)))
                        w.BVarchar(p.Name)
                        w.W.Write(CByte(1))
                        w.W.Write(0)
                        w.W.Write(CUShort(1))
                        p.Type.Write(w.W)
                        p.Type.WriteValue(w.W, value)
                    Next
                End If
            End If
        Catch ex As Exception
            Return ErrorResponse(ex, TdsWriter.TOKEN_DONEPROC)
        End Try
        w.Done(TdsWriter.TOKEN_DONEPROC, 0, 0, 0)
        Return w
    End Function

    Private Function ErrorResponse(ByVal ex As Exception, ByVal done As Byte) As TdsWriter
        Console.WriteLine(ex.Message)
        Dim w As New TdsWriter
        w.Error(ex.Message)
        w.Done(done, TdsWriter.DONE_ERROR, 0, 0)
        Return w
    End Function

    Private Function Command(ByVal sql As String, ByVal params As IEnumerable(Of Parameter)) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(sql, m_Pg)
        For Each p As Parameter In params
            cmd.Parameters.Add(New NpgsqlParameter(p.Name.TrimStart("@"c), p.Type.PgType()) With {.Value = p.Value})
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Runs a statement and writes its result sets, each closed by a done token of the given
    ''' type. SET FMTONLY ON asks for the columns only, SET NO_BROWSETABLE ON for their base
    ''' tables and keys (both as SqlClient sends them for SqlCommandBuilder); the SET statements
    ''' themselves are taken off, as are the brackets around names.
    ''' </summary>
    Private Sub Execute(ByVal w As TdsWriter, ByVal sql As String, ByVal params As List(Of Parameter), ByVal done As Byte)
        Dim behavior As CommandBehavior = CommandBehavior.Default
        If Regex.IsMatch(sql, "SET\s+FMTONLY\s+ON", RegexOptions.IgnoreCase) Then behavior = behavior Or CommandBehavior.SchemaOnly
        If Regex.IsMatch(sql, "SET\s+NO_BROWSETABLE\s+ON", RegexOptions.IgnoreCase) Then behavior = behavior Or CommandBehavior.KeyInfo
        ' Apart from these SET options and the brackets, nothing is translated, so the statement
        ' must already be valid PostgreSQL.
        sql = Regex.Replace(sql, "SET\s+(FMTONLY|NO_BROWSETABLE)\s+(ON|OFF)\s*;?", "", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "[\[\]]", "").Trim()
        If sql = "" Then Return
        Dim curCmd As UShort = CUShort(StatementKind(sql))
        Using cmd As NpgsqlCommand = Command(sql, params), reader As NpgsqlDataReader = cmd.ExecuteReader(behavior)
            Dim sets As Integer = 0
            Do
                If reader.FieldCount = 0 Then Continue Do
                sets += 1
                Dim columns As ObjectModel.ReadOnlyCollection(Of Schema.NpgsqlDbColumn) = reader.GetColumnSchema()
                Dim types As TdsType() = columns.Select(Function(c) TdsType.ForClr(c.DataType, c.ColumnSize)).ToArray()
                w.W.Write(CByte(&H81))
                w.W.Write(CUShort(columns.Count))
                For i As Integer = 0 To columns.Count - 1
                    w.W.Write(0)
                    w.W.Write(CUShort(&H9))
                    types(i).Write(w.W)
                    w.BVarchar(columns(i).ColumnName)
                Next
                If (behavior And CommandBehavior.KeyInfo) <> 0 Then KeyInfo(w, columns)
                Dim rows As Long = 0
                While reader.Read()
                    w.W.Write(CByte(&HD1))
                    For i As Integer = 0 To columns.Count - 1
                        types(i).WriteValue(w.W, reader.GetValue(i))
                    Next
                    rows += 1
                End While
                w.Done(done, TdsWriter.DONE_MORE Or TdsWriter.DONE_COUNT, &HC1, rows)
            Loop While reader.NextResult()
            If sets = 0 Then w.Done(done, TdsWriter.DONE_MORE Or TdsWriter.DONE_COUNT, curCmd, Math.Max(reader.RecordsAffected, 0))
        End Using
    End Sub

    ''' <summary>
    ''' The statement kind that a done token reports: insert, update, delete or select.
    ''' </summary>
    Private Shared Function StatementKind(ByVal sql As String) As Integer
        Select Case sql.Split({" "c, vbTab(0), vbCr(0), vbLf(0)}, 2)(0).ToLowerInvariant()
            Case "insert" : Return &HC3
            Case "delete" : Return &HC4
            Case "update" : Return &HC5
            Case Else : Return &HC1
        End Select
    End Function

    ''' <summary>
    ''' TABNAME and COLINFO: the base table of each column, its base name and whether it is a key.
    ''' </summary>
    Private Shared Sub KeyInfo(ByVal w As TdsWriter, ByVal columns As IList(Of Schema.NpgsqlDbColumn))
        Dim tables As List(Of String) = columns.Where(Function(c) Not String.IsNullOrEmpty(c.BaseTableName)).Select(Function(c) c.BaseTableName).Distinct().ToList()
        w.Token(&HA4, Sub(t)
                          For Each table As String In tables
                              t.W.Write(CByte(1))
                              t.UsVarchar(table)
                          Next
                      End Sub)
        w.Token(&HA5, Sub(t)
                          For i As Integer = 0 To columns.Count - 1
                              Dim c As Schema.NpgsqlDbColumn = columns(i)
                              t.W.Write(CByte(i + 1))
                              t.W.Write(CByte(tables.IndexOf(c.BaseTableName) + 1))
                              Dim status As Integer = If(c.IsKey.GetValueOrDefault(), &H8, 0)
                              If String.IsNullOrEmpty(c.BaseTableName) Then status = status Or &H4
                              If c.BaseColumnName IsNot Nothing AndAlso c.BaseColumnName <> c.ColumnName Then status = status Or &H20
                              t.W.Write(CByte(status))
                              If (status And &H20) <> 0 Then t.BVarchar(c.BaseColumnName)
                          Next
                      End Sub)
    End Sub
End Class
