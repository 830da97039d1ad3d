' Stand-in for the commercial grid C1.Win.C1TrueDBGrid, which is not served: a DataGridView with
' only the members that the project's designers and code use. Designer settings that have no
' DataGridView counterpart are only kept.
Public Class C1TrueDBGrid
    Inherits DataGridView

    Private ReadOnly m_SelectedRows As SelectedRowCollection

    Public Sub New()
        SelectionMode = DataGridViewSelectionMode.FullRowSelect
        AllowUserToAddRows = False
        AllowUserToDeleteRows = False
        m_SelectedRows = New SelectedRowCollection(Me)
    End Sub

    Public Property AllowAddNew() As Boolean
        Get
            Return AllowUserToAddRows
        End Get
        Set(ByVal Value As Boolean)
            AllowUserToAddRows = Value
        End Set
    End Property

    Public Property AllowDelete() As Boolean
        Get
            Return AllowUserToDeleteRows
        End Get
        Set(ByVal Value As Boolean)
            AllowUserToDeleteRows = Value
        End Set
    End Property

    Public Property AllowSort As Boolean
    Public Property AlternatingRows As Boolean
    Public Property FetchRowStyles As Boolean
    Public Property FilterBar As Boolean
    Public Property ScrollTips As Boolean
    Public Property GroupByCaption As String
    Public Property PropBag As String
    Public ReadOnly Property Images As New List(Of Image)
    Public ReadOnly Property PreviewInfo As New PrintSettings
    Public ReadOnly Property PrintInfo As New PrintSettings

    ''' <summary>
    ''' A DataTable is bound directly, so the table name that callers set here is only kept.
    ''' </summary>
    Public Shadows Property DataMember As String

    Public Shadows ReadOnly Property SelectedRows() As SelectedRowCollection
        Get
            Return m_SelectedRows
        End Get
    End Property

    ''' <summary>
    ''' One split; its Rows are the data rows, without the row for new entries.
    ''' </summary>
    Public ReadOnly Property Splits() As Split()
        Get
            Return New Split() {New Split(Me)}
        End Get
    End Property

    Public Shadows ReadOnly Property Columns() As ColumnCollection
        Get
            Return New ColumnCollection(Me)
        End Get
    End Property

    Friend Function DataRows() As List(Of DataGridViewRow)
        Return MyBase.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).ToList()
    End Function
End Class

Public Class PrintSettings
    Public Property Location As Point
    Public Property Size As Size
    Public Property ZoomFactor As Double
    Public Property PageSettings As Printing.PageSettings
End Class

''' <summary>
''' Row indexes of the grid's selection in ascending order; Add selects one more row.
''' </summary>
Public Class SelectedRowCollection
    Private ReadOnly m_Grid As C1TrueDBGrid

    Friend Sub New(ByVal grid As C1TrueDBGrid)
        m_Grid = grid
    End Sub

    Private Function Indexes() As List(Of Integer)
        Return m_Grid.DataRows().Where(Function(r) r.Selected).Select(Function(r) r.Index).OrderBy(Function(i) i).ToList()
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            Return Indexes().Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As Integer
        Get
            Return Indexes()(index)
        End Get
    End Property

    Public Sub Add(ByVal row As Integer)
        m_Grid.DataRows()(row).Selected = True
    End Sub
End Class

Public Class Split
    Private ReadOnly m_Grid As C1TrueDBGrid

    Friend Sub New(ByVal grid As C1TrueDBGrid)
        m_Grid = grid
    End Sub

    Public ReadOnly Property Rows() As List(Of DataGridViewRow)
        Get
            Return m_Grid.DataRows()
        End Get
    End Property
End Class

Public Class ColumnCollection
    Private ReadOnly m_Grid As C1TrueDBGrid

    Friend Sub New(ByVal grid As C1TrueDBGrid)
        m_Grid = grid
    End Sub

    Default Public ReadOnly Property Item(ByVal name As String) As Column
        Get
            Return New Column(m_Grid, name)
        End Get
    End Property
End Class

''' <summary>
''' A column by name; CellValue reads the named field of the data item bound to a row.
''' </summary>
Public Class Column
    Private ReadOnly m_Grid As C1TrueDBGrid
    Private ReadOnly m_Name As String

    Friend Sub New(ByVal grid As C1TrueDBGrid, ByVal name As String)
        m_Grid = grid
        m_Name = name
    End Sub

    Public Function CellValue(ByVal row As Integer) As Object
        Return CType(m_Grid.DataRows()(row).DataBoundItem, DataRowView)(m_Name)
    End Function
End Class
