' Lets the user choose a partner, load lists of partner numbers and document types from CSV, text
' or Excel files, search matching documents into a grid, and print the chosen ones. Button4 and
' Button5 import a file into dsempfaenger through FillDataTableFromText and copy its first column
' into ListBox1 or ListBox2. Button1 joins both lists with semicolons, runs Generic_Select and
' binds the result to DokList, which enables Button2. Button2 checks each chosen document, prints
' office documents at once and sends the rest in batches through fMehrfachdruck. Update_BP
' disables both buttons for an unknown partner, and any partner change disables Button2 until
' Button1 runs again.
Imports System
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports XLSLib

Public Class frmMD
    ''' <summary>
    ''' Holds the tables from the last file import; each import button clears it first, so Tables(0)
    ''' is always the newest file.
    ''' </summary>
    Dim dsempfaenger As New DataSet
    ''' <summary>
    ''' Set as a side effect of get_colddokumentid and read right after it in Button2 when a batch
    ''' entry is built.
    ''' </summary>
    Dim NOVA_Partnernr As String
    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs sp_dokmd with the two semicolon-joined lists and returns its rows; the adapter opens
    ''' and closes the connection itself, and any failure is rethrown with the procedure name
    ''' prefixed.
    ''' </summary>
    Private Function Generic_Select(ByVal bps As String, ByVal doktypes As String) As DataTable
        Dim scoCommand As New SqlCommand
        Dim scoDBConnection As New SqlConnection(sConnectionString)

        scoCommand.Connection = scoDBConnection
        scoCommand.CommandText = "sp_dokmd"
        scoCommand.CommandType = CommandType.StoredProcedure

        Dim Jahrvon_, Jahrbis_ As Integer
        If Trim(txtJahrvon.Text) = "" Then
            Jahrvon_ = 0
        Else
            Jahrvon_ = txtJahrvon.Text
        End If
        If Trim(txtJahrbis.Text) = "" Then
            Jahrbis_ = 0
        Else
            Jahrbis_ = txtJahrbis.Text
        End If

        ' Both lists go in as VarChar of up to 8000 characters.
        scoCommand.Parameters.Add(New SqlParameter("@bps", SqlDbType.VarChar, 8000, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, bps))
        scoCommand.Parameters.Add(New SqlParameter("@doktypes", SqlDbType.VarChar, 8000, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, doktypes))

        Dim Table As New DataTable
        Dim SqlSelAdapter As New SqlDataAdapter(scoCommand)

        Try
            SqlSelAdapter.Fill(Table)
            Return Table

        Catch ex As Exception
            Throw New Exception("Dokumenterstellung::Generic_Select::" & scoCommand.CommandText & "::Error occured." & ex.Message, ex)

        Finally
            scoCommand.Dispose()
            SqlSelAdapter.Dispose()
        End Try

    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim bps As String = ""
            Dim doktypes As String = ""
            Dim ZE As Integer
            ' The first item is taken as it is; later items are appended only when they are
            ' neither DBNull nor empty. For example, items "1001", "", "1003" give "1001;1003".
            For ZE = 0 To Me.ListBox1.Items.Count - 1
                If bps = "" Then
                    bps = Me.ListBox1.Items(ZE)
                Else
                    If Me.ListBox1.Items(ZE) IsNot DBNull.Value Then
                        If CStr(Me.ListBox1.Items(ZE)) <> "" Then
                            bps = bps & ";" & Me.ListBox1.Items(ZE)
                        End If
                    End If
                End If
            Next
            For ZE = 0 To Me.ListBox2.Items.Count - 1
                If doktypes = "" Then
                    doktypes = Me.ListBox2.Items(ZE)
                Else
                    If Me.ListBox2.Items(ZE) IsNot DBNull.Value Then
                        If CStr(Me.ListBox2.Items(ZE)) <> "" Then
                            doktypes = doktypes & ";" & Me.ListBox2.Items(ZE)
                        End If
                    End If
                End If
            Next

            Dim Table As DataTable = Generic_Select(bps, doktypes)

            ' Clearing DataSource first makes the grid rebind even when the new table has the same
            ' name as the old one.
            Me.DokList.DataSource = Nothing
            Me.DokList.DataSource = Table
            Me.DokList.DataMember = Table.TableName
            Me.Button2.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Button2.Enabled = False
            Exit Sub
        End Try

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Store the current partner number and label text in Partnernr and PartnerKurzbezeichnung
        ' before any document is printed.
        Partnernr = txtBPNr.Text
        PartnerKurzbezeichnung = Label5.Text

        Dim coll_bestand As New Collection
        Dim coll_aufgaben As New Collection

        Dim Print_Indizes As C1.Win.C1TrueDBGrid.SelectedRowCollection = DokList.SelectedRows

        ' With no rows selected, every row index of the first split is added, so the whole result
        ' list is printed.
        If Print_Indizes.Count = 0 Then
            For i As Integer = 0 To DokList.Splits(0).Rows.Count - 1
                Print_Indizes.Add(i)
            Next
        End If

        If Print_Indizes.Count > 1 Then
            If MsgBox("Alle markierten Dokumente (" & LTrim(Str(Print_Indizes.Count)) & ") drucken?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Number of progress steps: whole batches plus one. For example, 25 documents with
        ' Packagegroesse 10 give Truncate(2.5) = 2, then 3.
        Dim anz As Integer = System.Math.Truncate(Print_Indizes.Count / Packagegroesse)

        anz = anz + 1

        Dim frm As New frmFortschritt
        frm.MdiParent = Me.MdiParent
        frm.Show()
        frm.ProgressBar1.Value = 0
        frm.ProgressBar1.Maximum = anz
        Dim count As Integer = 0
        For i As Integer = 0 To Print_Indizes.Count - 1

            Dim scmd As New SqlCommand
            scmd.CommandText = "dbo.sp_check_dokument"
            scmd.CommandType = CommandType.StoredProcedure
            Dim Table As New DataTable
            Dim SqlSelAdapter As New SqlDataAdapter(scmd)
            Try

                scmd.Connection = conn.scoDBConnection
                ' The document id is read from the dokumentid column of the grid row at this
                ' selected index.
                scmd.Parameters.Add(New SqlParameter("@dokumentid", SqlDbType.VarChar, 22, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, Me.DokList.Columns("dokumentid").CellValue(Print_Indizes(i))))
                scmd.Parameters.Add(New SqlParameter("@office", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, 0))
                scmd.Parameters.Add(New SqlParameter("@cold", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, 0))
                SqlSelAdapter.Fill(Table)

                ' Documents with @cold > 0 are queued for the batch print; when @cold is not
                ' positive but @office is, the document is printed right away; documents with
                ' neither are only counted.
                If scmd.Parameters("@cold").Value > 0 Then

                    ' Arguments are evaluated left to right, so get_colddokumentid runs and sets
                    ' NOVA_Partnernr before that field is read for the same entry.
                    coll_bestand.Add(New clsMehrfachdruck_Data(get_colddokumentid(DokList.Columns("dokumentid").CellValue(Print_Indizes(i)), 0), NOVA_Partnernr, clsMehrfachdruck_Data.Enum_Typ.EDOKA, False, "", "", "", ""))

                ElseIf (scmd.Parameters("@office").Value > 0) Then
                    print_office(DokList.Columns("dokumentid").CellValue(Print_Indizes(i)), Me, True)
                End If
                ' Only reached when the check did not throw; a failing document is skipped
                ' with a message and does not count toward the batch.
                count = count + 1

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' Fires when count reaches Packagegroesse. For 25 documents and a batch size of 10,
            ' batches go out after the 10th and 20th, and the last 5 are sent after the loop.
            ' Office documents count toward the batch too, even though they are not queued.
            If count > Packagegroesse - 1 Then
                frm.ProgressBar1.Value = frm.ProgressBar1.Value + 1
                frm.Label5.Text = "Druckauftrag " & frm.ProgressBar1.Value.ToString & " von " & frm.ProgressBar1.Maximum.ToString
                frm.Label5.Text = frm.Label5.Text & " - " & (DelayTime).ToString & " Sekunden Wartezeit"
                Application.DoEvents()
                frm.Refresh()
                frm.BringToFront()
                frm.Refresh()
                count = 0
                ' Sends the queued entries, empties the queue, and then blocks the UI thread for
                ' DelayTime seconds before the next document is checked; the DoEvents and Refresh
                ' calls let the progress form repaint before and after.
                fMehrfachdruck.DruckAnfrage(coll_bestand, coll_aufgaben)
                frm.Refresh()
                Application.DoEvents()
                coll_bestand.Clear()
                Application.DoEvents()
                frm.Refresh()
                System.Threading.Thread.Sleep(DelayTime * 1000)
                coll_bestand.Clear()

            End If
        Next
        Try

            ' Sends the entries left over from a partial batch; an exception here is discarded,
            ' and the cursor is restored either way.
            If coll_bestand.Count > 0 Then fMehrfachdruck.DruckAnfrage(coll_bestand, coll_aufgaben)
            Application.DoEvents()

        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
        frm.Close()
        frm.Dispose()
    End Sub

    Function get_colddokumentid(ByVal dokumentid As String, ByVal fnkt As Integer) As String

        Dim scmd As New SqlCommand
        scmd.CommandText = "dbo.sp_get_colddokumentid"
        scmd.CommandType = CommandType.StoredProcedure
        Dim Table As New DataTable
        Dim SqlSelAdapter As New SqlDataAdapter(scmd)
        scmd.Connection = conn.scoDBConnection

        Try
            scmd.Parameters.Add(New SqlParameter("@dokumentid", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, dokumentid))
            scmd.Parameters.Add(New SqlParameter("@fnkt", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, fnkt))

            scmd.Parameters.Add(New SqlParameter("@colddokumentid", SqlDbType.VarChar, 255, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, ""))
            scmd.Parameters.Add(New SqlParameter("@coldpartnernr", SqlDbType.VarChar, 255, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, ""))
            SqlSelAdapter.Fill(Table)
            NOVA_Partnernr = scmd.Parameters("@coldpartnernr").Value
            Return scmd.Parameters("@colddokumentid").Value
        Catch ex As Exception
            Throw New Exception("Status Dokumentbearbeitung::" & scmd.CommandText & "::" & ex.Message, ex)
        Finally
            scmd.Dispose()
            SqlSelAdapter.Dispose()
            Table.Dispose()
        End Try

    End Function
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim frm As New FrmPartnersuche
        frm.ShowDialog()
        ' A PartnerNr of 0 is taken to mean that the search dialog was closed without a choice,
        ' and the current entry is kept.
        If frm.PartnerNr <> 0 Then
            txtBPNr.Text = frm.PartnerNr
            Call Update_BP()
        End If
        frm.Dispose()
    End Sub

    Private Sub txtBPNr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBPNr.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Update_BP()
        End If
    End Sub

    Private Sub txtBPNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBPNr.Leave
        Call Update_BP()
    End Sub
    ''' <summary>
    ''' Looks up the typed partner number and uses an empty short name to mean not found. Runs on
    ''' Enter, on leaving the field and after the search dialog, and every path disables Button2 so
    ''' a new search is needed.
    ''' </summary>
    Private Sub Update_BP()
        Try
            Dim frm As New FrmPartnersuche
            frm.Partner_Suche(Me.txtBPNr.Text, 1)
            If frm.PartnerKurzbezeichnung = "" Then
                MsgBox("Eingegebener Parter ist nicht vorhanden", MsgBoxStyle.Critical)
                Label5.Text = "[Kein Partner ausgwählt]"
                Button1.Enabled = False
                Button2.Enabled = False
            Else
                Label5.Text = frm.PartnerKurzbezeichnung
                Button1.Enabled = True
                Button2.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Me.Close()
    End Sub

    Private Sub frmMD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Button1.Enabled = True
    End Sub

    Private Sub txtBPNr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBPNr.TextChanged

    End Sub

    ''' <summary>
    ''' Loads a partner list: after a file is chosen, ListBox1 is refilled from the first column of
    ''' the first imported table.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.dsempfaenger.Tables.Clear()
        Me.OpenFileDialog1.Filter = "Excel-Dateien (*.xlsx)|*.xlsx|Excel-Dateien (*.xls)|*.xls|CSV-Dateien (*.csv)|*.csv|Text-Dateien (*.txt)|*.txt|Alle Dateien (*.*)|*.*"
        Me.OpenFileDialog1.FileName = ""
        Me.OpenFileDialog1.ShowDialog()
        If Me.OpenFileDialog1.FileName = "" Then
            Exit Sub
        End If
        Me.ListBox1.Items.Clear()
        Call Me.FillDataTableFromText(Me.OpenFileDialog1.FileName)
        Try
            Dim tb As DataRow
            ' If nothing was imported, Tables(0) throws, the empty Catch hides it, and the list
            ' stays empty.
            For Each tb In Me.dsempfaenger.Tables(0).Rows
                Me.ListBox1.Items.Add(tb(0))
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Picks the reader from the file name's ending and renames the loaded table to empfdatatable;
    ''' CSV and TXT are both read with a semicolon separator.
    ''' </summary>
    Private Function FillDataTableFromText(ByVal file As String) As DataTable
        If UCase(Microsoft.VisualBasic.Right(file, 3)) = "CSV" Then
            Dim csv_tabelle As New MyNameSpace.CSVDataAdapter(file, True, ";"c)
            csv_tabelle.Fill(Me.dsempfaenger)
            Me.dsempfaenger.Tables(0).TableName = "empfdatatable"
        ElseIf UCase(Microsoft.VisualBasic.Right(file, 3)) = "TXT" Then
            Dim txt_tabelle As New MyNameSpace.CSVDataAdapter(file, True, ";"c)
            txt_tabelle.Fill(Me.dsempfaenger)
            Me.dsempfaenger.Tables(0).TableName = "empfdatatable"
        ElseIf UCase(Microsoft.VisualBasic.Right(file, 3)) = "XLS" Then
            Dim retv As Boolean = oledbimport(file, "XLS")
            If retv = True Then
                Me.dsempfaenger.Tables(0).TableName = "empfdatatable"
            End If
        ElseIf UCase(Microsoft.VisualBasic.Right(file, 3)) = "XLSX" Then
            Dim retv As Boolean = oledbimport(file, "XLSX")
            If retv = True Then
                Me.dsempfaenger.Tables(0).TableName = "empfdatatable"
            End If
        End If
        ' An .xlsx name is handled here, because its last three characters are LSX and match none
        ' of the branches above.
        If UCase(Microsoft.VisualBasic.Right(file, 5)) = ".XLSX" Then
            Dim retv As Boolean = oledbimport(file, "XLSX")
            If retv = True Then
                Me.dsempfaenger.Tables(0).TableName = "empfdatatable"
            End If
        End If

    End Function

    ''' <summary>
    ''' Adds a table to dsempfaenger and returns True when it loads. XLS and XLSX are both read
    ''' through XLSLib with its second argument True; if that fails, the message is shown and
    ''' control jumps to try_jet.
    ''' </summary>
    Private Function oledbimport(ByVal file As String, ByVal filetype As String) As Boolean
        Dim cxn As System.Data.OleDb.OleDbConnection
        Dim mytable As New DataTable
        Dim msg As String
        Dim mydata As New System.Data.OleDb.OleDbDataAdapter
        Dim Connection_String, sql As String
        Select Case filetype
            Case "XLS"
                Try
                    Dim oLib As New XLSLib.clsXLSLib
                    mytable = oLib.Get_Excel(file, True)
                    Me.dsempfaenger.Tables.Add(mytable)
                    oledbimport = True
                Catch ex As Exception
                    MsgBox(ex.Message)
                    GoTo try_jet
                End Try
                Exit Function
            Case "XLSX"
                Try
                    Dim oLib As New XLSLib.clsXLSLib
                    mytable = oLib.Get_Excel(file, True)
                    Me.dsempfaenger.Tables.Add(mytable)
                    oledbimport = True
                Catch ex As Exception
                    MsgBox(ex.Message)
                    GoTo try_jet
                End Try
                Exit Function
        End Select
try_jet:
        ' Any failure in this second attempt is caught, so the function returns its default False
        ' and dsempfaenger gets no table from this call.
        Try
            Try
                cxn = New System.Data.OleDb.OleDbConnection
                cxn.ConnectionString = Connection_String
                cxn.Open()
            Catch ex As Exception
                msg = ex.Message
            End Try
            mydata = New System.Data.OleDb.OleDbDataAdapter(sql, cxn)
            mydata.Fill(mytable)
            Me.dsempfaenger.Tables.Add(mytable)
            Return True
        Catch ex As Exception
        Finally
            mydata.Dispose()
            cxn.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Shows the sheet chooser for the file and returns the chosen sheet name, or an empty string
    ''' if the dialog did not end with OK.
    ''' </summary>
    Private Function Get_Sheetname(ByVal excelfile As String) As String
        Dim frm As New frmExcelSheets
        frm.ExcelFile = excelfile
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Get_Sheetname = frm.ExcelSheet
        Else
            Get_Sheetname = ""
        End If
    End Function

    ''' <summary>
    ''' Same import as Button4, but the first column fills the document-type list ListBox2 instead
    ''' of the partner list.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.dsempfaenger.Tables.Clear()
        Me.OpenFileDialog1.Filter = "Excel-Dateien (*.xlsx)|*.xlsx|Excel-Dateien (*.xls)|*.xls|CSV-Dateien (*.csv)|*.csv|Text-Dateien (*.txt)|*.txt|Alle Dateien (*.*)|*.*"
        Me.OpenFileDialog1.FileName = ""
        Me.OpenFileDialog1.ShowDialog()
        If Me.OpenFileDialog1.FileName = "" Then
            Exit Sub
        End If
        Me.ListBox2.Items.Clear()
        Call Me.FillDataTableFromText(Me.OpenFileDialog1.FileName)
        Try
            Dim tb As DataRow
            For Each tb In Me.dsempfaenger.Tables(0).Rows
                Me.ListBox2.Items.Add(tb(0))
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Function Open_Directory() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Open_Directory always returns True here, so the result is always the fixed directory
    ''' followed by fi; for example, fi "a.doc" is appended directly after the trailing backslash.
    ''' </summary>
    Public Function Get_Filename(ByVal fi As String, ByVal partnernr As String) As String
        Get_Filename = ""
        If Open_Directory() = False Then
            Exit Function
        End If
        Dim mDatentraegerverzeichnis As String = "h:\tssettings\edoka\"
        Dim filename As String = mDatentraegerverzeichnis & fi
        Return filename

    End Function
End Class
