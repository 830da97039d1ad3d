' Stand-in for SQL Server: the TDS wire format as System.Data.SqlClient (Mono) speaks it, the data
' types it sends in parameters and the ones this listener sends back in result sets.
Imports System.IO
Imports System.Text

''' <summary>
''' A TDS type: its code and, where the type has them, size and collation.
''' </summary>
Public Class TdsType
    Public Const INTN As Byte = &H26, BITN As Byte = &H68, FLTN As Byte = &H6D, DATETIMN As Byte = &H6F
    Public Const BIGVARBIN As Byte = &HA5, BIGBINARY As Byte = &HAD, BIGVARCHR As Byte = &HA7, BIGCHAR As Byte = &HAF
    Public Const NVARCHAR As Byte = &HE7, NCHAR As Byte = &HEF, MAXLEN As UShort = &HFFFF
    ''' <summary>Latin1_General_CI_AS, code page 1252.</summary>
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Code As Byte
    Public Size As Integer

    Public Sub New(ByVal code As Byte, ByVal size As Integer)
        Me.Code = code
        Me.Size = size
    End Sub

    Private ReadOnly Property IsString As Boolean
        Get
            Return Code = BIGVARCHR OrElse Code = BIGCHAR OrElse Code = NVARCHAR OrElse Code = NCHAR
        End Get
    End Property

    Private ReadOnly Property IsVarLen As Boolean
        Get
            Return IsString OrElse Code = BIGVARBIN OrElse Code = BIGBINARY
        End Get
    End Property

    Private ReadOnly Property Encoding As Encoding
        Get
            Return If(Code = NVARCHAR OrElse Code = NCHAR, Encoding.Unicode, Encoding.Latin1)
        End Get
    End Property

    ''' <summary>
    ''' The type of a column or value that PostgreSQL hands over, as SQL Server would send it.
    ''' </summary>
    Public Shared Function ForClr(ByVal type As Type, ByVal size As Integer?) As TdsType
        If type Is GetType(Integer) Then Return New TdsType(INTN, 4)
        If type Is GetType(Short) Then Return New TdsType(INTN, 2)
        If type Is GetType(Long) Then Return New TdsType(INTN, 8)
        If type Is GetType(Boolean) Then Return New TdsType(BITN, 1)
        ' Decimal goes out as an 8-byte float and DateOnly as datetime, so precision and scale are
        ' lost. SQL Server would send its decimal and date types.
        If type Is GetType(Double) OrElse type Is GetType(Single) OrElse type Is GetType(Decimal) Then Return New TdsType(FLTN, 8)
        If type Is GetType(DateTime) OrElse type Is GetType(DateOnly) Then Return New TdsType(DATETIMN, 8)
        If type Is GetType(Byte()) Then Return New TdsType(BIGVARBIN, MAXLEN)
        If size.HasValue AndAlso size.Value > 0 AndAlso size.Value <= 4000 Then Return New TdsType(NVARCHAR, size.Value * 2)
        Return New TdsType(NVARCHAR, MAXLEN)
    End Function

    Public Shared Function Read(ByVal r As BinaryReader) As TdsType
        Dim t As New TdsType(r.ReadByte(), 0)
        Select Case t.Code
            Case INTN, BITN, FLTN, DATETIMN
                t.Size = r.ReadByte()
            Case BIGVARBIN, BIGBINARY
                t.Size = r.ReadUInt16()
            Case BIGVARCHR, BIGCHAR, NVARCHAR, NCHAR
                t.Size = r.ReadUInt16()
                r.ReadBytes(5)
            Case Else
                ' Decimal, money, uniqueidentifier, date, datetime2 and any other type not listed
                ' above are refused here. SQL Server accepts them as parameters.
                Throw New NotSupportedException("TDS type 0x" & t.Code.ToString("X2"))
        End Select
        Return t
    End Function

    Public Sub Write(ByVal w As BinaryWriter)
        w.Write(Code)
        If IsVarLen Then w.Write(CUShort(Size)) Else w.Write(CByte(Size))
        If IsString Then w.Write(Collation)
    End Sub

    Public Function ReadValue(ByVal r As BinaryReader) As Object
        If IsVarLen Then
            Dim bytes As Byte()
            If Size = MAXLEN Then
                If r.ReadUInt64() = ULong.MaxValue Then Return DBNull.Value
                Dim ms As New MemoryStream
                Do
                    Dim chunk As Integer = r.ReadInt32()
                    If chunk = 0 Then Exit Do
                    ms.Write(r.ReadBytes(chunk), 0, chunk)
                Loop
                bytes = ms.ToArray()
            Else
                Dim len As UShort = r.ReadUInt16()
                If len = &HFFFF Then Return DBNull.Value
                bytes = r.ReadBytes(len)
            End If
            If IsString Then Return Encoding.GetString(bytes)
            Return bytes
        End If
        Dim n As Byte = r.ReadByte()
        If n = 0 Then Return DBNull.Value
        Select Case Code
            Case BITN
                Return r.ReadByte() <> 0
            Case FLTN
                Return If(n = 4, CDbl(r.ReadSingle()), r.ReadDouble())
            Case DATETIMN
                If n = 4 Then Return New DateTime(1900, 1, 1).AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16())
                Return New DateTime(1900, 1, 1).AddDays(r.ReadInt32()).AddMilliseconds(r.ReadUInt32() * 10 / 3.0)
            Case Else
                Select Case n
                    Case 1 : Return CShort(r.ReadByte())
                    Case 2 : Return r.ReadInt16()
                    Case 4 : Return r.ReadInt32()
                    Case Else : Return r.ReadInt64()
                End Select
        End Select
    End Function

    Public Sub WriteValue(ByVal w As BinaryWriter, ByVal value As Object)
        Dim isNull As Boolean = value Is Nothing OrElse value Is DBNull.Value
        If IsVarLen Then
            Dim bytes As Byte() = Nothing
            If Not isNull Then bytes = If(IsString, Encoding.GetBytes(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)), CType(value, Byte()))
            If Size = MAXLEN Then
                If isNull Then
                    w.Write(ULong.MaxValue)
                    Return
                End If
                w.Write(CULng(bytes.Length))
                If bytes.Length > 0 Then
                    w.Write(bytes.Length)
                    w.Write(bytes)
                End If
                w.Write(0)
            ElseIf isNull Then
                w.Write(UShort.MaxValue)
            Else
                If bytes.Length > Size Then Array.Resize(bytes, Size)
                w.Write(CUShort(bytes.Length))
                w.Write(bytes)
            End If
            Return
        End If
        If isNull Then
            w.Write(CByte(0))
            Return
        End If
        w.Write(CByte(Size))
        Select Case Code
            Case BITN
                w.Write(CByte(If(Convert.ToBoolean(value), 1, 0)))
            Case FLTN
                w.Write(Convert.ToDouble(value))
            Case DATETIMN
                Dim d As DateTime = If(TypeOf value Is DateOnly, CType(value, DateOnly).ToDateTime(TimeOnly.MinValue), Convert.ToDateTime(value))
                w.Write(CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays))
                w.Write(CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 3 / 10)))
            Case Else
                Select Case Size
                    Case 2 : w.Write(Convert.ToInt16(value))
                    Case 4 : w.Write(Convert.ToInt32(value))
                    Case Else : w.Write(Convert.ToInt64(value))
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' The PostgreSQL type a parameter of this type is sent as, so that a null keeps its type.
    ''' </summary>
    Public Function PgType() As NpgsqlTypes.NpgsqlDbType
        Select Case Code
            Case INTN : Return If(Size = 8, NpgsqlTypes.NpgsqlDbType.Bigint, If(Size = 4, NpgsqlTypes.NpgsqlDbType.Integer, NpgsqlTypes.NpgsqlDbType.Smallint))
            Case BITN : Return NpgsqlTypes.NpgsqlDbType.Boolean
            Case FLTN : Return NpgsqlTypes.NpgsqlDbType.Double
            Case DATETIMN : Return NpgsqlTypes.NpgsqlDbType.Timestamp
            Case BIGVARBIN, BIGBINARY : Return NpgsqlTypes.NpgsqlDbType.Bytea
            Case Else : Return NpgsqlTypes.NpgsqlDbType.Text
        End Select
    End Function
End Class

''' <summary>
''' Writes the tokens of a server response into one message.
''' </summary>
Public Class TdsWriter
    Public Const DONE_MORE As UShort = 1, DONE_ERROR As UShort = 2, DONE_COUNT As UShort = &H10
    Public Const TOKEN_DONE As Byte = &HFD, TOKEN_DONEPROC As Byte = &HFE, TOKEN_DONEINPROC As Byte = &HFF

    Public ReadOnly Buffer As New MemoryStream
    Public ReadOnly W As New BinaryWriter(Buffer, Encoding.Unicode)

    Public Sub BVarchar(ByVal s As String)
        W.Write(CByte(s.Length))
        W.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub UsVarchar(ByVal s As String)
        W.Write(CUShort(s.Length))
        W.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>
    ''' A token with a 16-bit length before its body.
    ''' </summary>
    Public Sub Token(ByVal type As Byte, ByVal body As Action(Of TdsWriter))
        Dim inner As New TdsWriter
        body(inner)
        W.Write(type)
        W.Write(CUShort(inner.Buffer.Length))
        W.Write(inner.Buffer.ToArray())
    End Sub

    Public Sub Done(ByVal type As Byte, ByVal status As UShort, ByVal curCmd As UShort, ByVal count As Long)
        W.Write(type)
        W.Write(status)
        W.Write(curCmd)
        W.Write(count)
    End Sub

    Public Sub EnvChange(ByVal kind As Byte, ByVal value As String)
        Token(&HE3, Sub(t)
                        t.W.Write(kind)
                        t.BVarchar(value)
                        t.BVarchar("")
                    End Sub)
    End Sub

    Public Sub [Error](ByVal message As String)
        Token(&HAA, Sub(t)
                        t.W.Write(50000)
                        t.W.Write(CByte(1))
                        t.W.Write(CByte(16))
                        t.UsVarchar(message)
                        t.BVarchar("")
                        t.BVarchar("")
                        t.W.Write(1)
                    End Sub)
    End Sub
End Class
