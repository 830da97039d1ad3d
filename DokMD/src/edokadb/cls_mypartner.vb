' Runs the partner stored procedures and carries the column values of one partner record. Each
' clsMyPartner method builds its own SqlCommand and SqlDataAdapter, points the command at the
' shared Globals.conn.scoDBConnection and adds its parameters. It then opens the connection, lets
' Fill execute the procedure, and in Finally closes the connection and disposes the command and
' adapter. Every method opens and closes that one shared connection, so calls must not overlap and
' the connection must be closed when a method starts. clsPartner has no logic beyond its
' properties, which are backed by SqlTypes fields; three of its setters refuse SQL Null. Option
' Strict Off lets the Object output values return as String and lets Integer and String arguments
' feed parameters of other SQL types without explicit casts.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Namespace edokadb
    ''' <summary>
    ''' The class has no fields, so calls are independent apart from the shared connection they
    ''' borrow; each method returns either a disconnected DataTable or a single output string.
    ''' </summary>
    Public Class clsMyPartner

        '-------------------------------------------------------------------------------
        ' search_partner: Sucht nach Partner: nrpar00, gueltig bis
        Function search_partner(ByVal query As String, ByVal anzahl As String, ByVal fnkt As Integer) As DataTable
            ' A new command is created per call and disposed in Finally, so no parameters or state
            ' carry over between searches.
            Dim SqlCmd As New SqlCommand()
            Dim myAdapter As SqlDataAdapter
            ' This fixed name is sent as @table, so this search always targets dbo.partner;
            ' search_doppelte_partner lets the caller choose the table instead.
            Dim strTabname As String = "dbo.partner"

            ' set SqlCmd properties for your proc 
            SqlCmd.CommandText = "dbo.[sp_partner_search]"
            ' With StoredProcedure, the CommandText is only the procedure name, and the parameters
            ' below are matched to the procedure by name, not by position.
            SqlCmd.CommandType = CommandType.StoredProcedure
            ' Fill adds columns from the procedure's first result set to this empty table, so its
            ' schema is whatever the procedure returns; when no rows match, the table comes back
            ' with columns and zero rows.
            Dim dt As New System.Data.DataTable("partner")
            ' set SqlAdapter properties for your proc 
            myAdapter = New SqlDataAdapter(SqlCmd)

            ' Bind the command object to the connection object 
            SqlCmd.Connection = Globals.conn.scoDBConnection

            ' Parameter setup sits inside Try, so any failure from here on, including a bad value
            ' conversion at execution, is rewrapped and still reaches the Finally that closes the
            ' connection.
            Try
                ' add input parameters 
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@query", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, query))
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@table", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, strTabname))
                ' @anz carries the caller's count string unchanged, and at most 10 characters
                ' reach the server because the parameter size is 10.
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@anz", SqlDbType.VarChar, 10, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, anzahl))
                ' The Integer fnkt is turned into text for this VarChar(1) parameter, so only
                ' single-digit values arrive intact: 3 is sent as '3', while 12 would be cut to
                ' '1'.
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fnkt", SqlDbType.VarChar, 1, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, fnkt))

                ' Open the connection 
                SqlCmd.Connection.Open()

                ' Fill the dataset 
                myAdapter.Fill(dt)

                ' Returning from inside Try still runs Finally; the table is already filled and
                ' disconnected, so closing the connection afterwards does not empty it.
                Return dt

            Catch E As Exception
                ' Failures are rethrown as a plain Exception whose message is the fixed prefix
                ' followed directly by the original message; the original is kept as
                ' InnerException for callers that need the SQL error details.
                Throw New Exception("clsMyPartner::sp_partner_search::Error occured." & E.Message, E)
            Finally
                ' Close object connection 
                SqlCmd.Connection.Close()
                ' Only the command and adapter are disposed; the connection belongs to
                ' Globals.conn and is only closed, so the next method can open it again.
                SqlCmd.Dispose()
                myAdapter.Dispose()
            End Try
        End Function

        '-------------------------------------------------------------------------------
        ' search_doppelte_partner: Sucht nach Partner: nrpar00, gueltig bis
        Function search_doppelte_partner(ByVal query As String, ByVal table As String, ByVal fnkt As Integer) As DataTable
            ' Runs the same procedure as search_partner, but the table comes from the caller and
            ' the count and mode are fixed, so this always runs mode 4 against the given table.
            Dim SqlCmd As New SqlCommand()

            ' set SqlCmd properties for your proc 
            SqlCmd.CommandText = "dbo.[sp_partner_search]"
            SqlCmd.CommandType = CommandType.StoredProcedure

            Dim dt As New System.Data.DataTable("partner")

            ' set SqlAdapter properties for your proc 
            Dim myAdapter As New SqlDataAdapter(SqlCmd)

            ' Bind the command object to the connection object 
            SqlCmd.Connection = Globals.conn.scoDBConnection

            Try
                ' add input parameters 
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@query", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, query))
                ' The caller's table name is sent as a parameter value of up to 255 characters,
                ' not spliced into command text here.
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@table", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, table))
                ' The count is always 0; an Integer on a VarChar parameter, it reaches the
                ' procedure as the text '0'.
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@anz", SqlDbType.VarChar, 10, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, 0))
                ' Mode 4 is hard-wired, and its single character fits the VarChar(1) size exactly.
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fnkt", SqlDbType.VarChar, 1, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, 4))

                ' Open the connection 
                SqlCmd.Connection.Open()

                ' Fill the dataset 
                myAdapter.Fill(dt)

                Return dt

            Catch E As Exception
                Throw New Exception("clsMyPartner::sp_partner_search::Error occured." & E.Message, E)
            Finally
                ' Close object connection 
                SqlCmd.Connection.Close()
                SqlCmd.Dispose()
                myAdapter.Dispose()
            End Try
        End Function

        '-------------------------------------------------------------------------------
        ' Partner_Detail: Sucht nach Partner nach nrpar00
        '                 Rückgabe der DataTable aus der Query
        Function Partner_Detail(ByVal nrpar00 As String) As DataTable
            ' Partner_Detail, Partner_VV and the two string lookups below all take the partner
            ' number as a String and differ only in procedure name and in what they hand back.
            Dim SqlCmd As New SqlCommand()
            Dim myAdapter As SqlDataAdapter
            Dim strTabname As String = "dbo.partner"

            ' set SqlCmd properties for your proc 
            SqlCmd.CommandText = "dbo.[sp_partner_detail]"
            SqlCmd.CommandType = CommandType.StoredProcedure
            Dim dt As New System.Data.DataTable("partner")
            ' set SqlAdapter properties for your proc 
            myAdapter = New SqlDataAdapter(SqlCmd)

            ' Bind the command object to the connection object 
            SqlCmd.Connection = Globals.conn.scoDBConnection

            Try
                ' add input parameters 
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@nrpar00", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, nrpar00))

                ' Open the connection 
                SqlCmd.Connection.Open()

                ' Fill the dataset 
                myAdapter.Fill(dt)

                ' The caller owns the returned table, which is not disposed here, unlike the
                ' helper table in Partner_Betreuer.
                Return dt

            Catch E As Exception
                Throw New Exception("clsMyPartner::sp_partner_detail::Error occured." & E.Message, E)
            Finally
                ' Close object connection 
                SqlCmd.Connection.Close()
                SqlCmd.Dispose()
                myAdapter.Dispose()
            End Try
        End Function

        '-------------------------------------------------------------------------------
        ' Partner_VV: Sucht nach Partner nach nrpar00 und gibt das Resultat als DataTable zurück
        Function Partner_VV(ByVal nrpar00 As String) As DataTable
            ' Follows the same flow as Partner_Detail but runs sp_partner_vv; the returned table's
            ' columns come entirely from that procedure.
            Dim SqlCmd As New SqlCommand()
            Dim myAdapter As SqlDataAdapter
            Dim strTabname As String = "dbo.partner"

            ' set SqlCmd properties for your proc 
            SqlCmd.CommandText = "dbo.[sp_partner_vv]"
            SqlCmd.CommandType = CommandType.StoredProcedure
            Dim dt As New System.Data.DataTable("partner")
            ' set SqlAdapter properties for your proc 
            myAdapter = New SqlDataAdapter(SqlCmd)

            ' Bind the command object to the connection object 
            SqlCmd.Connection = Globals.conn.scoDBConnection

            Try
                ' add input parameters 
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@nrpar00", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, nrpar00))

                ' Open the connection 
                SqlCmd.Connection.Open()

                ' Fill the dataset 
                myAdapter.Fill(dt)

                Return dt

            Catch E As Exception
                Throw New Exception("clsMyPartner::sp_partner_vv::Error occured." & E.Message, E)
            Finally
                ' Close object connection 
                SqlCmd.Connection.Close()
                SqlCmd.Dispose()
                myAdapter.Dispose()
            End Try
        End Function

        '-------------------------------------------------------------------------------
        ' Partner_Gebdat: Sucht nach Partner nach nrpar00 und gibt gebdat als String zurück
        Function Partner_Gebdat(ByVal nrpar00 As String) As String
            ' Returns one value through an output parameter instead of a table; the table is
            ' filled only because Fill is the call that executes the procedure.
            Dim SqlCmd As New SqlCommand()
            Dim myAdapter As SqlDataAdapter
            Dim strTabname As String = "dbo.partner"

            ' set SqlCmd properties for your proc 
            SqlCmd.CommandText = "dbo.[sp_partner_gebdat]"
            SqlCmd.CommandType = CommandType.StoredProcedure
            Dim dt As New System.Data.DataTable("partner")
            ' set SqlAdapter properties for your proc 
            myAdapter = New SqlDataAdapter(SqlCmd)

            ' Bind the command object to the connection object 
            SqlCmd.Connection = Globals.conn.scoDBConnection

            Try
                ' add input parameters 
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@nrpar00", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, nrpar00))
                ' The output parameter is sized 255, so a longer value from the procedure is
                ' truncated to 255 characters.
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@gebdat", SqlDbType.VarChar, 255, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, ""))
                ' Open the connection 
                SqlCmd.Connection.Open()

                ' Fill the dataset 
                myAdapter.Fill(dt)

                ' Under Option Strict Off the Object value is converted to String implicitly; if
                ' the procedure leaves @gebdat Null, converting DBNull to String throws inside the
                ' Try and lands in the Catch below.
                Return SqlCmd.Parameters("@gebdat").Value

            Catch E As Exception
                ' Unlike the other methods, any failure here, whether a bad nrpar00, a database
                ' error or a Null output, yields an empty string, so callers cannot tell a failure
                ' apart from a partner without a value.
                Return ""
            Finally
                ' Close object connection 
                SqlCmd.Connection.Close()
                SqlCmd.Dispose()
                myAdapter.Dispose()
            End Try
        End Function

        '-------------------------------------------------------------------------------
        ' Partner_Betreuer: Sucht nach Partner nach nrpar00 und gibt betreuer als String zurück
        Function Partner_Betreuer(ByVal nrpar00 As String) As String
            ' Uses the same output-parameter pattern as Partner_Gebdat, but errors propagate as
            ' wrapped exceptions instead of being turned into an empty result.
            Dim SqlCmd As New SqlCommand()
            Dim myAdapter As SqlDataAdapter
            Dim strTabname As String = "dbo.partner"

            ' set SqlCmd properties for your proc 
            SqlCmd.CommandText = "dbo.[sp_partner_betreuer]"
            SqlCmd.CommandType = CommandType.StoredProcedure
            Dim dt As New System.Data.DataTable("partner")
            ' set SqlAdapter properties for your proc 
            myAdapter = New SqlDataAdapter(SqlCmd)

            ' Bind the command object to the connection object 
            SqlCmd.Connection = Globals.conn.scoDBConnection

            Try
                ' add input parameters 
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@nrpar00", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, nrpar00))
                SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@betreuer", SqlDbType.VarChar, 255, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, ""))
                ' Open the connection 
                SqlCmd.Connection.Open()

                ' Fill the dataset 
                myAdapter.Fill(dt)

                ' A Null @betreuer makes the implicit String conversion throw; here that reaches
                ' the Catch and is rethrown rather than swallowed.
                Return SqlCmd.Parameters("@betreuer").Value

            Catch E As Exception
                Throw New Exception("clsMyPartner::sp_partner_vv::Error occured." & E.Message, E)
            Finally
                ' Close object connection 
                SqlCmd.Connection.Close()
                SqlCmd.Dispose()
                myAdapter.Dispose()
                ' The helper table is also disposed here, since only the output parameter value
                ' leaves this method.
                dt.Dispose()
            End Try
        End Function
    End Class

    '######################################################################################################################
    Public Class clsPartner
        Inherits clsDBInteractionBase

#Region "Member Fields"
        ''' <summary>
        ''' SqlTypes fields start in their Null state, so every column reads as Null until its
        ''' property is set; even the three properties whose setters reject Null return Null before
        ''' their first assignment.
        ''' </summary>
        Private m_bCDVSA00 As SqlTypes.SqlBoolean
        Private m_bSaldiert As SqlTypes.SqlBoolean
        ''' <summary>
        ''' SqlDateTime covers a narrower range than DateTime, so converting an out-of-range
        ''' DateTime fails before this field's setter is reached.
        ''' </summary>
        Private m_daValidto As SqlTypes.SqlDateTime
        Private m_iNRPAR00 As SqlTypes.SqlInt32
        Private m_iNRFOG012 As SqlTypes.SqlInt32
        Private m_iAZEPL00 As SqlTypes.SqlInt32
        Private m_sTXADZ031 As SqlTypes.SqlString
        Private m_sTXADZ041 As SqlTypes.SqlString
        Private m_sTXADZ061 As SqlTypes.SqlString
        Private m_sTXADZ051 As SqlTypes.SqlString
        Private m_sBEBAN21 As SqlTypes.SqlString
        Private m_sNRFOG21 As SqlTypes.SqlString
        Private m_sTXADZ021 As SqlTypes.SqlString
        Private m_sTXADZ011 As SqlTypes.SqlString
        Private m_sVDMUTER As SqlTypes.SqlString
        Private m_sTSMUT00 As SqlTypes.SqlString
        Private m_sIDMSG00 As SqlTypes.SqlString
        Private m_sTXRes00 As SqlTypes.SqlString
        Private m_sCDBAL00 As SqlTypes.SqlString
        Private m_sTXADZ071 As SqlTypes.SqlString
        Private m_sSAVRS00 As SqlTypes.SqlString
        Private m_sCDVIG00 As SqlTypes.SqlString
        Private m_sNRFOG022 As SqlTypes.SqlString
        Private m_sBEBAN012 As SqlTypes.SqlString
        Private m_sTXADZ012 As SqlTypes.SqlString
        Private m_sBEBAN022 As SqlTypes.SqlString
        Private m_sBKPAR00 As SqlTypes.SqlString
        Private m_sZTMSG00 As SqlTypes.SqlString
        Private m_sDMMSG00 As SqlTypes.SqlString
        Private m_sCDBNK00 As SqlTypes.SqlString
        Private m_sBEPGM00 As SqlTypes.SqlString
        Private m_sTXADZ022 As SqlTypes.SqlString
        Private m_sNRADR00 As SqlTypes.SqlString
        Private m_sNRPARAD As SqlTypes.SqlString
        Private m_sBEBAN011 As SqlTypes.SqlString
        Private m_sNRFOG011 As SqlTypes.SqlString
        Private m_sTXADZ072 As SqlTypes.SqlString
        Private m_sTXADZ042 As SqlTypes.SqlString
        Private m_sTXADZ032 As SqlTypes.SqlString
        Private m_sTXADZ062 As SqlTypes.SqlString
        Private m_sTXADZ052 As SqlTypes.SqlString
#End Region
        ''' <summary>
        ''' Most properties simply store whatever value they receive, including Null, with no
        ''' trimming or length checks.
        ''' </summary>
        Public Property sIDMSG00() As SqlTypes.SqlString
            Get
                Return m_sIDMSG00
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sIDMSG00 = Value
            End Set
        End Property

        Public Property sDMMSG00() As SqlTypes.SqlString
            Get
                Return m_sDMMSG00
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sDMMSG00 = Value
            End Set
        End Property

        Public Property sZTMSG00() As SqlTypes.SqlString
            Get
                Return m_sZTMSG00
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sZTMSG00 = Value
            End Set
        End Property

        Public Property sBEPGM00() As SqlTypes.SqlString
            Get
                Return m_sBEPGM00
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sBEPGM00 = Value
            End Set
        End Property

        Public Property sCDBNK00() As SqlTypes.SqlString
            Get
                Return m_sCDBNK00
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sCDBNK00 = Value
            End Set
        End Property

        ''' <summary>
        ''' The partner number is one of three properties whose setter validates, but its getter
        ''' still returns Null if nothing was ever assigned.
        ''' </summary>
        Public Property iNRPAR00() As SqlTypes.SqlInt32
            Get
                Return m_iNRPAR00
            End Get
            Set(ByVal Value As SqlTypes.SqlInt32)
                ' Assigning SqlInt32.Null throws ArgumentOutOfRangeException naming iNRPAR00 and
                ' leaves the stored value unchanged; any non-null number, including 0 or a
                ' negative, is accepted.
                If Value.IsNull Then
                    Throw New ArgumentOutOfRangeException("iNRPAR00", "iNRPAR00 can't be NULL")
                End If
                m_iNRPAR00 = Value
            End Set
        End Property

        Public Property sBKPAR00() As SqlTypes.SqlString
            Get
                Return m_sBKPAR00
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sBKPAR00 = Value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the SqlString properties sNRFOG011, sNRFOG21 and sNRFOG022, this one holds an
        ''' SqlInt32, and it accepts Null.
        ''' </summary>
        Public Property iNRFOG012() As SqlTypes.SqlInt32
            Get
                Return m_iNRFOG012
            End Get
            Set(ByVal Value As SqlTypes.SqlInt32)
                m_iNRFOG012 = Value
            End Set
        End Property

        Public Property sBEBAN012() As SqlTypes.SqlString
            Get
                Return m_sBEBAN012
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sBEBAN012 = Value
            End Set
        End Property

        Public Property sNRFOG022() As SqlTypes.SqlString
            Get
                Return m_sNRFOG022
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sNRFOG022 = Value
            End Set
        End Property

        Public Property sBEBAN022() As SqlTypes.SqlString
            Get
                Return m_sBEBAN022
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sBEBAN022 = Value
            End Set
        End Property

        ''' <summary>
        ''' The fourteen TXADZ properties form two parallel series, 011 to 071 and 012 to 072, and
        ''' each stores its value exactly as given.
        ''' </summary>
        Public Property sTXADZ012() As SqlTypes.SqlString
            Get
                Return m_sTXADZ012
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ012 = Value
            End Set
        End Property

        Public Property sTXADZ022() As SqlTypes.SqlString
            Get
                Return m_sTXADZ022
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ022 = Value
            End Set
        End Property

        Public Property sTXADZ032() As SqlTypes.SqlString
            Get
                Return m_sTXADZ032
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ032 = Value
            End Set
        End Property

        Public Property sTXADZ042() As SqlTypes.SqlString
            Get
                Return m_sTXADZ042
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ042 = Value
            End Set
        End Property

        Public Property sTXADZ052() As SqlTypes.SqlString
            Get
                Return m_sTXADZ052
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ052 = Value
            End Set
        End Property

        Public Property sTXADZ062() As SqlTypes.SqlString
            Get
                Return m_sTXADZ062
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ062 = Value
            End Set
        End Property

        Public Property sTXADZ072() As SqlTypes.SqlString
            Get
                Return m_sTXADZ072
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ072 = Value
            End Set
        End Property

        Public Property sNRPARAD() As SqlTypes.SqlString
            Get
                Return m_sNRPARAD
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sNRPARAD = Value
            End Set
        End Property

        Public Property sNRADR00() As SqlTypes.SqlString
            Get
                Return m_sNRADR00
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sNRADR00 = Value
            End Set
        End Property

        Public Property sNRFOG011() As SqlTypes.SqlString
            Get
                Return m_sNRFOG011
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sNRFOG011 = Value
            End Set
        End Property

        Public Property sBEBAN011() As SqlTypes.SqlString
            Get
                Return m_sBEBAN011
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sBEBAN011 = Value
            End Set
        End Property

        Public Property sNRFOG21() As SqlTypes.SqlString
            Get
                Return m_sNRFOG21
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sNRFOG21 = Value
            End Set
        End Property

        Public Property sBEBAN21() As SqlTypes.SqlString
            Get
                Return m_sBEBAN21
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sBEBAN21 = Value
            End Set
        End Property

        Public Property sTXADZ011() As SqlTypes.SqlString
            Get
                Return m_sTXADZ011
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ011 = Value
            End Set
        End Property

        Public Property sTXADZ021() As SqlTypes.SqlString
            Get
                Return m_sTXADZ021
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ021 = Value
            End Set
        End Property

        Public Property sTXADZ031() As SqlTypes.SqlString
            Get
                Return m_sTXADZ031
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ031 = Value
            End Set
        End Property

        Public Property sTXADZ041() As SqlTypes.SqlString
            Get
                Return m_sTXADZ041
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ041 = Value
            End Set
        End Property

        Public Property sTXADZ051() As SqlTypes.SqlString
            Get
                Return m_sTXADZ051
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ051 = Value
            End Set
        End Property

        Public Property sTXADZ061() As SqlTypes.SqlString
            Get
                Return m_sTXADZ061
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ061 = Value
            End Set
        End Property

        Public Property sTXADZ071() As SqlTypes.SqlString
            Get
                Return m_sTXADZ071
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXADZ071 = Value
            End Set
        End Property

        Public Property sCDBAL00() As SqlTypes.SqlString
            Get
                Return m_sCDBAL00
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sCDBAL00 = Value
            End Set
        End Property

        Public Property sCDVIG00() As SqlTypes.SqlString
            Get
                Return m_sCDVIG00
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sCDVIG00 = Value
            End Set
        End Property

        Public Property sSAVRS00() As SqlTypes.SqlString
            Get
                Return m_sSAVRS00
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sSAVRS00 = Value
            End Set
        End Property

        Public Property sTSMUT00() As SqlTypes.SqlString
            Get
                Return m_sTSMUT00
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTSMUT00 = Value
            End Set
        End Property

        Public Property sVDMUTER() As SqlTypes.SqlString
            Get
                Return m_sVDMUTER
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sVDMUTER = Value
            End Set
        End Property

        Public Property sTXRes00() As SqlTypes.SqlString
            Get
                Return m_sTXRes00
            End Get
            Set(ByVal Value As SqlTypes.SqlString)
                m_sTXRes00 = Value
            End Set
        End Property

        ''' <summary>
        ''' bSaldiert rejects Null in the same way, so once it has been assigned it always holds
        ''' true or false.
        ''' </summary>
        Public Property bSaldiert() As SqlTypes.SqlBoolean
            Get
                Return m_bSaldiert
            End Get
            Set(ByVal Value As SqlTypes.SqlBoolean)
                If Value.IsNull Then
                    Throw New ArgumentOutOfRangeException("bSaldiert", "bSaldiert can't be NULL")
                End If
                m_bSaldiert = Value
            End Set
        End Property

        ''' <summary>
        ''' iAZEPL00 accepts any SqlInt32, including Null, with no range check.
        ''' </summary>
        Public Property iAZEPL00() As SqlTypes.SqlInt32
            Get
                Return m_iAZEPL00
            End Get
            Set(ByVal Value As SqlTypes.SqlInt32)
                m_iAZEPL00 = Value
            End Set
        End Property

        ''' <summary>
        ''' bCDVSA00 is the third setter that rejects Null; a Null assignment throws and keeps the
        ''' previous value.
        ''' </summary>
        Public Property bCDVSA00() As SqlTypes.SqlBoolean
            Get
                Return m_bCDVSA00
            End Get
            Set(ByVal Value As SqlTypes.SqlBoolean)
                If Value.IsNull Then
                    Throw New ArgumentOutOfRangeException("bCDVSA00", "bCDVSA00 can't be NULL")
                End If
                m_bCDVSA00 = Value
            End Set
        End Property

        ''' <summary>
        ''' daValidto accepts Null, so callers must test IsNull before reading Value, which throws
        ''' on a Null SqlDateTime.
        ''' </summary>
        Public Property daValidto() As SqlTypes.SqlDateTime
            Get
                Return m_daValidto
            End Get
            Set(ByVal Value As SqlTypes.SqlDateTime)
                m_daValidto = Value
            End Set
        End Property

    End Class
End Namespace
