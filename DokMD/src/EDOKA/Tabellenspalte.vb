' Resolves display settings for one grid column, identified by a table name and a field name, from
' a shared column-definition table. Tabellenspalte holds the settings, and its getspalte asks
' MySpaltenTitel for each one in turn. Every MySpaltenTitel lookup first fills Globals.Spalten
' through load_data when that table has no rows, then scans all rows for the table/field pair.
' Globals.Spalten and Globals.conn are the shared state, so Globals.conn must be set before the
' first lookup.
Option Explicit On
Imports System.Windows.Forms

Namespace EDOKA
Public Class Tabellenspalte
    Private m_table As String
    Private m_field As String
    Private m_spaltenname As String
    Private m_locked As Boolean
    Private m_Width As Integer
    Private m_Order As Integer
    Private m_alsHacken As Boolean
    Private m_tiptext As String

    ''' <summary>
    ''' Filled by getspalte from column index 6 of the matching row.
    ''' </summary>
    Public Property ColWith() As Integer
        Get
            Return m_Width
        End Get
        Set(ByVal Value As Integer)
            m_Width = Value
        End Set
    End Property

    Public Property Order() As Integer
        Get
            Return m_Order
        End Get
        Set(ByVal Value As Integer)
            m_Order = Value
        End Set
    End Property

    Public Property Tabelle() As String
        Get
            Return m_table
        End Get
        Set(ByVal Value As String)
            m_table = Value
        End Set
    End Property

    Public Property Feld() As String
        Get
            Return m_field
        End Get
        Set(ByVal Value As String)
            m_field = Value
        End Set
    End Property

    Public Property spaltenname() As String
        Get
            Return m_spaltenname
        End Get
        Set(ByVal Value As String)
            m_spaltenname = Value
        End Set
    End Property

    Public Property locked() As Boolean
        Get
            Return m_locked
        End Get
        Set(ByVal Value As Boolean)
            m_locked = Value
        End Set
    End Property

    Public Property AlsHacken() As Boolean
        Get
            Return m_alsHacken
        End Get
        Set(ByVal Value As Boolean)
            m_alsHacken = Value
        End Set
    End Property

    Public Property TipText() As String
        Get
            Return m_tiptext
        End Get
        Set(ByVal Value As String)
            m_tiptext = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills the properties from the matching row in a fixed order, so Tabelle and Feld must be set
    ''' first. If a lookup throws, the exception is swallowed, and that property and all later ones
    ''' keep their previous values. When no row matches, each lookup returns its type's default:
    ''' Nothing, False or 0.
    ''' </summary>
    Public Function getspalte()
        Try
            Dim i As New MySpaltenTitel
            Me.spaltenname = i.getspalte(Me.Tabelle, Me.Feld)
            Me.locked = i.getlock(Me.Tabelle, Me.Feld)
            Me.ColWith = i.getColWidth(Me.Tabelle, Me.Feld)
            Me.Order = i.getOrder(Me.Tabelle, Me.Feld)
            ' gethacken returns an Integer, and any nonzero value becomes True here.
            Me.AlsHacken = i.gethacken(Me.Tabelle, Me.Feld)
            Me.TipText = i.gettiptext(Me.Tabelle, Me.Feld)
        Catch ex As Exception
        End Try
    End Function

End Class

''' <summary>
''' Lookup helper over Globals.Spalten. Column 1 holds the table name and column 2 the field.
''' Columns 3 to 8 hold the title, lock flag, hacken value, width, order and tip text.
''' </summary>
Public Class MySpaltenTitel
    Public Sub New()

    End Sub

    Public Function getspalte(ByVal tabelle As String, ByVal feld As String) As String
        Dim i As Integer
        ' An empty table triggers a reload on every call, so if the database returns no rows, each
        ' lookup queries it again.
        If Globals.Spalten.Rows.Count = 0 Then
            Call load_data()
        End If
        ' The loop does not stop at a match, so the last matching row wins: if rows 2 and 5 both
        ' match, row 5's title is returned.
        For i = 0 To Globals.Spalten.Rows.Count - 1
            If Globals.Spalten.Rows(i).Item(1) = tabelle And Globals.Spalten.Rows(i).Item(2) = feld Then
                getspalte = Globals.Spalten.Rows(i).Item(3)
            End If
        Next
    End Function

    Public Function getlock(ByVal tabelle As String, ByVal feld As String) As Boolean
        Dim i As Integer
        If Globals.Spalten.Rows.Count = 0 Then
            Call load_data()
        End If
        For i = 0 To Globals.Spalten.Rows.Count - 1
            If Globals.Spalten.Rows(i).Item(1) = tabelle And Globals.Spalten.Rows(i).Item(2) = feld Then
                getlock = Globals.Spalten.Rows(i).Item(4)
            End If
        Next
    End Function

    Public Function getColWidth(ByVal tabelle As String, ByVal feld As String) As Integer
        Dim i As Integer
        If Globals.Spalten.Rows.Count = 0 Then
            Call load_data()
        End If
        For i = 0 To Globals.Spalten.Rows.Count - 1
            If Globals.Spalten.Rows(i).Item(1) = tabelle And Globals.Spalten.Rows(i).Item(2) = feld Then
                getColWidth = Globals.Spalten.Rows(i).Item(6)
            End If
        Next
    End Function

    Public Function getOrder(ByVal tabelle As String, ByVal feld As String) As Integer
        Dim i As Integer
        If Globals.Spalten.Rows.Count = 0 Then
            Call load_data()
        End If
        For i = 0 To Globals.Spalten.Rows.Count - 1
            If Globals.Spalten.Rows(i).Item(1) = tabelle And Globals.Spalten.Rows(i).Item(2) = feld Then
                getOrder = Globals.Spalten.Rows(i).Item(7)
            End If
        Next
    End Function

    Public Function gethacken(ByVal tabelle As String, ByVal feld As String) As Integer
        Dim i As Integer
        If Globals.Spalten.Rows.Count = 0 Then
            Call load_data()
        End If
        For i = 0 To Globals.Spalten.Rows.Count - 1
            If Globals.Spalten.Rows(i).Item(1) = tabelle And Globals.Spalten.Rows(i).Item(2) = feld Then
                gethacken = Globals.Spalten.Rows(i).Item(5)
            End If
        Next
    End Function

    Public Function gettiptext(ByVal tabelle As String, ByVal feld As String) As String
        Dim i As Integer
        If Globals.Spalten.Rows.Count = 0 Then
            Call load_data()
        End If
        For i = 0 To Globals.Spalten.Rows.Count - 1
            If Globals.Spalten.Rows(i).Item(1) = tabelle And Globals.Spalten.Rows(i).Item(2) = feld Then
                gettiptext = Globals.Spalten.Rows(i).Item(8)
            End If
        Next
    End Function

    ''' <summary>
    ''' Replaces the cached table with a fresh SelectAll result read over the shared connection.
    ''' </summary>
    Public Sub load_data()
        Dim m_adapter As New DokMD.edokadb.clsSpalten

        ' Any other reference still holding the old table object sees it emptied, while
        ' Globals.Spalten is then pointed at the new table.
        Globals.Spalten.Rows.Clear()
        ' The connection provider has to be assigned before SelectAll runs.
        m_adapter.cpMainConnectionProvider = Globals.conn
        Globals.Spalten = m_adapter.SelectAll()
        Return
    End Sub


End Class
End Namespace
