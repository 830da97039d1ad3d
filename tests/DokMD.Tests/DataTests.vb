Imports DokMD
Imports DokMD.edokadb

''' <summary>
''' The data jobs through the program's forms and classes, against the SQL Server stand-in.
''' </summary>
Public Class DataTests
    ''' <summary>
    ''' Builds a 22-character id, T plus the first 21 hex digits of a new GUID, as long as ids like
    ''' COLD000000000000000001, so each run stores under a key that no earlier run used.
    ''' </summary>
    Private Shared Function NewId() As String
        Return "T" & Guid.NewGuid().ToString("N").Substring(0, 21)
    End Function

    ''' <summary>
    ''' With content Nothing, no file is created and only a fresh temp path is returned, usable as a
    ''' fetch target or as a missing file; the suffix is kept at the end, e.g. T.lyt.
    ''' </summary>
    Private Shared Function TempFile(ByVal name As String, ByVal content As Byte()) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & name)
        If content IsNot Nothing Then IO.File.WriteAllBytes(path, content)
        Return path
    End Function

    <Fact>
    Sub DokMD_reads_the_documents_of_the_imported_partner_and_type_lists()
        Dim main As frmMain = Start(New frmMD)
        Dim md As frmMD = main.MdiChildren.OfType(Of frmMD).Single()
        ' The partner list and the document type list are imported before Button1 reads the
        ' documents that match both lists.
        Import(md.Button4, "partner.csv")
        Import(md.Button5, "doktypen.csv")
        md.Button1.PerformClick()
        Pump()
        Assert.Equal({"COLD000000000000000001", "OFFI000000000000000001", "COLD000000000000000003", "COLD000000000000000004", "OFFI000000000000000002"}, GridValues(md.DokList, "dokumentid"))
        ' Button2, the print button, is enabled once the list has been read.
        Assert.True(md.Button2.Enabled)
        Quit(main)
    End Sub

    <Fact>
    Sub DokSA_shows_the_short_name_of_a_typed_partner_and_lists_its_documents_of_a_year_range()
        Dim main As frmMain = Start(New DokSA.Form1)
        Dim sa As DokSA.Form1 = main.MdiChildren.OfType(Of DokSA.Form1).Single()
        ' Moving the focus from txtBPNr to txtJahrvon makes the form look up the typed partner and
        ' show its short name in Label5.
        sa.txtBPNr.Focus()
        sa.txtBPNr.Text = "4711"
        sa.txtJahrvon.Focus()
        Pump()
        Assert.Equal("Muster AG", sa.Label5.Text)
        sa.txtJahrvon.Text = "2004"
        sa.txtJahrbis.Text = "2010"
        sa.Button1.PerformClick()
        Pump()
        Assert.Equal({"COLD000000000000000002", "OFFI000000000000000001", "COLD000000000000000003"}, GridValues(sa.DokList, "dokumentid"))
        ' With the start year emptied, the range is no longer closed below and the same partner
        ' lists four documents where it listed three.
        sa.txtJahrvon.Text = ""
        sa.Button1.PerformClick()
        Pump()
        Assert.Equal(4, sa.DokList.Splits(0).Rows.Count)
        Quit(main)
    End Sub

    <Fact>
    Sub DokSA_reports_an_unknown_partner_number()
        Dim main As frmMain = Start(New DokSA.Form1)
        Dim sa As DokSA.Form1 = main.MdiChildren.OfType(Of DokSA.Form1).Single()
        Dim message As String = Nothing
        sa.txtBPNr.Focus()
        sa.txtBPNr.Text = "999"
        ' The handler is set before the focus change that raises the message box; it keeps the
        ' box's text and closes it so the form can go on.
        OnDialog(Sub(d)
                     message = MessageText(d)
                     d.Close()
                 End Sub)
        sa.txtJahrvon.Focus()
        Pump()
        Assert.Equal("Eingegebener Parter ist nicht vorhanden", message)
        Assert.Equal("[Kein Partner ausgwählt]", sa.Label5.Text)
        ' Without a known partner, Button1 stays disabled.
        Assert.False(sa.Button1.Enabled)
        Quit(main)
    End Sub

    <Fact>
    Sub The_partner_picked_in_the_search_dialog_comes_back_to_DokSA()
        Dim main As frmMain = Start(New DokSA.Form1)
        Dim sa As DokSA.Form1 = main.MdiChildren.OfType(Of DokSA.Form1).Single()
        Dim found As String() = Nothing
        ' The search dialog is modal, so Button3's click waits in it while these steps run in the
        ' timer; Rows(1) picks the second hit, 4714.
        OnDialog(Sub(d)
                     Dim search As FrmPartnersuche = CType(d, FrmPartnersuche)
                     search.txtSuche.Text = "Muster"
                     search.Button1.PerformClick()
                     found = GridValues(search.PartnerList, "nrpar00")
                     search.PartnerList.CurrentCell = search.PartnerList.Rows(1).Cells(0)
                     search.Button2.PerformClick()
                 End Sub)
        sa.Button3.PerformClick()
        Pump()
        Assert.Equal({"4711", "4714"}, found)
        Assert.Equal("4714", sa.txtBPNr.Text)
        Assert.Equal("Muster AG", sa.Label5.Text)
        Quit(main)
    End Sub

    <Fact>
    Sub A_document_is_stored_and_fetched_unchanged_and_a_second_save_replaces_it()
        Connect()
        Dim id As String = NewId()
        Dim dm As New DocMgmt
        ' The values run 0 to 250 and then repeat (i Mod 251), so any byte lost or shifted across
        ' the 70000 changes the comparison.
        Dim first As Byte() = Enumerable.Range(0, 70000).Select(Function(i) CByte(i Mod 251)).ToArray()
        Assert.True(dm.Save_To_DB(id, TempFile(".bin", first)))
        Dim back As String = TempFile(".bin", Nothing)
        Assert.True(dm.Get_From_DB(id, back))
        Assert.Equal(first, IO.File.ReadAllBytes(back))

        ' The second copy is far shorter and begins and ends with a zero byte.
        Dim second As Byte() = {0, 1, 2, 0}
        Assert.True(dm.Save_To_DB(id, TempFile(".bin", second)))
        ' Fetched over the longer first copy: nothing of it may remain.
        Assert.True(dm.Get_From_DB(id, back))
        Assert.Equal(second, IO.File.ReadAllBytes(back))
    End Sub

    <Fact>
    Sub Get_From_DB_falls_back_to_the_EDKIMP_id_and_fails_for_an_unknown_one()
        Connect()
        Dim dm As New DocMgmt
        Dim back As String = TempFile(".rtf", Nothing)
        ' OFFI000000000000000002 is fetched through the EDKIMP id, as the test's name states.
        Assert.True(dm.Get_From_DB("OFFI000000000000000002", back))
        Assert.Equal("{\rtf1 Brief an Beispiel GmbH}", IO.File.ReadAllText(back))
        ' From here the pool holds a single connection, so the failing call must give back its
        ' connection or the next fetch fails within the three-second connect timeout.
        ConnectWithOneConnection()
        Assert.False(dm.Get_From_DB("XXXX00nothing", TempFile(".rtf", Nothing)))
        Assert.True(dm.Get_From_DB("OFFI000000000000000002", back))
    End Sub

    <Fact>
    Sub Layouts_are_stored_in_the_column_of_their_suffix()
        Connect()
        Dim dm As New DocMgmt
        ' A random number keeps the layouts of one run apart from those left by earlier runs.
        Dim nr As Integer = New Random().Next(1000, 1000000)
        ' The letter before .lyt picks the column, so the T and M layouts of the same number are
        ' both kept.
        Assert.True(dm.Save_Layout_DB(nr, TempFile("T.lyt", {1, 2, 3})))
        Assert.True(dm.Save_Layout_DB(nr, TempFile("M.lyt", {4, 5})))
        Dim t As String = TempFile("T.lyt", Nothing), m As String = TempFile("M.lyt", Nothing)
        Assert.Equal("True", dm.Get_layout_from_DB(nr, t))
        Assert.Equal("True", dm.Get_layout_from_DB(nr, m))
        Assert.Equal(New Byte() {1, 2, 3}, IO.File.ReadAllBytes(t))
        Assert.Equal(New Byte() {4, 5}, IO.File.ReadAllBytes(m))
        ' Saving a file that does not exist throws FileNotFoundException rather than returning
        ' False.
        Assert.Throws(Of IO.FileNotFoundException)(Function() dm.Save_Layout_DB(nr, TempFile("T.lyt", Nothing)))
        ConnectWithOneConnection()
        ' The layout methods return the strings True and False; V was never stored for this
        ' number, and the following call on the one-connection pool must still succeed.
        Assert.Equal("False", dm.Get_layout_from_DB(nr, TempFile("V.lyt", Nothing)))
        Assert.Equal("True", dm.Get_layout_from_DB(nr, t))
    End Sub

    <Fact>
    Sub Search_layouts_are_stored_in_the_column_of_their_suffix()
        Connect()
        Dim dm As New DocMgmt
        Dim nr As Integer = New Random().Next(1000, 1000000)
        ' Search layouts use two-letter suffixes, here VS; TS, never stored, gives False further
        ' down.
        Assert.True(dm.Save_SuchLayout_DB(nr, TempFile("VS.lyt", {9, 8, 7})))
        Dim v As String = TempFile("VS.lyt", Nothing)
        Assert.Equal("True", dm.Get_suchlayout_from_DB(nr, v))
        Assert.Equal(New Byte() {9, 8, 7}, IO.File.ReadAllBytes(v))
        Assert.Throws(Of IO.FileNotFoundException)(Function() dm.Save_SuchLayout_DB(nr, TempFile("VS.lyt", Nothing)))
        ConnectWithOneConnection()
        Assert.Equal("False", dm.Get_suchlayout_from_DB(nr, TempFile("TS.lyt", Nothing)))
        Assert.Equal("True", dm.Get_suchlayout_from_DB(nr, v))
    End Sub

    <Fact>
    Sub Check_doc_lists_the_documents_locked_by_or_created_by_the_employee()
        Connect()
        ' check_doc takes the employee from the shared Mitarbeiternr, here 2; with argument 1 it
        ' returns one document, with 0 it returns three.
        Mitarbeiternr = 2
        Dim dm As New DocMgmt
        Assert.Equal({"COLD000000000000000003"}, dm.check_doc(1).Rows.Cast(Of DataRow).Select(Function(r) r("dokumentid").ToString))
        Assert.Equal({"COLD000000000000000003", "COLD000000000000000004", "OFFI000000000000000002"}, dm.check_doc(0).Rows.Cast(Of DataRow).Select(Function(r) r("dokumentid").ToString))
    End Sub

    <Fact>
    Sub The_office_2010_file_is_written_from_its_parameter_row()
        Connect()
        Dim file As String = TempFile(".xml", Nothing)
        ' The file content comes from the office 2010 parameter row in the database.
        Assert.True(New DocMgmt().get_office_2010_XML_File(file))
        Assert.Equal("<?xml version=""1.0""?><office version=""2010""/>", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Sub The_partner_calls_return_search_results_details_and_output_values()
        Connect()
        Dim p As New clsMyPartner
        ' The second argument limits the hits, 10 giving both Muster partners and 1 only 4711;
        ' with third argument 1 no partner comes back.
        Assert.Equal({4711, 4714}, p.search_partner("Muster", "10", 0).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("nrpar00"))))
        Assert.Equal({4711}, p.search_partner("Muster", "1", 0).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("nrpar00"))))
        Assert.Empty(p.search_partner("Muster", "10", 1).Rows)
        Assert.Equal({4711, 4714}, p.search_doppelte_partner("", "dbo.partner", 4).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("nrpar00"))))
        Dim detail As DataRow = p.Partner_Detail("4712").Rows(0)
        Assert.Equal("Beispiel GmbH", detail("bkpar00"))
        ' Partner_Detail gives gebdat as a Date, while Partner_Gebdat returns a dd.MM.yyyy string
        ' and, for 4713, the empty string.
        Assert.Equal(New Date(1985, 11, 20), Assert.IsType(Of Date)(detail("gebdat")))
        Assert.Equal(2, p.Partner_VV("4711").Rows.Count)
        Assert.Equal("01.03.1970", p.Partner_Gebdat("4711"))
        Assert.Equal("Meier Hans", p.Partner_Betreuer("4711"))
        Assert.Equal("", p.Partner_Gebdat("4713"))
    End Sub

    <Fact>
    Sub A_table_column_gets_its_settings()
        Connect()
        Dim s As New EDOKA.Tabellenspalte With {.Tabelle = "dokument", .Feld = "bezeichnung"}
        ' getspalte fills the display settings of the column named by Tabelle and Feld.
        s.getspalte()
        Assert.Equal("Bezeichnung", s.spaltenname)
        Assert.Equal(200, s.ColWith)
        Assert.Equal(2, s.Order)
        Assert.False(s.locked)
        Assert.Equal("Bezeichnung des Dokuments", s.TipText)
        s = New EDOKA.Tabellenspalte With {.Tabelle = "dokument", .Feld = "vertraulich"}
        s.getspalte()
        ' The vertraulich column is set to show as a check box (AlsHacken).
        Assert.True(s.AlsHacken)
    End Sub
End Class
