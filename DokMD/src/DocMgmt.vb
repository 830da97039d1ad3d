' Moves files between local disk and SQL Server tables as binary blobs: the Save methods read a
' whole file into a byte array and insert or update one row, and the Get methods read one row and
' write a chosen column back to a file. Each of these builds its own SqlConnection from
' sConnectionString, fills a DataSet through a SqlDataAdapter, and lets a SqlCommandBuilder derive
' the INSERT or UPDATE that Update runs, so each select must return the table's key column. The
' layout methods pick the blob column from the file name's suffix, with the same mapping on save
' and on load. check_doc instead runs a stored procedure on the connection held by conn.
Imports System.Drawing.Printing

Public Class DocMgmt

    Public Property Dokumentname() As String
        Get
            Return m_dokumentname
        End Get
        Set(ByVal Value As String)
            m_dokumentname = Value
        End Set
    End Property
    Public Property DokumentID() As String
        Get
            Return m_dokumentid
        End Get
        Set(ByVal Value As String)
            m_dokumentid = Value
        End Set
    End Property
    ''' <summary>
    ''' Backing fields for the two properties. Save_To_DB and Get_From_DB overwrite them from their
    ''' arguments, and the layout loaders set m_dokumentname through the property to the profile
    ''' number plus ".lyt".
    ''' </summary>
    Dim m_dokumentname As String
    Dim m_dokumentid As String

    ''' <summary>
    ''' Stores the file named sDokumentName in column 1 of the doks row keyed by sDokumentID. It
    ''' inserts the row if the key is absent and replaces only the blob if the key is present. Every
    ''' failure, including a missing file caught by the outer Try, ends in False without a message.
    ''' </summary>
    Public Function Save_To_DB(ByVal sDokumentID As String, ByVal sDokumentName As String) As Boolean

        Try

            Me.DokumentID = sDokumentID
            Me.Dokumentname = sDokumentName

            'Declare the Connection,DataAdapter,CommandBuilder and the DataSet.
            Dim scoDBConnection As New SqlClient.SqlConnection
            ' The id is passed as a parameter. The command builder reuses this select to generate
            ' the insert and update statements, which needs the key column in the result.
            Dim telda As New SqlClient.SqlDataAdapter("select * from doks where dokumentid=@dokumentid", scoDBConnection)
            telda.SelectCommand.Parameters.AddWithValue("@dokumentid", Me.DokumentID)
            Dim daCommandBuilder0 As New SqlClient.SqlCommandBuilder(telda)
            Dim teldaDataSet0 As New DataSet

            Dim fileStream As New IO.FileStream(Me.Dokumentname, IO.FileMode.Open, IO.FileAccess.Read)
            ' VB array bounds are inclusive, so a 100-byte file gives a 101-element array whose
            ' last element stays 0. The Get methods write UBound bytes, here 100, so a saved file
            ' comes back at its original length.
            Dim fileBuffer(fileStream.Length) As Byte

            Try
                fileStream.Read(fileBuffer, 0, fileStream.Length)
                fileStream.Close()

                ' The file is read and closed before the connection string is set, so the database
                ' is only contacted once the bytes are in memory.
                scoDBConnection.ConnectionString = sConnectionString
                scoDBConnection.Open()

                telda.Fill(teldaDataSet0, "docs")

                Dim dr1 As DataRow

                ' With no row for this id, a new row gets the id in column 0 and the bytes in
                ' column 1, and Update sends it as an insert. Otherwise only column 1 of the first
                ' returned row changes, and Update issues an update.
                If teldaDataSet0.Tables(0).Rows.Count = 0 Then
                    dr1 = teldaDataSet0.Tables(0).NewRow

                    dr1(0) = Me.DokumentID
                    dr1(1) = fileBuffer
                    teldaDataSet0.Tables(0).Rows.Add(dr1)
                    telda.Update(teldaDataSet0, "docs")
                Else
                    dr1 = teldaDataSet0.Tables(0).Rows(0)
                    dr1(1) = fileBuffer
                    telda.Update(teldaDataSet0, "docs")
                End If

            Catch ex As Exception
                scoDBConnection.Close()
                Return False
            End Try

            fileStream = Nothing
            'Release all resources
            daCommandBuilder0 = Nothing
            teldaDataSet0 = Nothing
            telda = Nothing
            scoDBConnection.Close()
            scoDBConnection = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Stores a layout file for a profile in profillayout, one row per profilnr with four blob
    ''' columns. Only the column chosen by the file suffix is written, so other layouts already in
    ''' the row are kept on update.
    ''' </summary>
    Function Save_Layout_DB(ByVal profilnr As Integer, ByVal sDokumentName As String) As Boolean

        Dim scoDBConnection As New SqlClient.SqlConnection
        ' Str gives a leading space for non-negative numbers, so 5 becomes "profilnr= 5", which
        ' SQL accepts.
        Dim telda As New SqlClient.SqlDataAdapter("select * from profillayout where profilnr=" & Str(profilnr), scoDBConnection)
        Dim daCommandBuilder0 As New SqlClient.SqlCommandBuilder(telda)
        Dim teldaDataSet0 As New DataSet

        'Open the Image
        Dim fileStream As New IO.FileStream(sDokumentName, IO.FileMode.Open, IO.FileAccess.Read)
        Dim fileBuffer(fileStream.Length) As Byte
        fileStream.Read(fileBuffer, 0, fileStream.Length)
        fileStream.Close()

        Try
            'Make the Connection
            scoDBConnection.ConnectionString = sConnectionString
            scoDBConnection.Open()

            telda.Fill(teldaDataSet0, "profil")

            Dim dr1 As DataRow

            ' The suffix test is case-insensitive through UCase on the last five characters.
            ' "12t.lyt" gives T.LYT and column 2, M.LYT maps to column 3 and V.LYT to column 4. A
            ' plain "12.lyt" ends in "2.LYT", so it falls to column 1.
            If teldaDataSet0.Tables(0).Rows.Count = 0 Then
                dr1 = teldaDataSet0.Tables(0).NewRow

                dr1(0) = profilnr

                'Jump To Add Table Column with the Value of the new image
                Select Case UCase(Right(sDokumentName, 5))
                    Case "T.LYT"
                        dr1(2) = fileBuffer
                    Case "M.LYT"
                        dr1(3) = fileBuffer
                    Case "V.LYT"
                        dr1(4) = fileBuffer
                    Case Else
                        dr1(1) = fileBuffer
                End Select

                ' On insert, the blob columns not chosen above stay DBNull in the new row and are
                ' sent as NULL.
                teldaDataSet0.Tables(0).Rows.Add(dr1)
                telda.Update(teldaDataSet0, "profil")
            Else
                dr1 = teldaDataSet0.Tables(0).Rows(0)
                'Jump To Add Table Column with the Value of the new image
                Select Case UCase(Right(sDokumentName, 5))
                    Case "T.LYT"
                        dr1(2) = fileBuffer
                    Case "M.LYT"
                        dr1(3) = fileBuffer
                    Case "V.LYT"
                        dr1(4) = fileBuffer
                    Case Else
                        dr1(1) = fileBuffer
                End Select

                telda.Update(teldaDataSet0, "profil")
            End If


        Catch ex As Exception
            ' Unlike Save_To_DB, failures here show a message box before returning False. A missing
            ' file throws before this Try.
            MsgBox(ex.Message)
            scoDBConnection.Close()
            Return False
        End Try

        fileStream = Nothing
        'Release all resources
        daCommandBuilder0 = Nothing
        teldaDataSet0 = Nothing
        telda = Nothing
        scoDBConnection.Close()
        scoDBConnection = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Uses the same insert-or-update steps as Save_Layout_DB, but against suchprofillayout keyed
    ''' by suchprofilnr, and it compares a six-character suffix.
    ''' </summary>
    Function Save_SuchLayout_DB(ByVal profilnr As Integer, ByVal sDokumentName As String) As Boolean

        Dim scoDBConnection As New SqlClient.SqlConnection
        Dim telda As New SqlClient.SqlDataAdapter("select * from suchprofillayout where suchprofilnr=" & Str(profilnr), scoDBConnection)
        Dim daCommandBuilder0 As New SqlClient.SqlCommandBuilder(telda)
        Dim teldaDataSet0 As New DataSet

        'Open the Image
        Dim fileStream As New IO.FileStream(sDokumentName, IO.FileMode.Open, IO.FileAccess.Read)
        Dim fileBuffer(fileStream.Length) As Byte
        fileStream.Read(fileBuffer, 0, fileStream.Length)
        fileStream.Close()

        Try
            'Make the Connection
            scoDBConnection.ConnectionString = sConnectionString
            scoDBConnection.Open()

            telda.Fill(teldaDataSet0, "profil")

            Dim dr1 As DataRow

            ' Six characters are compared, so "4TS.lyt" maps to column 2, MS to 3 and VS to 4. A
            ' name like "4T.lyt" yields "4T.LYT" and lands in column 1.
            If teldaDataSet0.Tables(0).Rows.Count = 0 Then
                dr1 = teldaDataSet0.Tables(0).NewRow

                dr1(0) = profilnr

                'Jump To Add Table Column with the Value of the new image
                Select Case UCase(Right(sDokumentName, 6))
                    Case "TS.LYT"
                        dr1(2) = fileBuffer
                    Case "MS.LYT"
                        dr1(3) = fileBuffer
                    Case "VS.LYT"
                        dr1(4) = fileBuffer
                    Case Else
                        dr1(1) = fileBuffer
                End Select

                teldaDataSet0.Tables(0).Rows.Add(dr1)
                telda.Update(teldaDataSet0, "profil")
            Else
                dr1 = teldaDataSet0.Tables(0).Rows(0)
                'Jump To Add Table Column with the Value of the new image
                Select Case UCase(Right(sDokumentName, 6))
                    Case "TS.LYT"
                        dr1(2) = fileBuffer
                    Case "MS.LYT"
                        dr1(3) = fileBuffer
                    Case "VS.LYT"
                        dr1(4) = fileBuffer
                    Case Else
                        dr1(1) = fileBuffer
                End Select

                telda.Update(teldaDataSet0, "profil")
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
            scoDBConnection.Close()
            Return False
        End Try

        fileStream = Nothing
        'Release all resources
        daCommandBuilder0 = Nothing
        teldaDataSet0 = Nothing
        telda = Nothing
        scoDBConnection.Close()
        scoDBConnection = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Writes column 1 of the doks row for sDokumentID to the file sDokumentName, creating or
    ''' overwriting it. It returns False on any failure, including no row, a NULL blob or an
    ''' unwritable path.
    ''' </summary>
    Function Get_From_DB(ByVal sDokumentID As String, ByVal sDokumentName As String, Optional ByRef DokType As String = "") As Boolean

        Me.DokumentID = sDokumentID
        Me.Dokumentname = sDokumentName

        'Declare the SqlConnection, DataAdapter, CommandBuilder and DataSet
        Dim scoDBConnection As New SqlClient.SqlConnection
        Dim telda As New SqlClient.SqlDataAdapter("Select * From doks where DokumentID=@dokumentid", scoDBConnection)
        telda.SelectCommand.Parameters.AddWithValue("@dokumentid", Me.DokumentID)
        Dim daCommandBuilder0 As New SqlClient.SqlCommandBuilder(telda)
        Dim teldaDataSet0 As New DataSet

        Try
            'image retrieval
            scoDBConnection.ConnectionString = sConnectionString
            scoDBConnection.Open()

            telda.Fill(teldaDataSet0, "docs")

            ' As a fallback lookup, the first six characters of the id are replaced by EDKIMP, so
            ' "ABCDEF123" becomes "EDKIMP123". An id shorter than six characters makes Right
            ' throw, which ends in False. If this lookup also finds nothing, Rows.Item(0) throws
            ' and the method returns False.
            If teldaDataSet0.Tables(0).Rows.Count = 0 Then
                telda.SelectCommand.CommandText = "Select * from doks where dokumentid=@dokumentid"
                telda.SelectCommand.Parameters("@dokumentid").Value = "EDKIMP" & Right(Me.DokumentID, Len(Me.DokumentID) - 6)
                telda.Fill(teldaDataSet0, "Docs")
            End If

            'Get the Image From The DataSet of the Adapter
            Dim dr As DataRow = teldaDataSet0.Tables(0).Rows.Item(0)
            ' A NULL blob arrives as DBNull and fails this conversion, which lands in the Catch.
            Dim fileBuffer As Byte() = dr(1)
            Dim size As Long
            size = UBound(fileBuffer)
            Dim fileStream As New IO.FileStream(sDokumentName, IO.FileMode.Create, IO.FileAccess.Write)
            ' Writes UBound bytes, one fewer than the array holds, which drops the trailing zero
            ' byte that the Save methods add.
            fileStream.Write(fileBuffer, 0, size)
            fileStream.Close()
            fileStream = Nothing
        Catch ex As Exception
            scoDBConnection.Close()
            Return False
        End Try

        'Release all resources
        daCommandBuilder0 = Nothing
        teldaDataSet0 = Nothing
        telda = Nothing
        scoDBConnection.Close()
        scoDBConnection = Nothing
        Return True
    End Function
    ''' <summary>
    ''' The declared type is String, so the Boolean results are converted and callers receive "True"
    ''' or "False". The file is written to sdokumentname. The Dokumentname property is set to the
    ''' profile number plus ".lyt", so 7 gives "7.lyt" once LTrim strips the space that Str adds.
    ''' </summary>
    Function Get_layout_from_DB(ByVal profilnr As Integer, ByVal sdokumentname As String) As String

        Me.Dokumentname = LTrim(Str(profilnr)) & ".lyt"

        'Declare the SqlConnection, DataAdapter, CommandBuilder and DataSet
        Dim scoDBConnection As New SqlClient.SqlConnection
        Dim telda As New SqlClient.SqlDataAdapter("Select * From profillayout where profilnr=" & Str(profilnr), scoDBConnection)
        Dim daCommandBuilder0 As New SqlClient.SqlCommandBuilder(telda)
        Dim teldaDataSet0 As New DataSet

        Try
            'image retrieval
            scoDBConnection.ConnectionString = sConnectionString
            scoDBConnection.Open()

            telda.Fill(teldaDataSet0, "docs")

            'Get the Image From The DataSet of the Adapter
            Dim dr As DataRow = teldaDataSet0.Tables(0).Rows.Item(0)
            Dim fileBuffer As Byte()
            ' Uses the same suffix-to-column mapping as Save_Layout_DB, so a layout is read from
            ' the column it was saved to. If the profile has no row, Rows.Item(0) above throws and
            ' the result is "False".
            Select Case UCase(Right(sdokumentname, 5))
                Case "T.LYT"
                    fileBuffer = dr(2)
                Case "M.LYT"
                    fileBuffer = dr(3)
                Case "V.LYT"
                    fileBuffer = dr(4)
                Case Else
                    fileBuffer = dr(1)
            End Select
            Dim size As Long
            size = UBound(fileBuffer)
            Dim fileStream As New IO.FileStream(sdokumentname, IO.FileMode.Create, IO.FileAccess.Write)
            fileStream.Write(fileBuffer, 0, size)
            fileStream.Close()
            fileStream = Nothing
        Catch ex As Exception
            scoDBConnection.Close()
            Get_layout_from_DB = False
            Exit Function
        End Try

        'Release all resources
        daCommandBuilder0 = Nothing
        teldaDataSet0 = Nothing
        telda = Nothing
        scoDBConnection.Close()
        scoDBConnection = Nothing
        Get_layout_from_DB = True
    End Function
    ''' <summary>
    ''' Loads from suchprofillayout the same way as Get_layout_from_DB, using the six-character
    ''' suffixes of Save_SuchLayout_DB and the same "True"/"False" string result.
    ''' </summary>
    Function Get_suchlayout_from_DB(ByVal profilnr As Integer, ByVal sdokumentname As String) As String

        Me.Dokumentname = LTrim(Str(profilnr)) & ".lyt"

        'Declare the SqlConnection, DataAdapter, CommandBuilder and DataSet
        Dim scoDBConnection As New SqlClient.SqlConnection
        Dim telda As New SqlClient.SqlDataAdapter("Select * From suchprofillayout where suchprofilnr=" & Str(profilnr), scoDBConnection)
        Dim daCommandBuilder0 As New SqlClient.SqlCommandBuilder(telda)
        Dim teldaDataSet0 As New DataSet

        Try
            'image retrieval
            scoDBConnection.ConnectionString = sConnectionString
            scoDBConnection.Open()

            telda.Fill(teldaDataSet0, "docs")

            'Get the Image From The DataSet of the Adapter
            Dim dr As DataRow = teldaDataSet0.Tables(0).Rows.Item(0)
            Dim fileBuffer As Byte()
            Select Case UCase(Right(sdokumentname, 6))
                Case "TS.LYT"
                    fileBuffer = dr(2)
                Case "MS.LYT"
                    fileBuffer = dr(3)
                Case "VS.LYT"
                    fileBuffer = dr(4)
                Case Else
                    fileBuffer = dr(1)
            End Select
            Dim size As Long
            size = UBound(fileBuffer)
            Dim fileStream As New IO.FileStream(sdokumentname, IO.FileMode.Create, IO.FileAccess.Write)
            fileStream.Write(fileBuffer, 0, size)
            fileStream.Close()
            fileStream = Nothing
        Catch ex As Exception
            scoDBConnection.Close()
            Get_suchlayout_from_DB = False
            Exit Function
        End Try

        'Release all resources
        daCommandBuilder0 = Nothing
        teldaDataSet0 = Nothing
        telda = Nothing
        scoDBConnection.Close()
        scoDBConnection = Nothing
        Get_suchlayout_from_DB = True
    End Function
    ''' <summary>
    ''' Runs dbo.sp_check_dok for the current Mitarbeiternr and the given fnkt and returns its first
    ''' result set as a DataTable. It uses the connection from conn; Fill opens and closes that
    ''' connection itself when it is closed. The Finally block disposes only the command and the
    ''' adapter and leaves that connection to its owner.
    ''' </summary>
    Function check_doc(ByVal fnkt As Integer) As DataTable
        'Instantiate the return variable and the command-object,
        'create a parameter-object, add it to the parameter-collection of the command-object
        'set the command-type to stored procedure and specify which stored procedure it is
        Dim checkCmd As New SqlClient.SqlCommand
        Dim returnTable As New DataTable
        'Instantiate an SqlDataAdapter object that uses the Cmd object as parameter
        Dim workAdapter As New SqlClient.SqlDataAdapter(checkCmd)
        checkCmd.CommandText = "dbo.sp_check_dok"
        checkCmd.CommandType = CommandType.StoredProcedure
        checkCmd.Connection = conn.scoDBConnection
        Try
            ' Both parameters are 4-byte ints. The long constructor sets size, direction, nullable
            ' and precision, and its last argument is the value sent.
            checkCmd.Parameters.Add(New SqlClient.SqlParameter("@mitarbeiternr", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, Mitarbeiternr))
            checkCmd.Parameters.Add(New SqlClient.SqlParameter("@fnkt", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, fnkt))
            'fill the returnTable with the data selected by the stored procedure
            workAdapter.Fill(returnTable)
            Return returnTable
        Catch ex As Exception
            ' Failures are rethrown with the procedure name as a prefix and the original exception
            ' as InnerException, rather than returned as False like in the other methods.
            Throw New Exception("Check_Doc::" & checkCmd.CommandText & "::Error occured." & ex.Message, ex)
        Finally
            checkCmd.Dispose()
            workAdapter.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' With no declared return type, the result is an Object holding a Boolean. Writes column 2 of
    ''' the Office_2010_Params row whose nreintrag is 1 to sdokumentname. If no such row exists or
    ''' the value is NULL, it returns False.
    ''' </summary>
    Function get_office_2010_XML_File(ByVal sdokumentname As String)

        'Declare the SqlConnection, DataAdapter, CommandBuilder and DataSet
        Dim scoDBConnection As New SqlClient.SqlConnection
        Dim telda As New SqlClient.SqlDataAdapter("Select * From Office_2010_Params where nreintrag=1", scoDBConnection)
        Dim daCommandBuilder0 As New SqlClient.SqlCommandBuilder(telda)
        Dim teldaDataSet0 As New DataSet

        Try
            'image retrieval
            scoDBConnection.ConnectionString = sConnectionString
            scoDBConnection.Open()

            telda.Fill(teldaDataSet0, "docs")

            'Get the Image From The DataSet of the Adapter
            Dim dr As DataRow = teldaDataSet0.Tables(0).Rows.Item(0)
            Dim fileBuffer As Byte() = dr(2)

            Dim size As Long
            size = UBound(fileBuffer)
            Dim fileStream As New IO.FileStream(sdokumentname, IO.FileMode.Create, IO.FileAccess.Write)
            fileStream.Write(fileBuffer, 0, size)
            fileStream.Close()
            fileStream = Nothing
        Catch ex As Exception
            scoDBConnection.Close()
            get_office_2010_XML_File = False
            Exit Function
        End Try

        'Release all resources
        daCommandBuilder0 = Nothing
        teldaDataSet0 = Nothing
        telda = Nothing
        scoDBConnection.Close()
        scoDBConnection = Nothing
        get_office_2010_XML_File = True
    End Function


End Class
