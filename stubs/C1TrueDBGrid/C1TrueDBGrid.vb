' Stand-in for the commercial grid C1.Win.C1TrueDBGrid, which is not served: a DataGridView with
' only the members that the project's designers and code use. Designer settings that have no
' DataGridView counterpart are only kept.
Public Class C1TrueDBGrid
    Inherits DataGridView

    Private ReadOnly m_SelectedRows As SelectedRowCollection
    Private m_DataSource As Object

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
    ''' A DataTable is shown row by row, each grid row holding its DataRow in Tag, and the user's
    ''' edits, new rows and deletions are written back to the table (Mono's DataGridView fails when
    ''' the user adds a row to a bound table). No row is selected until the user selects one.
    ''' </summary>
    Public Shadows Property DataSource() As Object
        Get
            Return m_DataSource
        End Get
        Set(ByVal Value As Object)
            m_DataSource = Value
            MyBase.Rows.Clear()
            MyBase.Columns.Clear()
            Dim table As DataTable = TryCast(Value, DataTable)
            If table Is Nothing Then Return
            For Each c As DataColumn In table.Columns
                MyBase.Columns.Add(c.ColumnName, c.ColumnName)
            Next
            For Each r As DataRow In table.Rows
                If r.RowState <> DataRowState.Deleted Then
                    MyBase.Rows(MyBase.Rows.Add(r.ItemArray)).Tag = r
                End If
            Next
            ClearSelection()
        End Set
    End Property

    ''' <summary>
    ''' The table's name, which callers set after DataSource, is only kept.
    ''' </summary>
    Public Shadows Property DataMember As String

    ''' <summary>
    ''' Mono commits a row that the user adds only after this event, so the rows are written back
    ''' once the event has passed.
    ''' </summary>
    Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnCellEndEdit(e)
        BeginInvoke(New MethodInvoker(AddressOf WriteBack))
    End Sub

    Private Sub WriteBack()
        Dim table As DataTable = TryCast(m_DataSource, DataTable)
        If table Is Nothing Then Return
        For Each row As DataGridViewRow In DataRows()
            If row.Tag Is Nothing Then
                row.Tag = table.Rows.Add()
            End If
            Dim dr As DataRow = CType(row.Tag, DataRow)
            For i As Integer = 0 To table.Columns.Count - 1
                Dim value As Object = If(row.Cells(i).Value, DBNull.Value)
                If Not value.Equals(dr(i)) Then
                    dr(i) = value
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Mono's DataGridView removes the selected rows on the Delete key without raising
    ''' UserDeletingRow, so their DataRows are deleted here first.
    ''' </summary>
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
        If e.KeyData = Keys.Delete AndAlso AllowUserToDeleteRows AndAlso Not IsCurrentCellInEditMode Then
            For Each row As DataGridViewRow In MyBase.SelectedRows
                If TypeOf row.Tag Is DataRow Then CType(row.Tag, DataRow).Delete()
            Next
        End If
        Return MyBase.ProcessDataGridViewKey(e)
    End Function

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
''' A column by name; CellValue reads the named field of the DataRow that a row shows.
''' </summary>
Public Class Column
    Private ReadOnly m_Grid As C1TrueDBGrid
    Private ReadOnly m_Name As String

    Friend Sub New(ByVal grid As C1TrueDBGrid, ByVal name As String)
        m_Grid = grid
        m_Name = name
    End Sub

    Public Function CellValue(ByVal row As Integer) As Object
        Return CType(m_Grid.DataRows()(row).Tag, DataRow)(m_Name)
    End Function
End Class
