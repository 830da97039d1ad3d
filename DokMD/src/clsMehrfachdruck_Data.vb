''' <summary>
''' One document of a print request to frmMehrfachdruck.DruckAnfrage.
''' </summary>
Public Class clsMehrfachdruck_Data
    ''' <summary>
    ''' StartColdDruckJob copies only the values 1 to 3 into its Typ column.
    ''' </summary>
    Public Enum Enum_Typ
        EDOKA = 1
        HOST = 2
    End Enum

    Private m_DokumentId As String
    Private m_PartnerNr As String
    Private m_Typ As Enum_Typ
    Private m_OfficeDokument As Boolean
    Private m_DokumentTyp As String
    Private m_Auftragnr As String
    Private m_PartnerName As String
    Private m_Erstellungsdatum As String

    Public Sub New(ByVal DokumentId As String, ByVal PartnerNr As String, ByVal Typ As Enum_Typ, ByVal OfficeDokument As Boolean, ByVal DokumentTyp As String, ByVal Auftragnr As String, ByVal PartnerName As String, ByVal Erstellungsdatum As String)
        m_DokumentId = DokumentId
        m_PartnerNr = PartnerNr
        m_Typ = Typ
        m_OfficeDokument = OfficeDokument
        m_DokumentTyp = DokumentTyp
        m_Auftragnr = Auftragnr
        m_PartnerName = PartnerName
        m_Erstellungsdatum = Erstellungsdatum
    End Sub

    Public ReadOnly Property DokumentId() As String
        Get
            Return m_DokumentId
        End Get
    End Property

    Public ReadOnly Property PartnerNr() As String
        Get
            Return m_PartnerNr
        End Get
    End Property

    Public ReadOnly Property Typ() As Enum_Typ
        Get
            Return m_Typ
        End Get
    End Property

    Public ReadOnly Property OfficeDokument() As Boolean
        Get
            Return m_OfficeDokument
        End Get
    End Property

    Public ReadOnly Property DokumentTyp() As String
        Get
            Return m_DokumentTyp
        End Get
    End Property

    Public ReadOnly Property Auftragnr() As String
        Get
            Return m_Auftragnr
        End Get
    End Property

    Public ReadOnly Property PartnerName() As String
        Get
            Return m_PartnerName
        End Get
    End Property

    Public ReadOnly Property Erstellungsdatum() As String
        Get
            Return m_Erstellungsdatum
        End Get
    End Property
End Class
