' STAND-IN: a small working replacement for the commercial C1FlexGrid grid control, which no
' package registry here serves. It is built on Windows Forms' own DataGridView and holds only the
' members the address book calls. Grid row 0 is the fixed header row and grid column 0 the fixed
' column (never shown); when bound to a DataView, grid row r is view row r - 1 and grid column c is
' table column c - 1.
Imports System.ComponentModel

Public Enum AllowSortingEnum
    None
    SingleColumn
    [Default]
    ExtendedSelection
    Custom
End Enum

Public Enum AutoSearchEnum
    None
    FromCursor
End Enum

Public Enum FocusRectEnum
    None
End Enum

Public Enum SelectionModeEnum
    Row
    ListBox
End Enum

Public Enum SortFlags
    None
    Ascending
    Descending
End Enum

Public Class RangeEventArgs
    Inherits EventArgs
End Class

Public Class SortColEventArgs
    Inherits EventArgs

    Public Sub New(ByVal col As Integer, ByVal order As SortFlags)
        Me.Col = col
        Me.Order = order
    End Sub

    Public ReadOnly Property Col As Integer
    Public ReadOnly Property Order As SortFlags
End Class

Public Class C1FlexGrid
    Inherits Control
    Implements ISupportInitialize

    Friend ReadOnly grid As New DataGridView
    Private view As DataView
    Friend ReadOnly shownRows As New List(Of DataRow)
    Private columnCount As Integer = 1
    Private sortCol As Integer = 0
    Private sortAsc As Boolean = False
    Private rebuilding As Boolean = False

    Public Event AfterSelChange(ByVal sender As Object, ByVal e As RangeEventArgs)
    Public Event AfterSort(ByVal sender As Object, ByVal e As SortColEventArgs)

    Public Sub New()
        grid.Dock = DockStyle.Fill
        ' In this stub every cell stays read-only, whatever AllowEditing or a column's
        ' AllowEditing says. In C1FlexGrid, setting AllowEditing to True lets the user edit cells
        ' in place.
        grid.ReadOnly = True
        grid.AllowUserToAddRows = False
        grid.AllowUserToDeleteRows = False
        grid.AllowUserToResizeRows = False
        grid.RowHeadersVisible = False
        grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Controls.Add(grid)
        Rows = New RowCollection(Me)
        Cols = New ColumnCollection(Me)
        AddHandler grid.SelectionChanged, Sub() If Not rebuilding Then RaiseEvent AfterSelChange(Me, New RangeEventArgs)
        AddHandler grid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then OnDoubleClick(EventArgs.Empty)
        AddHandler grid.ColumnHeaderMouseClick, Sub(s, e) SortBy(e.ColumnIndex + 1)
    End Sub

    Public ReadOnly Property Rows As RowCollection
    Public ReadOnly Property Cols As ColumnCollection
    Public Property AllowSorting As AllowSortingEnum = AllowSortingEnum.SingleColumn
    Public Property AllowEditing As Boolean = True
    ''' <summary>
    ''' This stub only stores AutoClipboard, AutoSearch, FocusRect and StyleInfo and never reads
    ''' them. In C1FlexGrid these properties turn on clipboard keys, type-to-search, the focus
    ''' rectangle and cell styles.
    ''' </summary>
    Public Property AutoClipboard As Boolean
    Public Property AutoSearch As AutoSearchEnum
    Public Property FocusRect As FocusRectEnum
    Public Property StyleInfo As String = ""

    Public Property SelectionMode As SelectionModeEnum
        Get
            Return If(grid.MultiSelect, SelectionModeEnum.ListBox, SelectionModeEnum.Row)
        End Get
        Set(ByVal value As SelectionModeEnum)
            grid.MultiSelect = (value = SelectionModeEnum.ListBox)
        End Set
    End Property

    ''' <summary>"10,1,..." gives 10 columns, 1 of them fixed; the unbound grid has that many.</summary>
    Public Property ColumnInfo As String
        Get
            Return columnCount & ",1"
        End Get
        Set(ByVal value As String)
            columnCount = CInt(value.Split(","c)(0))
            If view Is Nothing Then Rebuild()
        End Set
    End Property

    Public Property DataSource As Object
        Get
            Return view
        End Get
        Set(ByVal value As Object)
            If view IsNot Nothing Then RemoveHandler view.ListChanged, AddressOf ViewChanged
            view = CType(value, DataView)
            shownRows.Clear()
            sortCol = 0
            If view IsNot Nothing Then AddHandler view.ListChanged, AddressOf ViewChanged
            Rebuild()
        End Set
    End Property

    ''' <summary>Row 0 holds the captions; a data row reads and writes the bound view.</summary>
    Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
        Get
            If row = 0 Then Return If(col = 0, "", grid.Columns(col - 1).HeaderText)
            Return view(row - 1)(col - 1)
        End Get
        Set(ByVal value As Object)
            If row = 0 Then
                If col > 0 Then grid.Columns(col - 1).HeaderText = CStr(value)
            Else
                view(row - 1)(col - 1) = value
            End If
        End Set
    End Property

    Default Public Property Item(ByVal row As Integer, ByVal colName As String) As Object
        Get
            Return Item(row, ColumnIndex(colName))
        End Get
        Set(ByVal value As Object)
            Item(row, ColumnIndex(colName)) = value
        End Set
    End Property

    ''' <summary>The current row, -1 when there is none.</summary>
    Public Property Row As Integer
        Get
            Return If(grid.CurrentCell Is Nothing, -1, grid.CurrentCell.RowIndex + 1)
        End Get
        Set(ByVal value As Integer)
            Dim cell = FirstVisibleCell(value - 1)
            If cell IsNot Nothing Then grid.CurrentCell = cell
        End Set
    End Property

    ''' <summary>The row at the end of the selection, which is where the cursor stands.</summary>
    Public ReadOnly Property RowSel As Integer
        Get
            ' In this stub RowSel always equals Row. In C1FlexGrid, RowSel is the end of the
            ' selection opposite Row, and it differs from Row once the user extends a range.
            Return Row
        End Get
    End Property

    Public Property TopRow As Integer
        Get
            Return If(grid.Rows.Count = 0, -1, grid.FirstDisplayedScrollingRowIndex + 1)
        End Get
        Set(ByVal value As Integer)
            If grid.Rows.Count > 0 AndAlso value > 0 Then
                Try
                    grid.FirstDisplayedScrollingRowIndex = Math.Min(value, grid.Rows.Count) - 1
                Catch ex As InvalidOperationException
                    ' Not scrollable yet (no handle or no visible column): nothing to scroll.
                End Try
            End If
        End Set
    End Property

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Protected Overrides Sub OnContextMenuStripChanged(ByVal e As EventArgs)
        grid.ContextMenuStrip = ContextMenuStrip
        MyBase.OnContextMenuStripChanged(e)
    End Sub

    Private Function ColumnIndex(ByVal colName As String) As Integer
        Return view.Table.Columns(colName).Ordinal + 1
    End Function

    Private Function FirstVisibleCell(ByVal dataRow As Integer) As DataGridViewCell
        If dataRow < 0 OrElse dataRow >= grid.Rows.Count Then Return Nothing
        For Each c As DataGridViewColumn In grid.Columns
            If c.Visible Then Return grid.Rows(dataRow).Cells(c.Index)
        Next
        Return Nothing
    End Function

    Private Sub SortBy(ByVal col As Integer)
        If AllowSorting = AllowSortingEnum.None OrElse view Is Nothing Then Exit Sub
        sortAsc = Not (col = sortCol AndAlso sortAsc)
        sortCol = col
        view.Sort = Cols(col).Name & If(sortAsc, " ASC", " DESC")
        RaiseEvent AfterSort(Me, New SortColEventArgs(col, If(sortAsc, SortFlags.Ascending, SortFlags.Descending)))
    End Sub

    Private Sub ViewChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
        If e.ListChangedType = ListChangedType.ItemChanged AndAlso e.NewIndex < grid.Rows.Count Then
            grid.Rows(e.NewIndex).SetValues(view(e.NewIndex).Row.ItemArray)
        Else
            Rebuild()
        End If
    End Sub

    ''' <summary>
    ''' Lays the grid out again from the view, or from ColumnInfo when unbound. Captions, widths and
    ''' hidden columns stay while the columns are the same; selected rows stay selected.
    ''' </summary>
    Private Sub Rebuild()
        rebuilding = True
        Dim selected As New HashSet(Of DataRow)
        For Each r As DataGridViewRow In grid.SelectedRows
            If r.Index < shownRows.Count Then selected.Add(shownRows(r.Index))
        Next
        grid.Rows.Clear()
        Dim names As New List(Of String)
        If view IsNot Nothing Then
            For Each dc As DataColumn In view.Table.Columns
                names.Add(dc.ColumnName)
            Next
        Else
            For i As Integer = 1 To columnCount - 1
                names.Add("Column" & i)
            Next
        End If
        Dim same As Boolean = (names.Count = grid.Columns.Count)
        For i As Integer = 0 To names.Count - 1
            If same Then same = (grid.Columns(i).Name = names(i))
        Next
        If Not same Then
            grid.Columns.Clear()
            For Each n As String In names
                grid.Columns(grid.Columns.Add(n, If(view Is Nothing, "", n))).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End If
        shownRows.Clear()
        If view IsNot Nothing AndAlso grid.Columns.Count > 0 Then
            For Each drv As DataRowView In view
                shownRows.Add(drv.Row)
                grid.Rows.Add(drv.Row.ItemArray)
            Next
        End If
        grid.ClearSelection()
        For i As Integer = 0 To shownRows.Count - 1
            If selected.Contains(shownRows(i)) Then grid.Rows(i).Selected = True
        Next
        rebuilding = False
    End Sub

    Public Class RowCollection
        Private ReadOnly owner As C1FlexGrid

        Friend Sub New(ByVal owner As C1FlexGrid)
            Me.owner = owner
        End Sub

        ''' <summary>The header row plus one row per row shown.</summary>
        Public Property Count As Integer
            Get
                Return owner.grid.Rows.Count + 1
            End Get
            Set(ByVal value As Integer)
                Do While owner.grid.Rows.Count > Math.Max(value - 1, 0)
                    owner.grid.Rows.RemoveAt(owner.grid.Rows.Count - 1)
                    owner.shownRows.RemoveAt(owner.shownRows.Count - 1)
                Loop
            End Set
        End Property

        Public Property DefaultSize As Integer
            Get
                Return owner.grid.RowTemplate.Height
            End Get
            Set(ByVal value As Integer)
                ' Never lower than the font needs: Mono leaves the text out of a row too low for it.
                owner.grid.RowTemplate.Height = Math.Max(value, owner.grid.Font.Height + 6)
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return New Row(owner, index)
            End Get
        End Property

        Public ReadOnly Property Selected As List(Of Row)
            Get
                Dim list As New List(Of Row)
                For Each r As DataGridViewRow In owner.grid.Rows
                    If r.Selected Then list.Add(New Row(owner, r.Index + 1))
                Next
                Return list
            End Get
        End Property

        ''' <summary>Deletes the data row behind grid row index from the bound view.</summary>
        Public Sub Remove(ByVal index As Integer)
            owner.view(index - 1).Delete()
        End Sub
    End Class

    Public Class ColumnCollection
        Private ReadOnly owner As C1FlexGrid

        Friend Sub New(ByVal owner As C1FlexGrid)
            Me.owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return New Column(If(index = 0, Nothing, owner.grid.Columns(index - 1)))
            End Get
        End Property
    End Class

    ''' <summary>A grid column; the fixed column 0 has no column behind it and is never shown.</summary>
    Public Class Column
        Private ReadOnly col As DataGridViewColumn

        Friend Sub New(ByVal col As DataGridViewColumn)
            Me.col = col
        End Sub

        ''' <summary>
        ''' Cols(i) builds a new Column on every access, so a value set here is lost at once and
        ''' never reaches the grid. In C1FlexGrid, a column's AllowEditing controls whether that
        ''' column can be edited.
        ''' </summary>
        Public Property AllowEditing As Boolean

        Public ReadOnly Property Name As String
            Get
                Return If(col Is Nothing, "", col.Name)
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return col IsNot Nothing AndAlso col.Visible
            End Get
            Set(ByVal value As Boolean)
                If col IsNot Nothing Then col.Visible = value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return If(col Is Nothing, 0, col.Width)
            End Get
            Set(ByVal value As Integer)
                If col IsNot Nothing Then col.Width = value
            End Set
        End Property
    End Class
End Class

''' <summary>
''' A grid row. A data row keeps the DataRow it showed when it was taken, so a list of selected
''' rows still reaches the same contacts after an edit moves them in the view.
''' </summary>
Public Class Row
    Private ReadOnly owner As C1FlexGrid
    Private ReadOnly data As DataRow

    Friend Sub New(ByVal owner As C1FlexGrid, ByVal index As Integer)
        Me.owner = owner
        Me.Index = index
        If index > 0 AndAlso index <= owner.shownRows.Count Then data = owner.shownRows(index - 1)
    End Sub

    Public ReadOnly Property Index As Integer

    Public Property Selected As Boolean
        Get
            Return Index > 0 AndAlso owner.grid.Rows(Index - 1).Selected
        End Get
        Set(ByVal value As Boolean)
            If Index > 0 Then owner.grid.Rows(Index - 1).Selected = value
        End Set
    End Property

    Default Public Property Item(ByVal col As Integer) As Object
        Get
            Return If(data Is Nothing, owner(Index, col), data(col - 1))
        End Get
        Set(ByVal value As Object)
            If data Is Nothing Then owner(Index, col) = value Else data(col - 1) = value
        End Set
    End Property

    Default Public Property Item(ByVal colName As String) As Object
        Get
            Return If(data Is Nothing, owner(Index, colName), data(colName))
        End Get
        Set(ByVal value As Object)
            If data Is Nothing Then owner(Index, colName) = value Else data(colName) = value
        End Set
    End Property
End Class
