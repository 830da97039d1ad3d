' Keeps one row of the EDOKA_DOKUMENT table in memory as a flat set of SqlTypes fields, each
' paired with a public read/write property. Every field is a System.Data.SqlTypes structure, so
' each column can hold SQL NULL as well as a value, and a new instance starts with all of them
' NULL. The accessors only copy values in and out; the one rule enforced here is that sDokumentid
' refuses NULL. No member of this class talks to the database or depends on call order, so
' properties may be set and read in any sequence.
#Region "Using directives"

Imports System
Imports System.Data.SqlTypes

#End Region

Namespace edokadb
  #Region " EDOKA_DOKUMENT "
  '*****************************************************************************
  ' Business Object: EDOKA_DOKUMENT
  '*****************************************************************************
  ' <summary>
  ' Represents a record in the table EDOKA_DOKUMENT.
  ' </summary>
  '*****************************************************************************

  Public Class clsDokument
    Inherits clsDBInteractionBase

    #Region " Member variables "

    ''' <summary>
    ''' The SqlBoolean fields are three-valued: True, False or Null. A field never assigned stays
    ''' Null, and reading its Value then throws SqlNullValueException, while IsTrue and IsFalse both
    ''' return False. So a caller testing "If doc.bGesperrt.IsTrue" treats an unset flag as not set,
    ''' whereas "doc.bGesperrt.Value" would fail.
    ''' </summary>
    Private m_bBereit_zur_archivierung As SqlTypes.SqlBoolean
    Private m_bAusgangsarchiviert As SqlTypes.SqlBoolean
    Private m_bUnvollstaendig As SqlTypes.SqlBoolean
    Private m_bGesperrt As SqlTypes.SqlBoolean
    Private m_bAuserstuebernahme As SqlTypes.SqlBoolean
    Private m_bZu_retournieren As SqlTypes.SqlBoolean
    Private m_bAmsdokument As SqlTypes.SqlBoolean
    Private m_bAktiv As SqlTypes.SqlBoolean
    Private m_bZustaendig_kube As SqlTypes.SqlBoolean
    Private m_bEingangsarchiviert As SqlTypes.SqlBoolean
    Private m_bVertraulich As SqlTypes.SqlBoolean
    Private m_bFapartnerwechsel As SqlTypes.SqlBoolean
    Private m_bBl_scan As SqlTypes.SqlBoolean
    Private m_bOfficedokumentgeloescht As SqlTypes.SqlBoolean
    Private m_bFAStatuswechsel As SqlTypes.SqlBoolean
    Private m_bFAVerantwortlicherwechsel As SqlTypes.SqlBoolean
    Private m_bBldossier As SqlTypes.SqlBoolean
    Private m_bBedRRetourniert As SqlTypes.SqlBoolean
    ''' <summary>
    ''' The SqlDateTime fields cover a narrower range than System.DateTime. Converting a DateTime
    ''' outside that range, for example DateTime.MinValue, throws SqlTypeException during the
    ''' conversion, before the setter runs. Use SqlDateTime.Null rather than a sentinel date to mean
    ''' "no date".
    ''' </summary>
    Private m_daArchivierungsdatum As SqlTypes.SqlDateTime
    Private m_daTermin As SqlTypes.SqlDateTime
    Private m_daDatum_ausgangsarchivierung As SqlTypes.SqlDateTime
    Private m_daErstellungsdatum As SqlTypes.SqlDateTime
    Private m_daDatum_eingangsarchivierung As SqlTypes.SqlDateTime
    Private m_daGesperrtam As SqlTypes.SqlDateTime
    Private m_daErinnerungam As SqlTypes.SqlDateTime
    Private m_daMutiertam As SqlTypes.SqlDateTime
    Private m_daErstelltam As SqlTypes.SqlDateTime
    ''' <summary>
    ''' The SqlInt32 fields accept any 32-bit value, including zero and negatives, because no setter
    ''' checks a range. Arithmetic on them is checked: SqlInt32.MaxValue + 1 throws
    ''' OverflowException rather than wrapping, and any operation with a Null operand yields Null.
    ''' </summary>
    Private m_iUnterschriftrechts As SqlTypes.SqlInt32
    Private m_iAnzeigeStatus As SqlTypes.SqlInt32
    Private m_iPostzustellung As SqlTypes.SqlInt32
    Private m_iStatusnr As SqlTypes.SqlInt32
    Private m_iAufbewahrung_elektronisch As SqlTypes.SqlInt32
    Private m_iMonierung_in_tagen As SqlTypes.SqlInt32
    Private m_iAufbewahrung_phaysisch As SqlTypes.SqlInt32
    Private m_iBearbeitung_nach_abschluss As SqlTypes.SqlInt32
    Private m_iIn_edoka_datenbank As SqlTypes.SqlInt32
    Private m_iDokdurchkubeweitergegeben As SqlTypes.SqlInt32
    ''' <summary>
    ''' m_iMutiererteam and m_iMutierertieam further down are two separate fields with their own
    ''' properties; writing one leaves the other unchanged.
    ''' </summary>
    Private m_iMutiererteam As SqlTypes.SqlInt32
    Private m_iBRVernichtungnachTagen As SqlTypes.SqlInt32
    Private m_iBearbeitungszeit_in_minuten As SqlTypes.SqlInt32
    Private m_iBck As SqlTypes.SqlInt32
    Private m_iGesperrt_durch As SqlTypes.SqlInt32
    Private m_iMutierertieam As SqlTypes.SqlInt32
    Private m_iDokumenttypnr As SqlTypes.SqlInt32
    Private m_iMa_eingangsarchivierung As SqlTypes.SqlInt32
    Private m_iMa_ausgangsarchivierung As SqlTypes.SqlInt32
    Private m_iMutierer As SqlTypes.SqlInt32
    ''' <summary>
    ''' m_iMitarbeiternr1 and m_iMitarbeiternr are independent storage; nothing copies one into the
    ''' other.
    ''' </summary>
    Private m_iMitarbeiternr1 As SqlTypes.SqlInt32
    Private m_iMitarbeiternr As SqlTypes.SqlInt32
    Private m_iNrpar00 As SqlTypes.SqlInt32
    Private m_iErstellerteam As SqlTypes.SqlInt32
    Private m_iErsteller As SqlTypes.SqlInt32
    Private m_iZustaendiger As SqlTypes.SqlInt32
    Private m_iColdstatus As SqlTypes.SqlInt32
    Private m_iVerantwortlich As SqlTypes.SqlInt32
    Private m_iUnterschriftlinks As SqlTypes.SqlInt32
    Private m_iBarcodenr As SqlTypes.SqlInt32
    Private m_iStatus_edoka_batch_ausgang As SqlTypes.SqlInt32
    Private m_iStatus_edoka_batch_eingang As SqlTypes.SqlInt32
    ''' <summary>
    ''' The SqlString fields keep an empty string distinct from Null: new SqlString("") has IsNull =
    ''' False and Value = "". No length, trimming or content check is applied, so text is stored
    ''' exactly as given.
    ''' </summary>
    Private m_sDokumentname As SqlTypes.SqlString
    Private m_sColddokumentid As SqlTypes.SqlString
    Private m_sBedRDokumentid As SqlTypes.SqlString
    Private m_sVvnr As SqlTypes.SqlString
    ''' <summary>
    ''' m_sDokumentid is the only field whose setter rejects Null; m_sDokumentidn beside it has no
    ''' such guard.
    ''' </summary>
    Private m_sDokumentid As SqlTypes.SqlString
    Private m_sDokumentidn As SqlTypes.SqlString
    Private m_sFanummer3 As SqlTypes.SqlString
    Private m_sZustelladresse As SqlTypes.SqlString
    Private m_sBemerkung As SqlTypes.SqlString
    Private m_sBezeichnung As SqlTypes.SqlString
    Private m_sLoeschgrund As SqlTypes.SqlString
    Private m_sAnredezustelladresse As SqlTypes.SqlString
    Private m_sBemerkunguvm As SqlTypes.SqlString
    Private m_sSpeicherort As SqlTypes.SqlString
    Private m_sFANummer1 As SqlTypes.SqlString
    Private m_sFANummer2 As SqlTypes.SqlString
    Private m_sVersandadresse As SqlTypes.SqlString
    Private m_sColdfolder As SqlTypes.SqlString
    Private m_sColdschema As SqlTypes.SqlString

    #End Region

    #Region " Properties "
    ''' <summary>
    ''' Acts as the record's mandatory identifier. The getter can still return Null on an instance
    ''' where the setter has never run, because the field starts as Null and only the setter checks.
    ''' Callers that need a non-Null value must either assign it first or test IsNull after reading.
    ''' </summary>
    Public Property sDokumentid() As SqlTypes.SqlString
      Get
        Return Me.m_sDokumentid
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        ' The check uses IsNull, so only SQL NULL is refused. An empty SqlString passes and is
        ' stored. Assigning SqlString.Null throws ArgumentOutOfRangeException whose ParamName is
        ' "sDokumentid", and the previous value stays in place because the field is untouched on
        ' that path.
        If Value.IsNull Then
          Throw New _
              ArgumentOutOfRangeException("sDokumentid", "sDokumentid can't be NULL")
        Else
          ' Reached only when Value carries an actual string, so after any successful set
          ' m_sDokumentid is non-Null.
          Me.m_sDokumentid = Value
        End If
      End Set
    End Property

    Public Property iMitarbeiternr() As SqlTypes.SqlInt32
      Get
        Return Me.m_iMitarbeiternr
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iMitarbeiternr = Value
      End Set
    End Property

    ''' <summary>
    ''' Stored independently of iMitarbeiternr; setting one never changes the other.
    ''' </summary>
    Public Property iMitarbeiternr1() As SqlTypes.SqlInt32
      Get
        Return Me.m_iMitarbeiternr1
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iMitarbeiternr1 = Value
      End Set
    End Property

    Public Property iNrpar00() As SqlTypes.SqlInt32
      Get
        Return Me.m_iNrpar00
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iNrpar00 = Value
      End Set
    End Property

    ''' <summary>
    ''' Unlike sDokumentid, this setter accepts Null, so a record may carry a Null here while
    ''' sDokumentid is set.
    ''' </summary>
    Public Property sDokumentidn() As SqlTypes.SqlString
      Get
        Return Me.m_sDokumentidn
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sDokumentidn = Value
      End Set
    End Property

    Public Property sDokumentname() As SqlTypes.SqlString
      Get
        Return Me.m_sDokumentname
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sDokumentname = Value
      End Set
    End Property

    ''' <summary>
    ''' Creator fields (iErsteller, iErstellerteam, daErstelltam) are plain slots; none of them is
    ''' filled from the other or from the clock.
    ''' </summary>
    Public Property iErsteller() As SqlTypes.SqlInt32
      Get
        Return Me.m_iErsteller
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iErsteller = Value
      End Set
    End Property

    Public Property iErstellerteam() As SqlTypes.SqlInt32
      Get
        Return Me.m_iErstellerteam
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iErstellerteam = Value
      End Set
    End Property

    ''' <summary>
    ''' Separate from daErstellungsdatum further down; the class does not keep the two in step.
    ''' </summary>
    Public Property daErstelltam() As SqlTypes.SqlDateTime
      Get
        Return Me.m_daErstelltam
      End Get
      Set(ByVal Value As SqlTypes.SqlDateTime)
        Me.m_daErstelltam = Value
      End Set
    End Property

    ''' <summary>
    ''' iMutierer, iMutierertieam and daMutiertam are not updated automatically when another
    ''' property changes; any change tracking must be done by the caller.
    ''' </summary>
    Public Property iMutierer() As SqlTypes.SqlInt32
      Get
        Return Me.m_iMutierer
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iMutierer = Value
      End Set
    End Property

    ''' <summary>
    ''' Backed by m_iMutierertieam, not by m_iMutiererteam, which has its own property
    ''' iMutiererteam.
    ''' </summary>
    Public Property iMutierertieam() As SqlTypes.SqlInt32
      Get
        Return Me.m_iMutierertieam
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iMutierertieam = Value
      End Set
    End Property

    Public Property daMutiertam() As SqlTypes.SqlDateTime
      Get
        Return Me.m_daMutiertam
      End Get
      Set(ByVal Value As SqlTypes.SqlDateTime)
        Me.m_daMutiertam = Value
      End Set
    End Property

    Public Property sSpeicherort() As SqlTypes.SqlString
      Get
        Return Me.m_sSpeicherort
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sSpeicherort = Value
      End Set
    End Property

    ''' <summary>
    ''' bGesperrt, iGesperrt_durch and daGesperrtam are three independent values. Setting bGesperrt
    ''' to True does not fill in who or when, and clearing it does not reset the other two, so a
    ''' caller changing one must set the others itself.
    ''' </summary>
    Public Property bGesperrt() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bGesperrt
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bGesperrt = Value
      End Set
    End Property

    Public Property iGesperrt_durch() As SqlTypes.SqlInt32
      Get
        Return Me.m_iGesperrt_durch
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iGesperrt_durch = Value
      End Set
    End Property

    Public Property daGesperrtam() As SqlTypes.SqlDateTime
      Get
        Return Me.m_daGesperrtam
      End Get
      Set(ByVal Value As SqlTypes.SqlDateTime)
        Me.m_daGesperrtam = Value
      End Set
    End Property

    Public Property sBezeichnung() As SqlTypes.SqlString
      Get
        Return Me.m_sBezeichnung
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sBezeichnung = Value
      End Set
    End Property

    Public Property sBemerkung() As SqlTypes.SqlString
      Get
        Return Me.m_sBemerkung
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sBemerkung = Value
      End Set
    End Property

    Public Property bAuserstuebernahme() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bAuserstuebernahme
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bAuserstuebernahme = Value
      End Set
    End Property

    ''' <summary>
    ''' Accepts any Int32 or Null; whether the number refers to an existing document type is not
    ''' checked here.
    ''' </summary>
    Public Property iDokumenttypnr() As SqlTypes.SqlInt32
      Get
        Return Me.m_iDokumenttypnr
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iDokumenttypnr = Value
      End Set
    End Property

    Public Property bUnvollstaendig() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bUnvollstaendig
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bUnvollstaendig = Value
      End Set
    End Property

    Public Property sBemerkunguvm() As SqlTypes.SqlString
      Get
        Return Me.m_sBemerkunguvm
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sBemerkunguvm = Value
      End Set
    End Property

    ''' <summary>
    ''' Like every SqlBoolean property here, assigning a plain Boolean works through the implicit
    ''' conversion, for example doc.bBereit_zur_archivierung = True, while assigning SqlBoolean.Null
    ''' resets the flag to unknown.
    ''' </summary>
    Public Property bBereit_zur_archivierung() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bBereit_zur_archivierung
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bBereit_zur_archivierung = Value
      End Set
    End Property

    ''' <summary>
    ''' The outgoing archive flag, its date and its staff number are stored separately, so a True
    ''' flag can sit beside a Null date unless the caller sets both.
    ''' </summary>
    Public Property bAusgangsarchiviert() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bAusgangsarchiviert
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bAusgangsarchiviert = Value
      End Set
    End Property

    Public Property daDatum_ausgangsarchivierung() As SqlTypes.SqlDateTime
      Get
        Return Me.m_daDatum_ausgangsarchivierung
      End Get
      Set(ByVal Value As SqlTypes.SqlDateTime)
        Me.m_daDatum_ausgangsarchivierung = Value
      End Set
    End Property

    Public Property iMa_ausgangsarchivierung() As SqlTypes.SqlInt32
      Get
        Return Me.m_iMa_ausgangsarchivierung
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iMa_ausgangsarchivierung = Value
      End Set
    End Property

    Public Property bZu_retournieren() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bZu_retournieren
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bZu_retournieren = Value
      End Set
    End Property

    ''' <summary>
    ''' Incoming archive values mirror the outgoing ones and are likewise not tied together.
    ''' </summary>
    Public Property bEingangsarchiviert() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bEingangsarchiviert
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bEingangsarchiviert = Value
      End Set
    End Property

    Public Property daDatum_eingangsarchivierung() As SqlTypes.SqlDateTime
      Get
        Return Me.m_daDatum_eingangsarchivierung
      End Get
      Set(ByVal Value As SqlTypes.SqlDateTime)
        Me.m_daDatum_eingangsarchivierung = Value
      End Set
    End Property

    Public Property iMa_eingangsarchivierung() As SqlTypes.SqlInt32
      Get
        Return Me.m_iMa_eingangsarchivierung
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iMa_eingangsarchivierung = Value
      End Set
    End Property

    ''' <summary>
    ''' The two batch status values are independent integers with no allowed set enforced here.
    ''' </summary>
    Public Property iStatus_edoka_batch_ausgang() As SqlTypes.SqlInt32
      Get
        Return Me.m_iStatus_edoka_batch_ausgang
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iStatus_edoka_batch_ausgang = Value
      End Set
    End Property

    Public Property iStatus_edoka_batch_eingang() As SqlTypes.SqlInt32
      Get
        Return Me.m_iStatus_edoka_batch_eingang
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iStatus_edoka_batch_eingang = Value
      End Set
    End Property

    Public Property sLoeschgrund() As SqlTypes.SqlString
      Get
        Return Me.m_sLoeschgrund
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sLoeschgrund = Value
      End Set
    End Property

    ''' <summary>
    ''' Any integer or Null is stored; no mapping between numbers and meanings exists in this class.
    ''' </summary>
    Public Property iColdstatus() As SqlTypes.SqlInt32
      Get
        Return Me.m_iColdstatus
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iColdstatus = Value
      End Set
    End Property

    Public Property sVersandadresse() As SqlTypes.SqlString
      Get
        Return Me.m_sVersandadresse
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sVersandadresse = Value
      End Set
    End Property

    ''' <summary>
    ''' Held as SqlInt32, so the value must fit in a signed 32-bit integer. Reading .Value on a Null
    ''' barcode throws SqlNullValueException; check IsNull first.
    ''' </summary>
    Public Property iBarcodenr() As SqlTypes.SqlInt32
      Get
        Return Me.m_iBarcodenr
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iBarcodenr = Value
      End Set
    End Property

    Public Property sColddokumentid() As SqlTypes.SqlString
      Get
        Return Me.m_sColddokumentid
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sColddokumentid = Value
      End Set
    End Property

    Public Property bAmsdokument() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bAmsdokument
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bAmsdokument = Value
      End Set
    End Property

    Public Property iVerantwortlich() As SqlTypes.SqlInt32
      Get
        Return Me.m_iVerantwortlich
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iVerantwortlich = Value
      End Set
    End Property

    Public Property iZustaendiger() As SqlTypes.SqlInt32
      Get
        Return Me.m_iZustaendiger
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iZustaendiger = Value
      End Set
    End Property

    Public Property iUnterschriftlinks() As SqlTypes.SqlInt32
      Get
        Return Me.m_iUnterschriftlinks
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iUnterschriftlinks = Value
      End Set
    End Property

    Public Property iUnterschriftrechts() As SqlTypes.SqlInt32
      Get
        Return Me.m_iUnterschriftrechts
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iUnterschriftrechts = Value
      End Set
    End Property

    Public Property iPostzustellung() As SqlTypes.SqlInt32
      Get
        Return Me.m_iPostzustellung
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iPostzustellung = Value
      End Set
    End Property

    Public Property bAktiv() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bAktiv
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bAktiv = Value
      End Set
    End Property

    ''' <summary>
    ''' No transition rule is applied: any status number can replace any other, in any order.
    ''' </summary>
    Public Property iStatusnr() As SqlTypes.SqlInt32
      Get
        Return Me.m_iStatusnr
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iStatusnr = Value
      End Set
    End Property

    Public Property bZustaendig_kube() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bZustaendig_kube
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bZustaendig_kube = Value
      End Set
    End Property

    Public Property sZustelladresse() As SqlTypes.SqlString
      Get
        Return Me.m_sZustelladresse
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sZustelladresse = Value
      End Set
    End Property

    Public Property bVertraulich() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bVertraulich
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bVertraulich = Value
      End Set
    End Property

    ''' <summary>
    ''' Separate from daErstelltam above; the two are not kept in step.
    ''' </summary>
    Public Property daErstellungsdatum() As SqlTypes.SqlDateTime
      Get
        Return Me.m_daErstellungsdatum
      End Get
      Set(ByVal Value As SqlTypes.SqlDateTime)
        Me.m_daErstellungsdatum = Value
      End Set
    End Property

    Public Property daArchivierungsdatum() As SqlTypes.SqlDateTime
      Get
        Return Me.m_daArchivierungsdatum
      End Get
      Set(ByVal Value As SqlTypes.SqlDateTime)
        Me.m_daArchivierungsdatum = Value
      End Set
    End Property

    ''' <summary>
    ''' A caller deriving a reminder date could compute daTermin + TimeSpan.FromDays(n), which
    ''' yields Null when daTermin is Null instead of throwing.
    ''' </summary>
    Public Property daTermin() As SqlTypes.SqlDateTime
      Get
        Return Me.m_daTermin
      End Get
      Set(ByVal Value As SqlTypes.SqlDateTime)
        Me.m_daTermin = Value
      End Set
    End Property

    ''' <summary>
    ''' Backed by m_iMutiererteam, distinct from the field behind iMutierertieam.
    ''' </summary>
    Public Property iMutiererteam() As SqlTypes.SqlInt32
      Get
        Return Me.m_iMutiererteam
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iMutiererteam = Value
      End Set
    End Property

    Public Property sAnredezustelladresse() As SqlTypes.SqlString
      Get
        Return Me.m_sAnredezustelladresse
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sAnredezustelladresse = Value
      End Set
    End Property

    Public Property iDokdurchkubeweitergegeben() As SqlTypes.SqlInt32
      Get
        Return Me.m_iDokdurchkubeweitergegeben
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iDokdurchkubeweitergegeben = Value
      End Set
    End Property

    Public Property iBck() As SqlTypes.SqlInt32
      Get
        Return Me.m_iBck
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iBck = Value
      End Set
    End Property

    ''' <summary>
    ''' Minutes are stored as given. Summing over documents with SqlInt32 addition turns the total
    ''' into Null as soon as one document is Null: 30 + Null gives Null, so totals should skip Null
    ''' entries.
    ''' </summary>
    Public Property iBearbeitungszeit_in_minuten() As SqlTypes.SqlInt32
      Get
        Return Me.m_iBearbeitungszeit_in_minuten
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iBearbeitungszeit_in_minuten = Value
      End Set
    End Property

    ''' <summary>
    ''' To turn this day count into a date, read .Value only after checking IsNull. For example, a
    ''' creation date plus 14 days is daErstelltam + TimeSpan.FromDays(14), and that result stays
    ''' Null if either side is Null.
    ''' </summary>
    Public Property iMonierung_in_tagen() As SqlTypes.SqlInt32
      Get
        Return Me.m_iMonierung_in_tagen
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iMonierung_in_tagen = Value
      End Set
    End Property

    ''' <summary>
    ''' The two retention counts, electronic and the one named iAufbewahrung_phaysisch, are
    ''' separate; neither limits the other.
    ''' </summary>
    Public Property iAufbewahrung_elektronisch() As SqlTypes.SqlInt32
      Get
        Return Me.m_iAufbewahrung_elektronisch
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iAufbewahrung_elektronisch = Value
      End Set
    End Property

    Public Property iAufbewahrung_phaysisch() As SqlTypes.SqlInt32
      Get
        Return Me.m_iAufbewahrung_phaysisch
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iAufbewahrung_phaysisch = Value
      End Set
    End Property

    Public Property iIn_edoka_datenbank() As SqlTypes.SqlInt32
      Get
        Return Me.m_iIn_edoka_datenbank
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iIn_edoka_datenbank = Value
      End Set
    End Property

    Public Property iBearbeitung_nach_abschluss() As SqlTypes.SqlInt32
      Get
        Return Me.m_iBearbeitung_nach_abschluss
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iBearbeitung_nach_abschluss = Value
      End Set
    End Property

    ''' <summary>
    ''' The two Cold string values are stored as given, with no path or schema validation.
    ''' </summary>
    Public Property sColdfolder() As SqlTypes.SqlString
      Get
        Return Me.m_sColdfolder
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sColdfolder = Value
      End Set
    End Property

    Public Property sColdschema() As SqlTypes.SqlString
      Get
        Return Me.m_sColdschema
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sColdschema = Value
      End Set
    End Property

    Public Property daErinnerungam() As SqlTypes.SqlDateTime
      Get
        Return Me.m_daErinnerungam
      End Get
      Set(ByVal Value As SqlTypes.SqlDateTime)
        Me.m_daErinnerungam = Value
      End Set
    End Property

    ''' <summary>
    ''' The three FA number properties are independent strings; casing also differs between
    ''' sFANummer1, sFANummer2 and sFanummer3.
    ''' </summary>
    Public Property sFANummer1() As SqlTypes.SqlString
      Get
        Return Me.m_sFANummer1
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sFANummer1 = Value
      End Set
    End Property

    Public Property sFANummer2() As SqlTypes.SqlString
      Get
        Return Me.m_sFANummer2
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sFANummer2 = Value
      End Set
    End Property

    ''' <summary>
    ''' The three FA change flags are separate SqlBoolean values; setting one does not affect the
    ''' others.
    ''' </summary>
    Public Property bFapartnerwechsel() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bFapartnerwechsel
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bFapartnerwechsel = Value
      End Set
    End Property

    Public Property bFAStatuswechsel() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bFAStatuswechsel
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bFAStatuswechsel = Value
      End Set
    End Property

    Public Property bFAVerantwortlicherwechsel() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bFAVerantwortlicherwechsel
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bFAVerantwortlicherwechsel = Value
      End Set
    End Property

    Public Property sBedRDokumentid() As SqlTypes.SqlString
      Get
        Return Me.m_sBedRDokumentid
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sBedRDokumentid = Value
      End Set
    End Property

    Public Property bBedRRetourniert() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bBedRRetourniert
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bBedRRetourniert = Value
      End Set
    End Property

    ''' <summary>
    ''' A plain day count with no range check, so zero or negative values are accepted as stored.
    ''' </summary>
    Public Property iBRVernichtungnachTagen() As SqlTypes.SqlInt32
      Get
        Return Me.m_iBRVernichtungnachTagen
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iBRVernichtungnachTagen = Value
      End Set
    End Property

    ''' <summary>
    ''' Only records the flag; setting it does not remove anything or clear sSpeicherort.
    ''' </summary>
    Public Property bOfficedokumentgeloescht() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bOfficedokumentgeloescht
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bOfficedokumentgeloescht = Value
      End Set
    End Property

    Public Property sFanummer3() As SqlTypes.SqlString
      Get
        Return Me.m_sFanummer3
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sFanummer3 = Value
      End Set
    End Property

    Public Property sVvnr() As SqlTypes.SqlString
      Get
        Return Me.m_sVvnr
      End Get
      Set(ByVal Value As SqlTypes.SqlString)
        Me.m_sVvnr = Value
      End Set
    End Property

    ''' <summary>
    ''' Any Int32 or Null is kept; no valid set of display states is checked.
    ''' </summary>
    Public Property iAnzeigeStatus() As SqlTypes.SqlInt32
      Get
        Return Me.m_iAnzeigeStatus
      End Get
      Set(ByVal Value As SqlTypes.SqlInt32)
        Me.m_iAnzeigeStatus = Value
      End Set
    End Property

    Public Property bBl_scan() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bBl_scan
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bBl_scan = Value
      End Set
    End Property

    ''' <summary>
    ''' Like all other properties, a Null written here reads back as Null, and reading .Value then
    ''' throws SqlNullValueException.
    ''' </summary>
    Public Property bBldossier() As SqlTypes.SqlBoolean
      Get
        Return Me.m_bBldossier
      End Get
      Set(ByVal Value As SqlTypes.SqlBoolean)
        Me.m_bBldossier = Value
      End Set
    End Property

    #End Region


  End Class

  #End Region ' EDOKA_DOKUMENT

End Namespace
