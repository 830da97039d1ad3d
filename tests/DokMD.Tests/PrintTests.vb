Imports DokMD

''' <summary>
''' The print path through the spooler, against the SQL Server and COLD print service stand-ins.
''' </summary>
Public Class PrintTests
    ''' <summary>
    ''' Status text of a job whose PDF has been written; SpoolerRows ends such rows with it.
    ''' </summary>
    Private Const READY As String = "Dokument bereit zum drucken"

    ''' <summary>
    ''' Points the shared temppfad at a fresh folder and ends it with a slash, since paths in it are
    ''' built by plain concatenation, e.g. dir &amp; "OFFI000000000000000001.doc".
    ''' </summary>
    Private Shared Function SetTempPath() As String
        temppfad = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N")) & "/"
        IO.Directory.CreateDirectory(temppfad)
        Return temppfad
    End Function

    Private Shared Function PdfText(ByVal file As String) As String
        ' Code page 28591 maps each byte to one character, so the PDF's plain text parts can be
        ' searched as strings.
        Return Text.Encoding.GetEncoding(28591).GetString(IO.File.ReadAllBytes(file))
    End Function

    Private Shared Function PageCount(ByVal pdf As String) As Integer
        ' The \b stops /Type /Pages, the node above the pages, from being counted as a page.
        Return Text.RegularExpressions.Regex.Matches(pdf, "/Type\s*/Page\b").Count
    End Function

    Private Shared Function JournalCount(ByVal dokumentid As String) As Integer
        ' Counts through a new connection of its own, independent of the connections of the code
        ' under test.
        Using c As New SqlClient.SqlConnection(sConnectionString), cmd As New SqlClient.SqlCommand("select count(*) from journal_dokzugriffe where dokumentid = @id", c)
            cmd.Parameters.AddWithValue("@id", dokumentid)
            c.Open()
            Return CInt(cmd.ExecuteScalar())
        End Using
    End Function

    <Fact>
    Sub DokSA_prints_the_selected_rows_as_one_cold_PDF_and_journals_them()
        Dim main As frmMain = Start(New DokSA.Form1)
        Dim dir As String = SetTempPath()
        Dim sa As DokSA.Form1 = main.MdiChildren.OfType(Of DokSA.Form1).Single()
        sa.txtBPNr.Focus()
        sa.txtBPNr.Text = "4711"
        sa.txtJahrvon.Focus()
        sa.Button1.PerformClick()
        Pump()
        ' The count is taken before printing, so only the new journal entry is measured.
        Dim journal As Integer = JournalCount("COLD000000000000000002")
        ' Rows 1 and 3 of the partner's list are selected, which are COLD000000000000000002 and
        ' COLD000000000000000003.
        sa.DokList.Rows(1).Selected = True
        sa.DokList.Rows(3).Selected = True
        ' The print asks for confirmation, and Yes lets it go on.
        OnDialog(Sub(d) d.DialogResult = DialogResult.Yes)
        sa.Button2.PerformClick()
        ' The PDF is built in the background, so the test waits for the spooler row; its count 2
        ' is the two documents of one job.
        Assert.True(WaitFor(Function() SpoolerRows().Contains("Cold-Druck|2|" & READY)))
        Assert.True(fMehrfachdruck.Visible)
        Dim pdf As String = PdfText(IO.Directory.GetFiles(dir, "*.pdf").Single())
        Assert.Equal(2, PageCount(pdf))
        Assert.Contains("DokumentId: COLD000000000000000002", pdf)
        Assert.Contains("DokumentId: COLD000000000000000003", pdf)
        Assert.Contains("PartnerName: Muster AG", pdf)
        ' Printing adds exactly one journal entry for the document.
        Assert.Equal(journal + 1, JournalCount("COLD000000000000000002"))
        Quit(main)
    End Sub

    <Fact>
    Sub DokMD_sends_cold_documents_to_the_spooler_and_prints_office_documents_from_temppfad()
        Dim handed As String = FakeDesktop()
        Dim main As frmMain = Start(New frmMD)
        Dim dir As String = SetTempPath()
        Dim md As frmMD = main.MdiChildren.OfType(Of frmMD).Single()
        Import(md.Button4, "partner.csv")
        Import(md.Button5, "doktypen.csv")
        md.Button1.PerformClick()
        Pump()
        ' Row 0 is a COLD document and row 1 an office one; only the COLD one goes into the
        ' spooler job, hence count 1.
        md.DokList.Rows(0).Selected = True
        md.DokList.Rows(1).Selected = True
        OnDialog(Sub(d) d.DialogResult = DialogResult.Yes)
        md.Button2.PerformClick()
        Assert.True(WaitFor(Function() SpoolerRows().Contains("Cold-Druck|1|" & READY)))
        Dim pdf As String = PdfText(IO.Directory.GetFiles(dir, "*.pdf").Single())
        Assert.Equal(1, PageCount(pdf))
        Assert.Contains("DokumentId: C2003-0001", pdf)
        Assert.Contains("PartnerNr: 4711", pdf)
        ' The office document is written to temppfad as its dokumentid plus .doc and that path is
        ' handed to lp.
        Dim office As String = dir & "OFFI000000000000000001.doc"
        Assert.Equal("{\rtf1 Brief an Muster AG}", IO.File.ReadAllText(office))
        Assert.Equal("lp " & office, IO.File.ReadAllLines(handed).Single())
        Quit(main)
    End Sub

    <Fact>
    Sub The_spooler_hands_a_ready_PDF_to_the_viewer_or_the_printer_and_removes_the_job()
        Dim handed As String = FakeDesktop()
        Dim main As frmMain = Start(New frmMD)
        Dim dir As String = SetTempPath()
        Dim docs As New Collection
        docs.Add(New clsMehrfachdruck_Data("C2003-0001", "4711", clsMehrfachdruck_Data.Enum_Typ.EDOKA, False, "", "", "", ""))
        ' Two requests for the same document make two separate ready jobs.
        fMehrfachdruck.DruckAnfrage(docs, New Collection)
        fMehrfachdruck.DruckAnfrage(docs, New Collection)
        Assert.True(WaitFor(Function() SpoolerRows().Count(Function(r) r.EndsWith(READY)) = 2))
        Dim expected As New List(Of String)
        ' The viewer item is tried on job 0 first, then the printer item; each click removes the
        ' job it acts on, so the second round acts on the other job.
        For Each item As MenuItem In {fMehrfachdruck.mnuAnzeige, fMehrfachdruck.mnuDruck}
            SpoolerMenu(0)
            Assert.True(item.Enabled)
            Dim job As Integer = CInt(fMehrfachdruck.lvDruckauftraege.Items(0).SubItems(0).Text)
            ' The PDF of a job ends in an underscore and the job number as four digits, e.g. job 7
            ' gives *_0007.pdf.
            Dim file As String = IO.Directory.GetFiles(dir, "*_" & job.ToString("0000") & ".pdf").Single()
            expected.Add(If(item Is fMehrfachdruck.mnuAnzeige, "xdg-open ", "lp ") & file)
            Dim left As Integer = SpoolerRows().Length - 1
            item.PerformClick()
            Assert.True(WaitFor(Function() SpoolerRows().Length = left))
        Next
        ' The lines must match in order, viewer first, then printer.
        Assert.Equal(expected, IO.File.ReadAllLines(handed))
        Quit(main)
    End Sub

    <Fact>
    Sub A_job_requested_again_is_built_from_its_own_documents_and_a_deleted_job_is_gone()
        Dim main As frmMain = Start(New frmMD)
        Dim dir As String = SetTempPath()
        Dim docs As New Collection
        docs.Add(New clsMehrfachdruck_Data("C2005-0002", "4711", clsMehrfachdruck_Data.Enum_Typ.HOST, False, "200", "", "Muster AG", ""))
        fMehrfachdruck.DruckAnfrage(docs, New Collection)
        ' Clearing the collection after the request checks that the job keeps its own documents:
        ' the request below still prints C2005-0002.
        docs.Clear()
        Assert.True(WaitFor(Function() SpoolerRows().SequenceEqual({"Cold-Druck|1|" & READY})))

        SpoolerMenu(0)
        ' Refresh requests the selected job again and adds a second ready row beside the first.
        fMehrfachdruck.mnuRefresh.PerformClick()
        Assert.True(WaitFor(Function() SpoolerRows().Count(Function(r) r = "Cold-Druck|1|" & READY) = 2))
        Dim files As String() = IO.Directory.GetFiles(dir, "*.pdf")
        Assert.Equal(2, files.Length)
        Assert.All(files, Sub(f) Assert.Contains("DokumentId: C2005-0002", PdfText(f)))

        SpoolerMenu(0)
        ' Deleting the job leaves one row.
        fMehrfachdruck.mnuDelete.PerformClick()
        Assert.True(WaitFor(Function() SpoolerRows().Length = 1))
        Quit(main)
    End Sub

    <Fact>
    Sub A_failed_job_requested_again_is_replaced_by_the_new_one()
        Dim main As frmMain = Start(New frmMD)
        Dim docs As New Collection
        docs.Add(New clsMehrfachdruck_Data("C2005-0002", "4711", clsMehrfachdruck_Data.Enum_Typ.HOST, False, "200", "", "Muster AG", ""))
        ' With temppfad deleted, the PDF cannot be written, so the job ends with the status Fehler
        ' beim Drucken.
        IO.Directory.Delete(SetTempPath())
        fMehrfachdruck.DruckAnfrage(docs, New Collection)
        Assert.True(WaitFor(Function() SpoolerRows().SequenceEqual({"Cold-Druck|1|Fehler beim Drucken"})))
        SetTempPath()
        fMehrfachdruck.DruckAnfrage(docs, New Collection)
        Assert.True(WaitFor(Function() SpoolerRows().Contains("Cold-Druck|1|" & READY)))

        ' The failed row is found by its text, since the test does not assert the order of the two
        ' rows.
        SpoolerMenu(Array.IndexOf(SpoolerRows(), "Cold-Druck|1|Fehler beim Drucken"))
        fMehrfachdruck.mnuRefresh.PerformClick()
        ' Refreshing the failed job replaces its row, so two ready rows remain and the error row
        ' is gone.
        Assert.True(WaitFor(Function() SpoolerRows().SequenceEqual({"Cold-Druck|1|" & READY, "Cold-Druck|1|" & READY})))
        Quit(main)
    End Sub
End Class
