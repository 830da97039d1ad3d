' Lets the user pick a business partner, list that partner's documents for a year range through
' the stored procedure sp_selbstanzeigen, and print them in timed batches. A partner number typed
' in or chosen in FrmPartnersuche is checked by Update_BP, which enables loading (Button1) only
' when a short name is found. A successful load fills DokList and enables printing (Button2).
' Printing turns grid rows into clsMehrfachdruck_Data objects and passes them to
' fMehrfachdruck.DruckAnfrage in packages of Packagegroesse, pausing DelayTime seconds after each
' full package.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class Form1
    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the stored procedure with the partner number and year bounds and returns the result as
    ''' a new DataTable; any database error is rethrown with the procedure name prefixed.
    ''' </summary>
    Private Function Generic_Select() As DataTable
        Dim scmd As New SqlCommand
        Dim oCon As New SqlConnection(sConnectionString)

        scmd.Connection = oCon
        scmd.CommandText = "sp_selbstanzeigen"
        scmd.CommandType = CommandType.StoredProcedure

        Dim jvon As Integer
        Dim jbis As Integer

        ' A blank year box is sent as 0.
        If Trim(txtJahrvon.Text) = "" Then
            jvon = 0
        Else
            ' Implicit string-to-Integer conversion: "2019" becomes 2019, while non-numeric text
            ' throws here, outside the Try, and Button1_Click shows the message.
            jvon = txtJahrvon.Text
        End If

        If Trim(txtJahrbis.Text) = "" Then
            jbis = 0
        Else
            jbis = txtJahrbis.Text
        End If

        ' The raw text of txtBPNr is passed as the value of the Int parameter.
        scmd.Parameters.Add(New SqlParameter("@bpnr", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, txtBPNr.Text))
        scmd.Parameters.Add(New SqlParameter("@jvon", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, jvon))
        scmd.Parameters.Add(New SqlParameter("@jbis", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, jbis))

        Dim oDA As SqlDataAdapter
        Dim myDT As New DataTable
        oDA = New SqlDataAdapter(scmd)
        Try
            ' Fill opens and closes the connection itself, so no explicit Open is needed.
            oDA.Fill(myDT)
            Return myDT
        Catch SQLEx As Exception
            Throw New Exception("Dokumenterstellung::Generic_Select::" & scmd.CommandText & "::Error occured." & SQLEx.Message, SQLEx)
        Finally
            scmd.Dispose()
            oDA.Dispose()
        End Try
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim mydt As DataTable = Generic_Select()
            ' Clearing DataSource first makes the grid rebind even when the new table has the same
            ' shape.
            DokList.DataSource = Nothing
            DokList.DataSource = mydt
            DokList.DataMember = mydt.TableName

            ' Printing is allowed only after a load has succeeded; a failed load disables it
            ' again.
            Button2.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message)
            Button2.Enabled = False
        End Try

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Publishes the current partner number and short name in shared values before printing.
        Partnernr = txtBPNr.Text
        PartnerKurzbezeichnung = Label5.Text
        Dim sList As C1.Win.C1TrueDBGrid.SelectedRowCollection
        Dim colList As New Collection
        Dim clBPs As New Collection

        Dim i As Integer
        Dim selzahl As Integer

        sList = DokList.SelectedRows


        ' With nothing selected, every row of the first split is added to the selection, so the
        ' whole list is printed.
        If sList.Count = 0 Then
            For i = 0 To DokList.Splits(0).Rows.Count - 1
                sList.Add(i)
            Next
        End If

        ' Confirmation is asked only for more than one document; answering No prints nothing.
        If sList.Count > 1 Then
            If MsgBox("Alle markierten Dokumente (" & LTrim(Str(sList.Count)) & ") drucken?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then

                Exit Sub
            End If
        End If

        Me.Cursor = Cursors.WaitCursor


        ' Progress steps: with 25 documents and Packagegroesse 10, Truncate(2.5) = 2, plus 1 gives
        ' 3.
        selzahl = Math.Truncate(sList.Count / Packagegroesse)
        selzahl += 1

        Dim frmFortschritt1 As New frmFortschritt()
        frmFortschritt1.MdiParent = Me.MdiParent
        frmFortschritt1.Show()
        frmFortschritt1.ProgressBar1.Value = 0
        frmFortschritt1.ProgressBar1.Maximum = selzahl

        Dim zeile As Integer = 0
        For i = 0 To sList.Count - 1
            Try
                ' A row whose cells cannot be read shows a message and is skipped; zeile is not
                ' raised, so it does not count toward the package size.
                colList.Add(New clsMehrfachdruck_Data(DokList.Columns("dokumentid").CellValue(sList(i)), DokList.Columns("partnernr_inhaber").CellValue(sList(i)), clsMehrfachdruck_Data.Enum_Typ.HOST, False, DokList.Columns("dokumenttypnr").CellValue(sList(i)), "", DokList.Columns("partnername_inhaber").CellValue(sList(i)), DokList.Columns("valutadatum").CellValue(sList(i))))
                zeile += 1

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' Once zeile reaches Packagegroesse, the package is sent, the counter reset and the
            ' collection emptied before the next rows are gathered.
            If zeile > Packagegroesse - 1 Then                 'Maximale Drucke je Batch.
                frmFortschritt1.ProgressBar1.Value = frmFortschritt1.ProgressBar1.Value + 1
                frmFortschritt1.Label5.Text = "Druckauftrag " & frmFortschritt1.ProgressBar1.Value.ToString & " von " & frmFortschritt1.ProgressBar1.Maximum.ToString
                frmFortschritt1.Label5.Text = frmFortschritt1.Label5.Text & " - " & DelayTime.ToString & " Sekunden Wartezeit"
                ' DoEvents and Refresh let the progress form repaint before DruckAnfrage and Sleep
                ' block the UI thread.
                Application.DoEvents()
                frmFortschritt1.Refresh()
                frmFortschritt1.BringToFront()
                frmFortschritt1.Refresh()

                zeile = 0
                fMehrfachdruck.DruckAnfrage(colList, clBPs)
                frmFortschritt1.Refresh()
                Application.DoEvents()
                colList.Clear()
                Application.DoEvents()
                frmFortschritt1.Refresh()
                ' DelayTime is in seconds; 5 gives a 5000 ms pause.
                Threading.Thread.Sleep(DelayTime * 1000) 'Wartezeit des Batchsdrucks
                colList.Clear()
            End If
        Next

        Try
            ' Sends the rest of a partial package; with 25 documents and size 10 this is the last
            ' 5.
            If colList.Count > 0 Then
                fMehrfachdruck.DruckAnfrage(colList, clBPs)
            End If
            Application.DoEvents()
        Catch ex As Exception

        Finally
            ' The cursor is restored even if the final send fails, whose exception is swallowed
            ' here.
            Me.Cursor = Cursors.Default
        End Try
        frmFortschritt1.Close()
        frmFortschritt1.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the partner search modally; a PartnerNr of 0 means nothing was chosen and the form is
    ''' left unchanged.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim FrmPartnersuche As New FrmPartnersuche

        FrmPartnersuche.ShowDialog()

        If FrmPartnersuche.PartnerNr <> 0 Then
            txtBPNr.Text = FrmPartnersuche.PartnerNr
            Update_BP()
        End If
        FrmPartnersuche.Dispose()
    End Sub


    ''' <summary>
    ''' Enter validates the partner number at once, without leaving the box.
    ''' </summary>
    Private Sub txtBPNr_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBPNr.KeyDown
        If e.KeyCode = Keys.Enter Then
            Update_BP()
        End If
    End Sub

    Private Sub txtBPNr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBPNr.Leave
        Update_BP()
    End Sub

    ''' <summary>
    ''' Looks the partner up through an unshown FrmPartnersuche instance; an empty short name counts
    ''' as not found. Printing is disabled on every call, so after any partner change the list must
    ''' be reloaded first.
    ''' </summary>
    Private Sub Update_BP()
        Try
            Dim FrmPartnersuche As New FrmPartnersuche

            FrmPartnersuche.Partner_Suche(txtBPNr.Text)
            If FrmPartnersuche.PartnerKurzbezeichnung = "" Then
                MsgBox("Eingegebener Parter ist nicht vorhanden", MsgBoxStyle.Critical)
                Label5.Text = "[Kein Partner ausgwählt]"
                Button1.Enabled = False
                Button2.Enabled = False
            Else
                Label5.Text = FrmPartnersuche.PartnerKurzbezeichnung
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

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub txtBPNr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBPNr.TextChanged

    End Sub
End Class
