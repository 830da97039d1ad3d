''' <summary>
''' One entry of the print spooler. Callers clear and reuse their document collection once
''' DruckAnfrage returns, so the entry keeps its own copy for "Auftrag erneut anfordern". Datum and
''' Nummer are taken as the callers pass them and not read again.
''' </summary>
Public Class clsSpooler_Data
    Private m_JobID As Integer
    Private m_AuftragNr As String
    Private m_Typ As String
    Private m_Status As String
    Private m_Anzahl As String
    Private m_Data As New Collection
    Private m_DateiName As String

    Public Sub New(ByVal JobID As Integer, ByVal AuftragNr As String, ByVal Typ As String, ByVal Status As String, ByVal Anzahl As String, ByVal Data As Collection, ByVal Datum As Date, ByVal Nummer As Integer, ByVal DateiName As String)
        m_JobID = JobID
        m_AuftragNr = AuftragNr
        m_Typ = Typ
        m_Status = Status
        m_Anzahl = Anzahl
        For Each Dokument As Object In Data
            m_Data.Add(Dokument)
        Next
        m_DateiName = DateiName
    End Sub

    Public ReadOnly Property JobID() As Integer
        Get
            Return m_JobID
        End Get
    End Property

    Public ReadOnly Property AuftragNr() As String
        Get
            Return m_AuftragNr
        End Get
    End Property

    Public ReadOnly Property Typ() As String
        Get
            Return m_Typ
        End Get
    End Property

    Public Property Status() As String
        Get
            Return m_Status
        End Get
        Set(ByVal Value As String)
            m_Status = Value
        End Set
    End Property

    Public Property Anzahl() As String
        Get
            Return m_Anzahl
        End Get
        Set(ByVal Value As String)
            m_Anzahl = Value
        End Set
    End Property

    Public ReadOnly Property Data() As Collection
        Get
            Return m_Data
        End Get
    End Property

    Public ReadOnly Property DateiName() As String
        Get
            Return m_DateiName
        End Get
    End Property
End Class
