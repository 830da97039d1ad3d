' Runs the spooler window for multi-document print requests. DruckAnfrage splits a request into a
' COLD job and an Office job and starts each on its own background thread with consecutive IDs.
' Each thread is registered in Globals._HashThreads, and each job adds a clsSpooler_Data entry to
' Globals._HashDruckanzeige under its ID. Workers change status text through UpdateCollection, and
' InitAnzeige rebuilds the ListView from a copy of that table, then shows or hides the window.
' ContextMenu1_Popup records the clicked row in m_MenuEintrag, and the menu handlers then abort,
' resubmit, show or print that job and remove its entry.
Imports System.Threading
Public Class frmMehrfachdruck
    Inherits System.Windows.Forms.Form

#Region " Windows Form-Designer generierter Code "

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Hinzugefügt werden Initialisierungen.
    End Sub

#End Region

    ''' <summary>
    ''' Passes the COLD collection from DruckAnfrage to StartColdDruckJob. The thread reads this
    ''' field when it runs, not when it is started, so it uses whatever the field holds at that
    ''' moment.
    ''' </summary>
    Private tmpColColdData As Collection
    Private tmpColOfficeData As Collection
    ''' <summary>
    ''' Set to the current date-time text on each request and shared by both jobs of that request as
    ''' their displayed order value.
    ''' </summary>
    Private sAuftragNr As String
    Private printthread As Thread

    Private printfilename As String

    Delegate Sub GenCallBack(ByVal coltmp As Hashtable, ByRef i As Integer)

    ''' <summary>
    ''' Index of the ListView row taken in ContextMenu1_Popup. Every menu handler reads the JobID
    ''' from column 0 of this row.
    ''' </summary>
    Private m_MenuEintrag As Integer

#Region " Fehlerhandler-Deklarationen "

#End Region

    ''' <summary>
    ''' Grows by two on each request: iJobID(0) receives the COLD ID and iJobID(1) the Office ID.
    ''' Example: the first call gives 1 and 2, the second gives 3 and 4.
    ''' </summary>
    Private iJobCounter As Integer = 0
    Private iJobID(1) As Integer

    ''' <summary>
    ''' Only hides the window and sets the status text; InitAnzeige shows the window once jobs
    ''' exist.
    ''' </summary>
    Public Sub InitForm()
        Try
            Me.Visible = False
            StatusBar1.Text = "Druckspooler initialisieren"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' iMerker is a re-entry flag kept outside this class. It is set to 1 while a rebuild runs and
    ''' reset in Finally, so an overlapping call returns at once without rebuilding.
    ''' </summary>
    Private Sub InitAnzeige()
        If iMerker = 1 Then Exit Sub
        Try
            iMerker = 1
            Threading.Thread.Sleep(1000)

            Dim _HashDruckanzeige As Hashtable

            ' This check sees the row count from the previous rebuild; the final show or hide
            ' decision below uses the fresh count i from GenAnzeige.
            If lvDruckauftraege.Items.Count = 0 Then
                StatusBar1.Text = "keine Druckaufträge"
                If Me.Visible Then
                    Me.Visible = False
                End If

            End If

            _HashDruckanzeige = Globals._HashDruckanzeige
            Dim i As Integer = 0

            GenAnzeige(_HashDruckanzeige, i)
            Try
                If i > 0 Then
                    StatusBar1.Text = "Anzahl Druckaufträge " & i.ToString.Trim()

                    If Me.Visible = False Then
                        ' Puts the window near the bottom-right of the parent's client area.
                        ' Example: client height 600 and form height 150 give Top = 600 - 150 - 50
                        ' = 400.
                        Me.Top = Me.ParentForm.ClientSize.Height - Me.Height - 50
                        Me.Left = Me.ParentForm.ClientSize.Width - Me.Width - 30

                        ' Despite its name, minimize_all_childs sets each MDI child of the parent
                        ' to Normal state.
                        minimize_all_childs()
                        Me.Visible = True
                    Else
                        minimize_all_childs()
                    End If
                Else
                    StatusBar1.Text = "keine Druckaufträge"
                    If Me.Visible Then
                        Me.Visible = False
                    End If
                End If

            Catch ex As Exception
                MsgBox("Fehler1: " & ex.Message)
            End Try
        Catch ex As Exception
            MsgBox("Fehler3: " & ex.Message)
        Finally
            iMerker = 0
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds every row from the given table. i must enter as 0, because it serves as the index
    ''' of the item just added, which keeps rows and i in step. On return, i holds the number of
    ''' rows.
    ''' </summary>
    Private Sub GenAnzeige(ByVal coltmp As Hashtable, ByRef i As Integer)
        Try


            lvDruckauftraege.BeginUpdate()
            Try
                ' If Clear throws, a fresh ListView is built with the same columns and context
                ' menu.
                lvDruckauftraege.Items.Clear()
            Catch ex As Exception
                lvDruckauftraege = New ListView
                With lvDruckauftraege
                    .Columns.AddRange( _
                        New ColumnHeader() {Me.lvid_JobID, _
                        lvid_Auftrag, _
                        lvid_Typ, _
                        lvid_Anzahl, _
                        lvid_Status})

                    .ContextMenu = ContextMenu1

                    .FullRowSelect = True
                    .GridLines = True

                    .MultiSelect = False
                    .Name = "lvDruckauftraege"
                    .Size = New System.Drawing.Size(480, 88)
                    .TabIndex = 2
                    .View = System.Windows.Forms.View.Details
                End With

            End Try

            lvDruckauftraege.Sorting = SortOrder.None

            ' Enumerating a clone means that worker threads adding or removing entries cannot
            ' break this loop. Hashtable order is unspecified, so rows are not sorted by JobID.
            Dim objEnum As IDictionaryEnumerator = CType(coltmp.Clone(), Hashtable).GetEnumerator()
            Dim objEntry As DictionaryEntry
            Dim obj As clsSpooler_Data
            While objEnum.MoveNext()
                objEntry = objEnum.Current()
                obj = objEntry.Value

                lvDruckauftraege.Items.Add(obj.JobID.ToString.Trim)
                lvDruckauftraege.Items(i).SubItems.Add(obj.AuftragNr)
                lvDruckauftraege.Items(i).SubItems.Add(obj.Typ)
                lvDruckauftraege.Items(i).SubItems.Add(obj.Anzahl)
                lvDruckauftraege.Items(i).SubItems.Add(obj.Status)
                lvDruckauftraege.Items(i).ForeColor = Color.Black
                ' Status texts are compared as literal strings here, in ContextMenu1_Popup and in
                ' mnuRefresh_Click. A changed text must be changed in all of these places.
                If obj.Status = "Dokument bereit zum drucken" Then
                    ' Ready jobs are coloured green and failed jobs red; other statuses keep the
                    ' default background.
                    lvDruckauftraege.Items(i).BackColor = Color.FromArgb(255, 164, 253, 143)
                End If
                If obj.Status = "Fehler beim Drucken" Then
                    lvDruckauftraege.Items(i).BackColor = Color.FromArgb(255, 255, 174, 165)
                End If

                i = i + 1
            End While

            lvDruckauftraege.EndUpdate()

        Catch ex As Exception
            MsgBox("Fehler GenAnzeige: " & ex.Message)
        End Try
    End Sub
    Private Sub AnzeigePopup()
        Try
            minimize_all_childs()
            Me.Focus()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Both IDs are reserved even when one collection is empty. Example: with only COLD data, IDs 1
    ''' and 2 are taken, only 1 is used, and the next request starts at 3.
    ''' </summary>
    Public Function DruckAnfrage(ByVal colColdData As Collection, ByVal colOfficeData As Collection)
        Try

            sAuftragNr = Date.Now.ToString.Trim()

            iJobCounter = iJobCounter + 1
            Me.iJobID(0) = iJobCounter

            iJobCounter = iJobCounter + 1
            Me.iJobID(1) = iJobCounter

            If colColdData.Count > 0 Then
                Dim printthread As Thread

                tmpColColdData = colColdData
                printthread = New Thread(AddressOf StartColdDruckJob)
                printthread.IsBackground = True
                ' iJobCounter - 1 equals iJobID(0), the ID that StartColdDruckJob reads and builds
                ' into the same thread name.
                printthread.Name = "EDOKA_MehrfachDruck_" & (iJobCounter - 1).ToString.Trim()
                printthread.Start()
                ' The thread is stored under the same ID it reads from iJobID(0). This lets
                ' mnuDelete_Click find it through the JobID in column 0. IDs only grow, so Add
                ' never meets a duplicate key within one form instance.
                Globals._HashThreads.Add(iJobCounter - 1, printthread)
            End If

            If colOfficeData.Count > 0 Then
                Dim printthread As Thread
                tmpColOfficeData = colOfficeData
                printthread = New Thread(AddressOf StartEdokaDruckJob)
                printthread.IsBackground = True
                ' iJobCounter equals iJobID(1), the ID that StartEdokaDruckJob reads.
                printthread.Name = "EDOKA_MehrfachDruck_" & iJobCounter.ToString.Trim()
                printthread.Start()
                Globals._HashThreads.Add(iJobCounter, printthread)
            End If

            ' Gives the started threads time to add their entries to _HashDruckanzeige. Without
            ' that, the rebuild could find no entries and hide the window.
            System.Threading.Thread.Sleep(1500)
            InitAnzeige()


            AnzeigePopup()


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Reads its ID from iJobID(0) when it starts running. It adds its entry, journals the
    ''' non-Office documents, fetches one PDF for the whole collection and writes it to
    ''' Globals.temppfad, updating the status at each step.
    ''' </summary>
    Private Sub StartColdDruckJob()
        Dim i As Integer = iJobID(0)
        Dim Name As String = "EDOKA_MehrfachDruck_" & i.ToString.Trim()

        Try
            Dim j As clsMehrfachdruck_Data
            Dim tmp As clsSpooler_Data
            Dim ListDokumentFile As Object

            Dim dateiname As String
            Dim TMPAuftragNr As String = Format(Date.Now, "yyyyMMddHHmmss")
            Dim szJobID As String
            szJobID = i.ToString.Trim

            ' Pads the ID with zeros to at least four characters. Example: ID 7 gives "0007" and a
            ' file name of the form yyyyMMddHHmmss_0007.pdf.
            Do Until Len(szJobID) >= 4
                szJobID = "0" & szJobID
            Loop
            dateiname = TMPAuftragNr & "_" & szJobID & ".pdf"

            Dim tmpColDruckdata As Collection
            tmpColDruckdata = tmpColColdData

            ' The entry starts with status "Daten Aufbereitung", the document count as text, and
            ' the file name that mnuAnzeige and mnuDruck later read back.
            tmp = New clsSpooler_Data(i, sAuftragNr, "Cold-Druck", "Daten Aufbereitung", tmpColDruckdata.Count.ToString.Trim(), tmpColDruckdata, Date.Now, 1, dateiname)
            Globals._HashDruckanzeige.Add(i, tmp)
            Console.WriteLine("StartColdDruckJob - JobID=" & i.ToString())

            ' Columns are added without a type, so every value is stored as text. This table is
            ' what the remote call receives.
            Dim DokumentDaten As New DataTable
            With DokumentDaten
                .Columns.Add("DokumentId")
                .Columns.Add("PartnerNr")
                .Columns.Add("Typ")
                .Columns.Add("OfficeDokument")
                .Columns.Add("DokumentTyp")
                .Columns.Add("Auftragnr")
                .Columns.Add("PartnerName")
                .Columns.Add("Erstellungsdatum")
            End With

            Dim DokumentZeile As DataRow

            For iZeile As Integer = 1 To tmpColDruckdata.Count
                j = tmpColDruckdata.Item(iZeile)
                DokumentZeile = DokumentDaten.NewRow()
                DokumentZeile("Auftragnr") = j.Auftragnr
                DokumentZeile("DokumentId") = j.DokumentId
                DokumentZeile("DokumentTyp") = j.DokumentTyp
                DokumentZeile("Erstellungsdatum") = j.Erstellungsdatum
                DokumentZeile("OfficeDokument") = j.OfficeDokument
                DokumentZeile("PartnerName") = j.PartnerName
                DokumentZeile("PartnerNr") = j.PartnerNr
                ' Only the types 1, 2 and 3 are copied; any other value leaves the Typ column
                ' DBNull.
                Select Case j.Typ
                    Case 1
                        DokumentZeile("Typ") = 1
                    Case 2
                        DokumentZeile("Typ") = 2
                    Case 3
                        DokumentZeile("Typ") = 3
                End Select

                DokumentDaten.Rows.Add(DokumentZeile)
            Next

            ' A second pass journals each non-Office document. A journaling failure is swallowed,
            ' so it never stops the print job.
            For iZeile As Integer = 1 To tmpColDruckdata.Count

                j = tmpColDruckdata.Item(iZeile)

                If j.OfficeDokument = False Then
                    Try

                        Journal_Dokumentzugriff(j.DokumentId, "COLD-Print (SA)", 1, Globals.Partnernr, _
                        Globals.PartnerKurzbezeichnung, j.DokumentTyp)
                    Catch ex As Exception

                    End Try
                End If

            Next
            Me.UpdateCollection(i, enum_MehrfachdruckFeld.Status, "Cold-Dokument anfordern")

            Dim myRemoteObj As EDKB07Verarbeitung.EDKB07Verarbeitung.IEDKB07

            ' Activator.GetObject builds a .NET Remoting proxy for the URL in the RemoteObjUrl app
            ' setting. No connection is made until the first method call.
            myRemoteObj = Activator.GetObject(GetType(EDKB07Verarbeitung.EDKB07Verarbeitung.IEDKB07), _
            Configuration.ConfigurationSettings.AppSettings("RemoteObjUrl"))
            Try
                ' The call fills ListDokumentFile, which is then written out as a byte array.
                myRemoteObj.GetColdMehrfachDruck(Globals.tgnummer, i, DokumentDaten, ListDokumentFile)
                Me.UpdateCollection(i, enum_MehrfachdruckFeld.Status, "Cold-Dokument empfangen und speichern")
                Try
                    ' Anything of one byte or less counts as a failure. A Nothing result throws on
                    ' Length and reaches the Catch below, which also sets "Fehler beim Drucken".
                    If ListDokumentFile.Length > 1 Then
                        ' Globals.temppfad plus dateiname is the same path that mnuAnzeige and
                        ' mnuDruck rebuild through GetDateiNameFromColl.
                        Dim FS As IO.FileStream = New IO.FileStream(Globals.temppfad & dateiname, _
                        IO.FileMode.OpenOrCreate, IO.FileAccess.Write)
                        FS.Write(ListDokumentFile, 0, ListDokumentFile.Length)
                        FS.Close()
                        FS = Nothing

                        Me.UpdateCollection(i, enum_MehrfachdruckFeld.Status, "Dokument bereit zum drucken")

                    Else
                        Me.UpdateCollection(i, enum_MehrfachdruckFeld.Status, "Fehler beim Drucken")
                    End If

                Catch ex As Exception
                    Console.WriteLine("StartColdDruckJob - JobID=" & i.ToString() & " Fehler 1: " & ex.Message)
                    Me.UpdateCollection(i, enum_MehrfachdruckFeld.Status, "Fehler beim Drucken")
                Finally
                    ' The list and the window belong to the UI thread, which refreshes them.
                    Me.Invoke(New MethodInvoker(AddressOf InitAnzeige))
                    Me.Invoke(New MethodInvoker(AddressOf AnzeigePopup))
                End Try

            Catch ex As Exception
                Console.WriteLine("StartColdDruckJob - JobID=" & i.ToString() & " Fehler 2: " & ex.Message)
                Me.UpdateCollection(i, enum_MehrfachdruckFeld.Status, "Fehler beim Drucken")
                Me.Invoke(New MethodInvoker(AddressOf InitAnzeige))
                Me.Invoke(New MethodInvoker(AddressOf AnzeigePopup))
            End Try
        Catch ex As Exception
            ' The outermost Catch only logs. If the failure happens before the inner handlers, the
            ' entry keeps its last status and no refresh is invoked.
            Console.WriteLine("StartColdDruckJob - JobID=" & i.ToString() & " Fehler 3: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Reads its ID from iJobID(1). It adds an entry with status "am drucken", counts through the
    ''' Office documents, then removes its own entry.
    ''' </summary>
    Private Sub StartEdokaDruckJob()
        Try
            Dim j As clsMehrfachdruck_Data

            Dim i As Integer = iJobID(1)
            Dim tmpColDruckdata As Collection
            tmpColDruckdata = tmpColOfficeData

            Console.WriteLine("StartEdokaDruckJob - JobID=" & i.ToString())
            Dim tmp As New clsSpooler_Data(i, sAuftragNr, "Office-Druck", "am drucken", tmpColDruckdata.Count.ToString.Trim(), tmpColDruckdata, Date.Now, 1, "")
            Globals._HashDruckanzeige.Add(i, tmp)
            System.Threading.Thread.Sleep(2000)

            For iZeile As Integer = 1 To tmpColDruckdata.Count

                j = tmpColDruckdata.Item(iZeile)

                If j.OfficeDokument = True Then
                    Console.WriteLine("StartEdokaDruckJob - Vor Drucken=" & i.ToString())

                    Console.WriteLine("StartEdokaDruckJob - Nach Drucken=" & i.ToString())

                    ' Anzahl becomes text such as "2 von 5", where 5 is the size of the whole
                    ' collection, not only its Office items.
                    Me.UpdateCollection(i, enum_MehrfachdruckFeld.Anzahl, iZeile.ToString.Trim() & " von " & tmpColDruckdata.Count.ToString.Trim())
                    ' "gedruckt" is set only when the last item of the collection is an Office
                    ' document. Example: with n = 3, item 3 must be Office.
                    If iZeile = tmpColDruckdata.Count Then
                        Me.UpdateCollection(i, enum_MehrfachdruckFeld.Status, "gedruckt")
                    End If
                    InitAnzeige()
                End If
            Next

            ' Office jobs therefore vanish from the list once the loop ends, whatever their
            ' status.
            DeleteEntryCollection(i)

        Catch ex As Exception
            Console.WriteLine("StartEdokaDruckJob - Fehler =" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Selects which clsSpooler_Data field UpdateCollection writes.
    ''' </summary>
    Private Enum enum_MehrfachdruckFeld
        Anzahl = 0
        Status = 1
    End Enum
    ''' <summary>
    ''' Finds the entry by comparing JobID, not by looking up the key. It changes that object in
    ''' place: Hashtable.Clone is shallow, so the original table holds the same object. The change
    ''' becomes visible on the next GenAnzeige, and an unknown ID changes nothing.
    ''' </summary>
    Private Sub UpdateCollection(ByVal iJobID As Integer, ByVal iTyp As enum_MehrfachdruckFeld, ByVal sWert As String)
        Try
            Dim objDict As clsSpooler_Data
            Dim objEntry As DictionaryEntry

            Dim objEnum As IDictionaryEnumerator = CType(Globals._HashDruckanzeige.Clone(), Hashtable).GetEnumerator
            While objEnum.MoveNext()
                objEntry = objEnum.Current()
                objDict = objEntry.Value

                If objDict.JobID = iJobID Then
                    Select Case iTyp
                        Case enum_MehrfachdruckFeld.Anzahl
                            objDict.Anzahl = sWert
                        Case enum_MehrfachdruckFeld.Status
                            objDict.Status = sWert
                    End Select
                    Exit While
                End If
            End While
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes the entry whose JobID matches, waits one second and rebuilds the list. Both worker
    ''' threads and menu handlers call it.
    ''' </summary>
    Private Sub DeleteEntryCollection(ByVal iJobID As Integer)
        Try
            Dim objDict As clsSpooler_Data
            Dim objEntry As DictionaryEntry

            Dim objEnum As IDictionaryEnumerator = CType(Globals._HashDruckanzeige.Clone(), Hashtable).GetEnumerator
            While objEnum.MoveNext()
                objEntry = objEnum.Current()
                objDict = objEntry.Value

                If objDict.JobID = iJobID Then
                    ' The loop runs over a copy, so Remove does not disturb it.
                    Globals._HashDruckanzeige.Remove(iJobID)
                    Exit While
                End If
            End While
            System.Threading.Thread.Sleep(1000)
            InitAnzeige()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Searches Globals._HashDruckanzeige directly; OrgColl is not read. Returns Nothing when no
    ''' entry has that JobID.
    ''' </summary>
    Private Function GetDataFromColl(ByVal OrgColl As Hashtable, ByVal JobID As Integer) As Collection
        Try
            Dim objDict As clsSpooler_Data
            Dim objEntry As DictionaryEntry

            Dim objEnum As IDictionaryEnumerator = CType(Globals._HashDruckanzeige.Clone(), Hashtable).GetEnumerator
            While objEnum.MoveNext()
                objEntry = objEnum.Current()
                objDict = objEntry.Value

                If objDict.JobID = JobID Then
                    Return objDict.Data
                End If
            End While
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Works like GetDataFromColl but returns the stored file name, or Nothing when the JobID is
    ''' absent.
    ''' </summary>
    Private Function GetDateiNameFromColl(ByVal OrgColl As Hashtable, ByVal JobID As Integer) As String
        Try
            Dim objDict As clsSpooler_Data
            Dim objEntry As DictionaryEntry

            Dim objEnum As IDictionaryEnumerator = CType(Globals._HashDruckanzeige.Clone(), Hashtable).GetEnumerator
            While objEnum.MoveNext()
                objEntry = objEnum.Current()
                objDict = objEntry.Value

                If objDict.JobID = JobID Then
                    Return objDict.DateiName
                End If
            End While
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Aborts the job's thread and removes its entry. The Hashtable indexer returns Nothing for an
    ''' ID without a thread; the call on it then throws, is logged, and the entry is still removed.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim i As Integer
            i = CInt(lvDruckauftraege.Items(m_MenuEintrag).SubItems(0).Text)
            Console.WriteLine("mnuDelete_Click =" & m_MenuEintrag.ToString() & " JobID " & i.ToString())
            Try
                Dim tmpThread As Threading.Thread
                tmpThread = CType(Globals._HashThreads(i), Threading.Thread)
                tmpThread.Abort()
            Catch ex As Exception
                Console.WriteLine("mnuDelete_Click 1=" & m_MenuEintrag.ToString() & ex.Message)
            End Try

            DeleteEntryCollection(i)

        Catch ex As Exception
            Console.WriteLine("mnuDelete_Click 2=" & m_MenuEintrag.ToString() & ex.Message)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Resubmits the chosen job's stored collection as a new request with new IDs. The type in
    ''' column 2 decides whether it goes in the COLD or the Office slot. If no entry is found,
    ''' DruckAnfrage's own Catch reports the failure.
    ''' </summary>
    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim colColdData As Collection
            Dim colOfficeData As Collection

            colOfficeData = New Collection

            colColdData = GetDataFromColl(Globals._HashDruckanzeige, CInt(lvDruckauftraege.Items(m_MenuEintrag).SubItems(0).Text))

            ' DruckAnfrage rebuilds the list, so the chosen job's row is kept before.
            Dim Eintrag As ListViewItem = lvDruckauftraege.Items(m_MenuEintrag)
            If lvDruckauftraege.Items(m_MenuEintrag).SubItems(2).Text = "Cold-Druck" Then
                DruckAnfrage(colColdData, colOfficeData)
            Else
                DruckAnfrage(colOfficeData, colColdData)
            End If

            ' The old entry is removed only if it had failed; otherwise it stays, and the list is
            ' just refreshed.
            If Eintrag.SubItems(4).Text = "Fehler beim Drucken" Then
                DeleteEntryCollection(CInt(Eintrag.SubItems(0).Text))
            Else
                InitAnzeige()

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Shows the job's PDF from Globals.temppfad in the Anzeigen mode, then removes the entry.
    ''' mnuDruck follows the same steps but uses the Drucken mode.
    ''' </summary>
    Private Sub mnuAnzeige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAnzeige.Click
        Dim i As Integer
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim PDFPRN As clsPDF_print_show
            Dim tmpDateiname As String

            ' If anything throws before this assignment, i stays 0. Because IDs start at 1, the
            ' UpdateCollection call in the Catch then matches no entry.
            i = CInt(lvDruckauftraege.Items(m_MenuEintrag).SubItems(0).Text)
            tmpDateiname = GetDateiNameFromColl(Globals._HashDruckanzeige, i)
            tmpDateiname = Globals.temppfad & tmpDateiname

            Me.UpdateCollection(i, enum_MehrfachdruckFeld.Status, "Cold-Dokument drucken")

            PDFPRN = New clsPDF_print_show
            PDFPRN.PrintPDF(tmpDateiname, clsPDF_print_show.Enum_Art.Anzeigen)
            Me.UpdateCollection(i, enum_MehrfachdruckFeld.Status, "gedruckt")

            DeleteEntryCollection(i)

        Catch ex As Exception
            ' "Fehler beim ausdrucken" differs from the thread's "Fehler beim Drucken". GenAnzeige
            ' does not colour it, but ContextMenu1_Popup keeps show and print enabled for it, so
            ' the user can retry.
            Me.UpdateCollection(i, enum_MehrfachdruckFeld.Status, "Fehler beim ausdrucken")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Sends the job's PDF to the printer through the Drucken mode, then removes the entry. Status
    ''' changes are written to the table but appear only at the next rebuild.
    ''' </summary>
    Private Sub mnuDruck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDruck.Click
        Dim i As Integer
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim PDFPRN As clsPDF_print_show
            Dim tmpDateiname As String

            i = CInt(lvDruckauftraege.Items(m_MenuEintrag).SubItems(0).Text)
            tmpDateiname = GetDateiNameFromColl(Globals._HashDruckanzeige, i)
            tmpDateiname = Globals.temppfad & tmpDateiname
            Me.UpdateCollection(i, enum_MehrfachdruckFeld.Status, "Cold-Dokument drucken")

            PDFPRN = New clsPDF_print_show
            PDFPRN.PrintPDF(tmpDateiname, clsPDF_print_show.Enum_Art.Drucken)
            Me.UpdateCollection(i, enum_MehrfachdruckFeld.Status, "gedruckt")

            DeleteEntryCollection(i)
        Catch ex As Exception
            Me.UpdateCollection(i, enum_MehrfachdruckFeld.Status, "Fehler beim ausdrucken")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' SelectedItems(0) throws when no row is selected; the Catch then keeps the menu state and
    ''' m_MenuEintrag from the previous popup.
    ''' </summary>
    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        Try

            m_MenuEintrag = lvDruckauftraege.SelectedItems.Item(0).Index
            Console.WriteLine("ContextMenu1_Popup =" & m_MenuEintrag.ToString())
            ' Show and print are enabled only for COLD rows whose file is ready or whose last
            ' print failed.
            If lvDruckauftraege.Items(m_MenuEintrag).SubItems(2).Text = "Cold-Druck" Then
                If lvDruckauftraege.Items(m_MenuEintrag).SubItems(4).Text = "Dokument bereit zum drucken" Or _
                    lvDruckauftraege.Items(m_MenuEintrag).SubItems(4).Text = "Fehler beim ausdrucken" Then
                    mnuAnzeige.Enabled = True
                    mnuDruck.Enabled = True
                Else
                    mnuAnzeige.Enabled = False
                    mnuDruck.Enabled = False
                End If
            Else
                mnuAnzeige.Enabled = False
                mnuDruck.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Sets each MDI child of the parent form to Normal state, which requires this form to have a
    ''' parent form.
    ''' </summary>
    Private Sub minimize_all_childs()

        For Each frm As Windows.Forms.Form In Me.ParentForm.MdiChildren
            frm.WindowState = FormWindowState.Normal
        Next
    End Sub
    ''' <summary>
    ''' Writes one document-access record through the stored procedure sp_journal_dokzugriffe.
    ''' Mitarbeiternr comes from outside this class.
    ''' </summary>
    Private Function Journal_Dokumentzugriff(ByVal dokumentid As String, ByVal zugriffsart As String, ByVal host As Integer, ByVal partnernr As Integer, ByVal partner_kurzbezeichnung As String, ByVal dokumenttyp As String)
        Dim cmd As New SqlClient.SqlCommand
        ' test is set only after this method itself opens the connection. If the shared connection
        ' is already open, Open throws, test stays False, and the connection is left open for its
        ' other users.
        Dim test As Boolean = False

        cmd.CommandText = "dbo.sp_journal_dokzugriffe"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = conn.scoDBConnection

        Try
            ' The SqlParameter arguments are size, direction, nullability, precision, scale,
            ' source column, row version and value.
            cmd.Parameters.Add( _
            New SqlClient.SqlParameter("@dokumentid", SqlDbType.VarChar, 22, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, dokumentid))

            cmd.Parameters.Add( _
            New SqlClient.SqlParameter("@mitarbeiternr", SqlDbType.Int, 4, ParameterDirection.Input, _
            True, 10, 0, "", DataRowVersion.Proposed, Mitarbeiternr))

            cmd.Parameters.Add( _
            New SqlClient.SqlParameter("@zugriffsart", SqlDbType.VarChar, 25, ParameterDirection.Input, True, _
            10, 0, "", DataRowVersion.Proposed, zugriffsart))

            cmd.Parameters.Add( _
            New SqlClient.SqlParameter("@host", SqlDbType.Int, 4, ParameterDirection.Input, True, _
            10, 0, "", DataRowVersion.Proposed, host))

            ' The integer partnernr is sent as VarChar(10), so it is passed as its decimal text.
            cmd.Parameters.Add( _
            New SqlClient.SqlParameter("@partnernr", SqlDbType.VarChar, 10, ParameterDirection.Input, True, _
            10, 0, "", DataRowVersion.Proposed, partnernr))

            cmd.Parameters.Add( _
            New SqlClient.SqlParameter("@partnerkbez", SqlDbType.VarChar, 35, ParameterDirection.Input, True, _
            35, 0, "", DataRowVersion.Proposed, partner_kurzbezeichnung))

            cmd.Parameters.Add( _
                        New SqlClient.SqlParameter("@dokumenttyp", SqlDbType.VarChar, 128, ParameterDirection.Input, True, _
                        35, 0, "", DataRowVersion.Proposed, dokumenttyp))
            Try
                cmd.Connection.Open()
                test = True
            Catch ex As Exception

            End Try
            ' If this throws, the outer Catch closes a connection opened here and swallows the error,
            ' and Finally still disposes the command.
            cmd.ExecuteNonQuery()
            If test = True Then
                Try
                    cmd.Connection.Close()
                Catch ex As Exception

                End Try


            End If
        Catch ex As Exception
            If test = True Then cmd.Connection.Close()
        Finally
            cmd.Dispose()
        End Try
    End Function

    Private Sub frmMehrfachdruck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
