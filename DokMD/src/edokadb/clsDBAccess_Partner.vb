Imports System.Data.SqlTypes
Namespace edokadb
''' <summary>
''' Holds one set of column values as SqlTypes, with one private field behind each public property,
''' and inherits from DokMD.edokadb.clsDBInteractionBase. The name prefixes follow the declared
''' types: s for SqlString, si for SqlInt16, i for SqlInt32, da for SqlDateTime and dc for
''' SqlDecimal. The class runs no queries and only stores values. iNRPAR00 is the one property whose
''' setter rejects Null; every other setter stores whatever it is given.
''' </summary>
Public Class clsPartner_Hauptadresse
    Inherits DokMD.edokadb.clsDBInteractionBase

#Region "Class Variables"


    ''' <summary>
    ''' Until assigned, each field holds its type's default, and every SqlTypes structure used here
    ''' reports IsNull for that default. A fresh instance therefore reads as all Null. This includes
    ''' m_iNRPAR00: its setter refuses Null, yet its starting value is Null.
    ''' </summary>
    Private m_daValidto As SqlDateTime

    ''' <summary>
    ''' The one SqlDecimal field; the setter does no rounding, so the value keeps the precision and
    ''' scale it was built with.
    ''' </summary>
    Private m_dcAZVRNHI As SqlDecimal
    ''' <summary>
    ''' m_iNRPAR00, m_iCDORTPT and m_iCDSTRPT are the SqlInt32 fields. Every other numeric field
    ''' except m_dcAZVRNHI is SqlInt16, which the type limits to -32768 through 32767.
    ''' </summary>
    Private m_iNRPAR00 As SqlInt32
    Private m_iCDORTPT As SqlInt32
    Private m_iCDSTRPT As SqlInt32
    ''' <summary>
    ''' SqlString fields keep the value exactly as assigned, with no trimming, length limit or case
    ''' change, so a caller that needs such a limit must apply it before setting.
    ''' </summary>
    Private m_sBEORTZS As SqlString
    Private m_sNRPARVO As SqlString
    Private m_sNRFCHPT As SqlString
    Private m_sBEWEI00 As SqlString
    Private m_sBENNMZ2 As SqlString
    Private m_sBEVNMZH As SqlString
    Private m_sSAREC00 As SqlString
    Private m_sBETRZZH As SqlString
    Private m_sBENNMZ1 As SqlString
    Private m_sBESTR00 As SqlString
    Private m_sSAVRS00 As SqlString
    Private m_sCDMUTER As SqlString
    Private m_sBEBAN01 As SqlString
    Private m_sBEBAN02 As SqlString
    Private m_sBEDIS00 As SqlString
    Private m_sNRSTC00 As SqlString
    Private m_sNRHAU00 As SqlString
    Private m_sBEORTPT As SqlString
    Private m_sCDPLZ00 As SqlString
    Private m_sBENNM01 As SqlString
    Private m_sCDPAW00 As SqlString
    Private m_sBENNM02 As SqlString
    Private m_sBEFCHPT As SqlString
    Private m_sBEVNM04 As SqlString
    Private m_sBEVNM01 As SqlString
    Private m_sSAREC01 As SqlString
    Private m_sBEVNM03 As SqlString
    Private m_sBEVNM02 As SqlString
    Private m_sSAKTRNA As SqlString
    Private m_sCDKTRNA As SqlString
    Private m_sBENAM03 As SqlString
    Private m_sBECOT02 As SqlString
    Private m_sBECOT01 As SqlString
    Private m_sBETTN00 As SqlString
    Private m_sBETRZNN As SqlString
    Private m_sBENAM02 As SqlString
    Private m_sBENAM01 As SqlString
    ''' <summary>
    ''' SqlDateTime covers a narrower range than DateTime. An out-of-range DateTime fails when it is
    ''' converted to SqlDateTime, before any setter here runs.
    ''' </summary>
    Private m_daDMERF00 As SqlDateTime
    Private m_daTSMUT00 As SqlDateTime
    Private m_daDMKTRNA As SqlDateTime
    ''' <summary>
    ''' Arithmetic on SqlInt16 values throws OverflowException outside the Int16 range rather than
    ''' wrapping, so adding 1 to 32767 raises an exception instead of giving -32768.
    ''' </summary>
    Private m_siNRFOG02 As SqlInt16
    Private m_siNRADR00 As SqlInt16
    Private m_siNRVRNRI As SqlInt16
    Private m_siNRNZUZH As SqlInt16
    Private m_siNRZHK00 As SqlInt16
    Private m_siNRARDZH As SqlInt16
    Private m_siNRTTVZH As SqlInt16
    Private m_siNRNZU00 As SqlInt16
    Private m_siNRARD00 As SqlInt16
    Private m_siNRTTV00 As SqlInt16
    Private m_siNRTTZ00 As SqlInt16
    Private m_siNRTTZZH As SqlInt16
    Private m_siNRUZG00 As SqlInt16
    Private m_siNRNGR00 As SqlInt16
    Private m_siNRFOG01 As SqlInt16
    Private m_siNRVRN00 As SqlInt16
    Private m_siNRVAZ00 As SqlInt16
    Private m_siNRLND00 As SqlInt16
    Private m_siNRAAT00 As SqlInt16
#End Region

    ''' <summary>
    ''' Must not be Null. A Null assignment throws ArgumentOutOfRangeException naming iNRPAR00 and
    ''' leaves the previous value in place. Any non-Null SqlInt32 is accepted, including zero and
    ''' negatives.
    ''' </summary>
    Public Property iNRPAR00() As SqlInt32
        Get
            Return Me.m_iNRPAR00
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("iNRPAR00", "iNRPAR00 can't be NULL")
            End If
            Me.m_iNRPAR00 = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain pass-through: unlike iNRPAR00, SqlInt16.Null is stored without complaint. Callers must
    ''' test IsNull before reading Value, which throws SqlNullValueException on Null.
    ''' </summary>
    Public Property siNRADR00() As SqlInt16
        Get
            Return Me.m_siNRADR00
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRADR00 = Value
        End Set
    End Property
    Public Property siNRVRN00() As SqlInt16
        Get
            Return Me.m_siNRVRN00
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRVRN00 = Value
        End Set
    End Property
    Public Property siNRAAT00() As SqlInt16
        Get
            Return Me.m_siNRAAT00
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRAAT00 = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given. SqlString.Null and an empty SqlString are different values, and the getter
    ''' returns whichever one was set.
    ''' </summary>
    Public Property sNRPARVO() As SqlString
        Get
            Return Me.m_sNRPARVO
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sNRPARVO = Value
        End Set
    End Property
    Public Property siNRVAZ00() As SqlInt16
        Get
            Return Me.m_siNRVAZ00
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRVAZ00 = Value
        End Set
    End Property
    Public Property siNRARD00() As SqlInt16
        Get
            Return Me.m_siNRARD00
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRARD00 = Value
        End Set
    End Property
    Public Property siNRTTV00() As SqlInt16
        Get
            Return Me.m_siNRTTV00
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRTTV00 = Value
        End Set
    End Property
    ''' <summary>
    ''' sBEVNM01 through sBEVNM04 are independent slots. Nothing keeps them filled in order, so 01
    ''' may be Null while 03 holds text.
    ''' </summary>
    Public Property sBEVNM01() As SqlString
        Get
            Return Me.m_sBEVNM01
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBEVNM01 = Value
        End Set
    End Property
    Public Property sBEVNM02() As SqlString
        Get
            Return Me.m_sBEVNM02
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBEVNM02 = Value
        End Set
    End Property
    Public Property sBEVNM03() As SqlString
        Get
            Return Me.m_sBEVNM03
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBEVNM03 = Value
        End Set
    End Property
    Public Property sBEVNM04() As SqlString
        Get
            Return Me.m_sBEVNM04
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBEVNM04 = Value
        End Set
    End Property
    Public Property siNRTTZ00() As SqlInt16
        Get
            Return Me.m_siNRTTZ00
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRTTZ00 = Value
        End Set
    End Property
    ''' <summary>
    ''' sBENNM01 and sBENNM02 are likewise set independently, and neither setter looks at the other.
    ''' </summary>
    Public Property sBENNM01() As SqlString
        Get
            Return Me.m_sBENNM01
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBENNM01 = Value
        End Set
    End Property
    Public Property sBETRZNN() As SqlString
        Get
            Return Me.m_sBETRZNN
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBETRZNN = Value
        End Set
    End Property
    Public Property sBENNM02() As SqlString
        Get
            Return Me.m_sBENNM02
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBENNM02 = Value
        End Set
    End Property
    Public Property siNRNZU00() As SqlInt16
        Get
            Return Me.m_siNRNZU00
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRNZU00 = Value
        End Set
    End Property
    Public Property sBETTN00() As SqlString
        Get
            Return Me.m_sBETTN00
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBETTN00 = Value
        End Set
    End Property
    ''' <summary>
    ''' sBENAM01 to sBENAM03 each accept Null or any text, and the class never combines them into
    ''' one value.
    ''' </summary>
    Public Property sBENAM01() As SqlString
        Get
            Return Me.m_sBENAM01
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBENAM01 = Value
        End Set
    End Property
    Public Property sBENAM02() As SqlString
        Get
            Return Me.m_sBENAM02
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBENAM02 = Value
        End Set
    End Property
    Public Property sBENAM03() As SqlString
        Get
            Return Me.m_sBENAM03
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBENAM03 = Value
        End Set
    End Property
    ''' <summary>
    ''' sBECOT01 and sBECOT02 are independent; setting one leaves the other unchanged.
    ''' </summary>
    Public Property sBECOT01() As SqlString
        Get
            Return Me.m_sBECOT01
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBECOT01 = Value
        End Set
    End Property
    Public Property sBECOT02() As SqlString
        Get
            Return Me.m_sBECOT02
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBECOT02 = Value
        End Set
    End Property
    Public Property siNRZHK00() As SqlInt16
        Get
            Return Me.m_siNRZHK00
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRZHK00 = Value
        End Set
    End Property
    ''' <summary>
    ''' siNRARDZH, siNRTTVZH, siNRTTZZH and siNRNZUZH have their own backing fields, separate from
    ''' siNRARD00, siNRTTV00, siNRTTZ00 and siNRNZU00, so assigning one never changes the other.
    ''' </summary>
    Public Property siNRARDZH() As SqlInt16
        Get
            Return Me.m_siNRARDZH
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRARDZH = Value
        End Set
    End Property
    Public Property siNRTTVZH() As SqlInt16
        Get
            Return Me.m_siNRTTVZH
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRTTVZH = Value
        End Set
    End Property
    Public Property sBEVNMZH() As SqlString
        Get
            Return Me.m_sBEVNMZH
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBEVNMZH = Value
        End Set
    End Property
    Public Property siNRTTZZH() As SqlInt16
        Get
            Return Me.m_siNRTTZZH
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRTTZZH = Value
        End Set
    End Property
    Public Property sBENNMZ1() As SqlString
        Get
            Return Me.m_sBENNMZ1
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBENNMZ1 = Value
        End Set
    End Property
    Public Property sBETRZZH() As SqlString
        Get
            Return Me.m_sBETRZZH
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBETRZZH = Value
        End Set
    End Property
    Public Property sBENNMZ2() As SqlString
        Get
            Return Me.m_sBENNMZ2
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBENNMZ2 = Value
        End Set
    End Property
    Public Property siNRNZUZH() As SqlInt16
        Get
            Return Me.m_siNRNZUZH
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRNZUZH = Value
        End Set
    End Property
    Public Property sBEORTZS() As SqlString
        Get
            Return Me.m_sBEORTZS
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBEORTZS = Value
        End Set
    End Property
    Public Property sBEWEI00() As SqlString
        Get
            Return Me.m_sBEWEI00
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBEWEI00 = Value
        End Set
    End Property
    Public Property sBEFCHPT() As SqlString
        Get
            Return Me.m_sBEFCHPT
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBEFCHPT = Value
        End Set
    End Property
    Public Property sNRFCHPT() As SqlString
        Get
            Return Me.m_sNRFCHPT
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sNRFCHPT = Value
        End Set
    End Property
    Public Property sBESTR00() As SqlString
        Get
            Return Me.m_sBESTR00
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBESTR00 = Value
        End Set
    End Property
    Public Property sNRHAU00() As SqlString
        Get
            Return Me.m_sNRHAU00
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sNRHAU00 = Value
        End Set
    End Property
    Public Property sNRSTC00() As SqlString
        Get
            Return Me.m_sNRSTC00
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sNRSTC00 = Value
        End Set
    End Property
    ''' <summary>
    ''' Accepts any Int16 value, including zero and negatives; no lookup or range check is made.
    ''' </summary>
    Public Property siNRLND00() As SqlInt16
        Get
            Return Me.m_siNRLND00
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRLND00 = Value
        End Set
    End Property
    ''' <summary>
    ''' sCDPLZ00 is a SqlString, not a number, so leading zeros in the assigned text are kept.
    ''' </summary>
    Public Property sCDPLZ00() As SqlString
        Get
            Return Me.m_sCDPLZ00
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sCDPLZ00 = Value
        End Set
    End Property
    Public Property sBEORTPT() As SqlString
        Get
            Return Me.m_sBEORTPT
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBEORTPT = Value
        End Set
    End Property
    Public Property sBEDIS00() As SqlString
        Get
            Return Me.m_sBEDIS00
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBEDIS00 = Value
        End Set
    End Property
    ''' <summary>
    ''' iCDORTPT and iCDSTRPT are SqlInt32, so they accept values such as 40000 that the si
    ''' properties cannot hold.
    ''' </summary>
    Public Property iCDORTPT() As SqlInt32
        Get
            Return Me.m_iCDORTPT
        End Get
        Set(ByVal Value As SqlInt32)
            Me.m_iCDORTPT = Value
        End Set
    End Property
    Public Property iCDSTRPT() As SqlInt32
        Get
            Return Me.m_iCDSTRPT
        End Get
        Set(ByVal Value As SqlInt32)
            Me.m_iCDSTRPT = Value
        End Set
    End Property
    Public Property sSAVRS00() As SqlString
        Get
            Return Me.m_sSAVRS00
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sSAVRS00 = Value
        End Set
    End Property
    Public Property siNRUZG00() As SqlInt16
        Get
            Return Me.m_siNRUZG00
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRUZG00 = Value
        End Set
    End Property
    Public Property siNRNGR00() As SqlInt16
        Get
            Return Me.m_siNRNGR00
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRNGR00 = Value
        End Set
    End Property
    ''' <summary>
    ''' siNRFOG01 with sBEBAN01, and siNRFOG02 with sBEBAN02, are all set independently; nothing
    ''' here ties the numeric values to the text values.
    ''' </summary>
    Public Property siNRFOG01() As SqlInt16
        Get
            Return Me.m_siNRFOG01
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRFOG01 = Value
        End Set
    End Property
    Public Property sBEBAN01() As SqlString
        Get
            Return Me.m_sBEBAN01
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBEBAN01 = Value
        End Set
    End Property
    Public Property siNRFOG02() As SqlInt16
        Get
            Return Me.m_siNRFOG02
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRFOG02 = Value
        End Set
    End Property
    Public Property sBEBAN02() As SqlString
        Get
            Return Me.m_sBEBAN02
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sBEBAN02 = Value
        End Set
    End Property
    Public Property siNRVRNRI() As SqlInt16
        Get
            Return Me.m_siNRVRNRI
        End Get
        Set(ByVal Value As SqlInt16)
            Me.m_siNRVRNRI = Value
        End Set
    End Property
    Public Property sCDMUTER() As SqlString
        Get
            Return Me.m_sCDMUTER
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sCDMUTER = Value
        End Set
    End Property
    ''' <summary>
    ''' daTSMUT00 is not stamped automatically on any change and holds only what a caller assigns.
    ''' </summary>
    Public Property daTSMUT00() As SqlDateTime
        Get
            Return Me.m_daTSMUT00
        End Get
        Set(ByVal Value As SqlDateTime)
            Me.m_daTSMUT00 = Value
        End Set
    End Property
    ''' <summary>
    ''' Keeps the precision and scale of the assigned SqlDecimal; for example, 12.50 is stored with
    ''' scale 2 and is not reduced to 12.5.
    ''' </summary>
    Public Property dcAZVRNHI() As SqlDecimal
        Get
            Return Me.m_dcAZVRNHI
        End Get
        Set(ByVal Value As SqlDecimal)
            Me.m_dcAZVRNHI = Value
        End Set
    End Property
    ''' <summary>
    ''' Like daTSMUT00, daDMERF00 is never set by this class itself.
    ''' </summary>
    Public Property daDMERF00() As SqlDateTime
        Get
            Return Me.m_daDMERF00
        End Get
        Set(ByVal Value As SqlDateTime)
            Me.m_daDMERF00 = Value
        End Set
    End Property
    Public Property sSAREC00() As SqlString
        Get
            Return Me.m_sSAREC00
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sSAREC00 = Value
        End Set
    End Property
    Public Property daDMKTRNA() As SqlDateTime
        Get
            Return Me.m_daDMKTRNA
        End Get
        Set(ByVal Value As SqlDateTime)
            Me.m_daDMKTRNA = Value
        End Set
    End Property
    Public Property sCDKTRNA() As SqlString
        Get
            Return Me.m_sCDKTRNA
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sCDKTRNA = Value
        End Set
    End Property
    Public Property sSAKTRNA() As SqlString
        Get
            Return Me.m_sSAKTRNA
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sSAKTRNA = Value
        End Set
    End Property
    Public Property sCDPAW00() As SqlString
        Get
            Return Me.m_sCDPAW00
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sCDPAW00 = Value
        End Set
    End Property
    Public Property sSAREC01() As SqlString
        Get
            Return Me.m_sSAREC01
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sSAREC01 = Value
        End Set
    End Property
    ''' <summary>
    ''' Accepts any SqlDateTime, Null included; no check orders it against daDMERF00 or the other
    ''' dates.
    ''' </summary>
    Public Property daValidto() As SqlDateTime
        Get
            Return Me.m_daValidto
        End Get
        Set(ByVal Value As SqlDateTime)
            Me.m_daValidto = Value
        End Set
    End Property

End Class
''' <summary>
''' Holds one set of values as SqlTypes, one field per property, and adds SelectAll, which reads
''' rows through the connection provider inherited from DokMD.edokadb.clsDBInteractionBase.
''' SelectAll ignores every property value: it neither filters by them nor fills them, so the
''' properties and the returned table are unconnected. iEintragnr and bAktiv are the properties
''' whose setters reject Null.
''' </summary>
Public Class clsSpalten
    Inherits DokMD.edokadb.clsDBInteractionBase

#Region "Class Variables"
    ''' <summary>
    ''' Until assigned, each field holds its type's default, which reports IsNull. This includes
    ''' m_iEintragnr and m_bAktiv, so their non-Null rule holds only after a setter has run.
    ''' </summary>
    Private m_bReadonly As SqlBoolean
    Private m_bAlsHacken As SqlBoolean
    Private m_bAktiv As SqlBoolean
    Private m_daErstellt_am As SqlDateTime
    Private m_daMutiert_am As SqlDateTime
    Private m_iMandantnr As SqlInt32
    Private m_iMutierer As SqlInt32
    Private m_iReihenfolge As SqlInt32
    Private m_iBreite As SqlInt32
    Private m_iEintragnr As SqlInt32
    Private m_sTabelle As SqlString
    Private m_sTabellenspalte As SqlString
    Private m_sTiptext As SqlString
    Private m_sSpalte As SqlString
#End Region

    ''' <summary>
    ''' A Null assignment throws ArgumentOutOfRangeException naming iEintragnr and keeps the earlier
    ''' value; any non-Null SqlInt32 passes.
    ''' </summary>
    Public Property iEintragnr() As SqlInt32
        Get
            Return Me.m_iEintragnr
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("iEintragnr", "iEintragnr can't be NULL")
            End If
            Me.m_iEintragnr = Value
        End Set
    End Property

    ''' <summary>
    ''' sTabelle and sTabellenspalte are stored as given and are not checked against the database.
    ''' SelectAll always reads its fixed table, whatever they hold.
    ''' </summary>
    Public Property sTabelle() As SqlString
        Get
            Return Me.m_sTabelle
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sTabelle = Value
        End Set
    End Property

    Public Property sTabellenspalte() As SqlString
        Get
            Return Me.m_sTabellenspalte
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sTabellenspalte = Value
        End Set
    End Property

    Public Property sSpalte() As SqlString
        Get
            Return Me.m_sSpalte
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sSpalte = Value
        End Set
    End Property

    ''' <summary>
    ''' SqlBoolean has three values: True, False or Null, and all are stored. Callers must handle
    ''' Null, for which IsTrue and IsFalse both return False.
    ''' </summary>
    Public Property bReadonly() As SqlBoolean
        Get
            Return Me.m_bReadonly
        End Get
        Set(ByVal Value As SqlBoolean)
            Me.m_bReadonly = Value
        End Set
    End Property

    Public Property bAlsHacken() As SqlBoolean
        Get
            Return Me.m_bAlsHacken
        End Get
        Set(ByVal Value As SqlBoolean)
            Me.m_bAlsHacken = Value
        End Set
    End Property

    ''' <summary>
    ''' No range check is made, so zero or negative widths are stored as given.
    ''' </summary>
    Public Property iBreite() As SqlInt32
        Get
            Return Me.m_iBreite
        End Get
        Set(ByVal Value As SqlInt32)
            Me.m_iBreite = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; nothing compares it with other instances, so duplicate ordering values go
    ''' undetected.
    ''' </summary>
    Public Property iReihenfolge() As SqlInt32
        Get
            Return Me.m_iReihenfolge
        End Get
        Set(ByVal Value As SqlInt32)
            Me.m_iReihenfolge = Value
        End Set
    End Property

    Public Property sTiptext() As SqlString
        Get
            Return Me.m_sTiptext
        End Get
        Set(ByVal Value As SqlString)
            Me.m_sTiptext = Value
        End Set
    End Property

    ''' <summary>
    ''' Must not be Null. A Null assignment throws ArgumentOutOfRangeException naming bAktiv and
    ''' keeps the earlier value; both True and False are accepted.
    ''' </summary>
    Public Property bAktiv() As SqlBoolean
        Get
            Return Me.m_bAktiv
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("bAktiv", "bAktiv can't be NULL")
            End If
            Me.m_bAktiv = Value
        End Set
    End Property

    ''' <summary>
    ''' daErstellt_am and daMutiert_am hold only what a caller assigns. No setter stamps the current
    ''' time or keeps the two in order.
    ''' </summary>
    Public Property daErstellt_am() As SqlDateTime
        Get
            Return Me.m_daErstellt_am
        End Get
        Set(ByVal Value As SqlDateTime)
            Me.m_daErstellt_am = Value
        End Set
    End Property

    Public Property daMutiert_am() As SqlDateTime
        Get
            Return Me.m_daMutiert_am
        End Get
        Set(ByVal Value As SqlDateTime)
            Me.m_daMutiert_am = Value
        End Set
    End Property

    ''' <summary>
    ''' iMutierer and iMandantnr accept Null and any SqlInt32 without a check.
    ''' </summary>
    Public Property iMutierer() As SqlInt32
        Get
            Return Me.m_iMutierer
        End Get
        Set(ByVal Value As SqlInt32)
            Me.m_iMutierer = Value
        End Set
    End Property

    Public Property iMandantnr() As SqlInt32
        Get
            Return Me.m_iMandantnr
        End Get
        Set(ByVal Value As SqlInt32)
            Me.m_iMandantnr = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads all column settings over the provider's connection, the columns in the order of the
    ''' fields above.
    ''' </summary>
    Public Function SelectAll() As DataTable
        ' The command, table and adapter are built outside the Try, so an exception raised while
        ' creating them reaches the caller without the wrapping below. The query has no WHERE
        ' clause, so every row of spalten is returned.
        Dim scmCmdToExecute As New SqlClient.SqlCommand("select * from spalten", cpMainConnectionProvider.scoDBConnection)
        Dim dtToReturn As New DataTable("spalten")
        Dim sdaAdapter As New SqlClient.SqlDataAdapter(scmCmdToExecute)
        Try
            ' Fill opens the connection itself if it is closed and closes it again afterwards; if
            ' the connection was already open, it is left open. An empty result returns the table
            ' with zero rows rather than Nothing.
            sdaAdapter.Fill(dtToReturn)
            ' The return value is fixed here, and then the Finally block disposes the command and
            ' adapter before the caller receives it. The DataTable itself is not disposed and
            ' stays usable.
            Return dtToReturn
        Catch ex As Exception
            ' Wraps any failure and keeps the original as InnerException. The text is joined to
            ' ex.Message without a space, so an inner message X reads as "...Error occured.X".
            Throw New Exception("clsSpalten::SelectAll::Error occured." & ex.Message, ex)
        Finally
            ' Disposal runs on both success and failure. The connection is not disposed here and
            ' stays with the provider.
            scmCmdToExecute.Dispose()
            sdaAdapter.Dispose()
        End Try
    End Function

End Class
End Namespace
