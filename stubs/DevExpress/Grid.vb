' Stand-in for the DevExpress WinForms controls: the data grid (DevExpress.XtraGrid, DevExpress.Data), a
' GridControl hosting a DataGridView in virtual mode. Only the members the project uses, written from its callers.
Imports System.Collections
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.Data
Public Enum ColumnSortOrder
    None
    Ascending
    Descending
End Enum

Public Enum UnboundColumnType
    Bound
    [String]
    [Object]
End Enum
End Namespace

Namespace DevExpress.XtraGrid
''' <summary>Shows the rows of its MainView in a DataGridView that fills it.</summary>
Public Class GridControl
    Inherits Control
    Implements ISupportInitialize

    ''' <summary>The row handle that stands for "no row".</summary>
    Public Const InvalidRowHandle As Integer = Integer.MinValue

    Friend ReadOnly Grid As New DataGridView()
    Private _MainView As BaseView
    Private _DataSource As Object

    Public Sub New()
        With Me.Grid
            .Dock = DockStyle.Fill
            .VirtualMode = True
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .BackgroundColor = SystemColors.Window
        End With
        Me.Controls.Add(Me.Grid)
        ' A double click reaches the grid inside; the control passes it on as its own.
        AddHandler Me.Grid.DoubleClick, Sub(s, e) Me.OnDoubleClick(e)
    End Sub

    Public ReadOnly Property ViewCollection As New List(Of BaseView)()

    Protected Overrides Sub OnContextMenuStripChanged(ByVal e As EventArgs)
        MyBase.OnContextMenuStripChanged(e)
        Me.Grid.ContextMenuStrip = Me.ContextMenuStrip
    End Sub

    Public Property MainView As BaseView
        Get
            Return _MainView
        End Get
        Set(ByVal value As BaseView)
            _MainView = value
            If value IsNot Nothing Then value.GridControl = Me
        End Set
    End Property

    ''' <summary>An IList, IListSource or BindingSource whose items are the rows.</summary>
    Public Property DataSource As Object
        Get
            Return _DataSource
        End Get
        Set(ByVal value As Object)
            _DataSource = value
            If _MainView IsNot Nothing Then _MainView.Bind(True)
        End Set
    End Property

    ''' <summary>Reads the rows again from the data source.</summary>
    Public Sub RefreshDataSource()
        If _MainView IsNot Nothing Then _MainView.RefreshData()
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
Public MustInherit Class BaseView
    Inherits Component
    Implements ISupportInitialize

    Public Property Name As String
    Public MustOverride Property GridControl As GridControl
    Friend MustOverride Sub Bind(ByVal populate As Boolean)
    Public MustOverride Sub RefreshData()

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class

Public Enum ShowFilterPanelMode
    [Default]
    Never
End Enum

Public Class FocusedRowChangedEventArgs
    Inherits EventArgs

    Public Sub New(ByVal focusedRowHandle As Integer)
        Me.FocusedRowHandle = focusedRowHandle
    End Sub

    Public ReadOnly Property FocusedRowHandle As Integer
End Class

''' <summary>Asks for the value of an unbound column in the bound list's row ListSourceRowIndex.</summary>
Public Class CustomColumnDataEventArgs
    Inherits EventArgs

    Public Sub New(ByVal column As GridColumn, ByVal listSourceRowIndex As Integer)
        Me.Column = column
        Me.ListSourceRowIndex = listSourceRowIndex
    End Sub

    Public ReadOnly Property Column As GridColumn
    Public ReadOnly Property ListSourceRowIndex As Integer
    Public ReadOnly Property IsGetData As Boolean = True
    Public Property Value As Object
End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
''' <summary>A grid column: a field of the row objects, or an unbound column the view asks values for.</summary>
Public Class GridColumn
    Inherits Component

    Friend View As GridView
    ' -1 when hidden; a new column is shown after the others.
    Friend _VisibleIndex As Integer = Integer.MaxValue
    Friend _Width As Integer
    Private _Caption As String
    Private _SortOrder As ColumnSortOrder
    Private _FieldName As String = String.Empty

    Public Property FieldName As String
        Get
            Return _FieldName
        End Get
        Set(ByVal value As String)
            _FieldName = value
            If Me.View IsNot Nothing Then Me.View.ColumnsChanged(Nothing)
        End Set
    End Property

    Public Property UnboundType As UnboundColumnType

    Public Property Caption As String
        Get
            Return _Caption
        End Get
        Set(ByVal value As String)
            _Caption = value
            If Me.View IsNot Nothing Then Me.View.ColumnsChanged(Nothing)
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return _VisibleIndex >= 0
        End Get
        Set(ByVal value As Boolean)
            If value = Me.Visible Then Return
            _VisibleIndex = If(value, Integer.MaxValue, -1)
            If Me.View IsNot Nothing Then Me.View.ColumnsChanged(Nothing)
        End Set
    End Property

    ''' <summary>Position among the shown columns; the others move aside. -1 hides the column.</summary>
    Public Property VisibleIndex As Integer
        Get
            Return _VisibleIndex
        End Get
        Set(ByVal value As Integer)
            _VisibleIndex = Math.Max(value, -1)
            If Me.View IsNot Nothing Then Me.View.ColumnsChanged(Me)
        End Set
    End Property

    Public Property SortOrder As ColumnSortOrder
        Get
            Return _SortOrder
        End Get
        Set(ByVal value As ColumnSortOrder)
            _SortOrder = value
            If Me.View IsNot Nothing Then Me.View.RefreshData()
        End Set
    End Property

    ''' <summary>Widens or narrows the column to its content.</summary>
    Public Sub BestFit()
        If Me.View IsNot Nothing Then Me.View.BestFit(Me)
    End Sub
End Class

''' <summary>The view's columns, also found by field name.</summary>
Public Class GridColumnCollection
    Inherits Collection(Of GridColumn)

    Private ReadOnly View As GridView

    Friend Sub New(ByVal view As GridView)
        Me.View = view
    End Sub

    ''' <summary>The column bound to fieldName, or Nothing.</summary>
    Default Public Overloads ReadOnly Property Item(ByVal fieldName As String) As GridColumn
        Get
            For Each column As GridColumn In Me
                If String.Equals(column.FieldName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return column
            Next
            Return Nothing
        End Get
    End Property

    Public Sub AddRange(ByVal columns As GridColumn())
        For Each column As GridColumn In columns
            Me.Add(column)
        Next
    End Sub

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As GridColumn)
        MyBase.InsertItem(index, item)
        item.View = Me.View
        Me.View.ColumnsChanged(Nothing)
    End Sub

    Protected Overrides Sub ClearItems()
        For Each column As GridColumn In Me
            column.View = Nothing
        Next
        MyBase.ClearItems()
        Me.View.ColumnsChanged(Nothing)
    End Sub
End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
Public Enum DrawFocusRectStyle
    None
    CellFocus
    RowFocus
End Enum

Public Class GridHitInfo
    Public Sub New(ByVal inRow As Boolean)
        Me.InRow = inRow
    End Sub

    ''' <summary>True when the point is over a data row.</summary>
    Public ReadOnly Property InRow As Boolean
End Class

Public Class GridOptionsBehavior
    Public Property Editable As Boolean = True
    Public Property [ReadOnly] As Boolean
End Class

Public Class GridOptionsCustomization
    Public Property AllowFilter As Boolean = True
End Class

Public Class GridOptionsSelection
    Friend View As GridView
    Private _MultiSelect As Boolean

    Public Property EnableAppearanceFocusedCell As Boolean = True

    Public Property MultiSelect As Boolean
        Get
            Return _MultiSelect
        End Get
        Set(ByVal value As Boolean)
            _MultiSelect = value
            Me.View.ApplyOptions()
        End Set
    End Property
End Class

Public Class GridOptionsView
    Friend View As GridView
    Private _ColumnAutoWidth As Boolean = True

    Public Property ShowGroupPanel As Boolean = True
    Public Property ShowFilterPanelMode As ShowFilterPanelMode

    ''' <summary>True stretches the columns over the grid's width.</summary>
    Public Property ColumnAutoWidth As Boolean
        Get
            Return _ColumnAutoWidth
        End Get
        Set(ByVal value As Boolean)
            _ColumnAutoWidth = value
            Me.View.ApplyOptions()
        End Set
    End Property
End Class

''' <summary>
''' The rows and columns of a GridControl. Row handles are 0-based positions in the rows shown, that
''' is the bound list's rows in list order after ActiveFilterString, the find filter and the columns'
''' SortOrder.
''' </summary>
Public Class GridView
    Inherits BaseView

    Public Event FocusedRowChanged As EventHandler(Of FocusedRowChangedEventArgs)
    Public Event CustomUnboundColumnData As EventHandler(Of CustomColumnDataEventArgs)

    Private _GridControl As GridControl
    Private Source As IList
    Private Bound As IBindingList
    Private Props As PropertyDescriptorCollection = PropertyDescriptorCollection.Empty
    ' The bound list's index of each row shown, by row handle.
    Private Rows As New List(Of Integer)()
    Private Shown As New List(Of GridColumn)()
    Private _FocusedRowHandle As Integer = XtraGrid.GridControl.InvalidRowHandle
    Private _ActiveFilterString As String = String.Empty
    Private FindFilterText As String = String.Empty
    Private Syncing As Boolean

    Public Sub New()
        Me.Columns = New GridColumnCollection(Me)
        Me.OptionsSelection.View = Me
        Me.OptionsView.View = Me
    End Sub

    Public ReadOnly Property Columns As GridColumnCollection
    Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior()
    Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization()
    Public ReadOnly Property OptionsSelection As New GridOptionsSelection()
    Public ReadOnly Property OptionsView As New GridOptionsView()
    Public Property FocusRectStyle As DrawFocusRectStyle = DrawFocusRectStyle.CellFocus
    Public Property BestFitMaxRowCount As Integer = -1

    Public Overrides Property GridControl As GridControl
        Get
            Return _GridControl
        End Get
        Set(ByVal value As GridControl)
            If value Is _GridControl Then Return
            _GridControl = value
            value.MainView = Me
            AddHandler Me.Dgv.CellValueNeeded, Sub(s, e) e.Value = Me.GetRowCellValue(e.RowIndex, Me.Shown(e.ColumnIndex))
            AddHandler Me.Dgv.CellPainting, AddressOf Me.OnCellPainting
            AddHandler Me.Dgv.CurrentCellChanged, AddressOf Me.OnCurrentCellChanged
            AddHandler Me.Dgv.SizeChanged, Sub(s, e) Me.Focus(_FocusedRowHandle, True)
            Me.ApplyOptions()
            Me.ColumnsChanged(Nothing)
            Me.Bind(False)
        End Set
    End Property

    Private ReadOnly Property Dgv As DataGridView
        Get
            Return _GridControl.Grid
        End Get
    End Property

    Public ReadOnly Property RowCount As Integer
        Get
            Return Me.Rows.Count
        End Get
    End Property

    ''' <summary>
    ''' A DevExpress criteria text such as "[Name] Like '%a%' And [Size] > 10"; it is evaluated as a
    ''' System.Data DataView RowFilter over the rows' field values. Empty shows all rows.
    ''' </summary>
    Public Property ActiveFilterString As String
        Get
            Return _ActiveFilterString
        End Get
        Set(ByVal value As String)
            _ActiveFilterString = If(value, String.Empty)
            Me.RefreshData()
        End Set
    End Property

    ''' <summary>
    ''' Keeps the rows where the text shown in one of the visible columns contains text, ignoring case,
    ''' together with ActiveFilterString. Empty shows all rows.
    ''' </summary>
    Public Sub ApplyFindFilter(ByVal text As String)
        Me.FindFilterText = If(text, String.Empty)
        Me.RefreshData()
    End Sub

    Public Property FocusedRowHandle As Integer
        Get
            Return _FocusedRowHandle
        End Get
        Set(ByVal value As Integer)
            If value >= 0 AndAlso value < Me.Rows.Count Then Me.Focus(value, True)
        End Set
    End Property

    ''' <summary>
    ''' Takes the GridControl's data source; a new data source (populate) also gives a view without
    ''' columns one column for each field.
    ''' </summary>
    Friend Overrides Sub Bind(ByVal populate As Boolean)
        If Me.Bound IsNot Nothing Then RemoveHandler Me.Bound.ListChanged, AddressOf Me.OnListChanged
        Dim data As Object = If(_GridControl Is Nothing, Nothing, _GridControl.DataSource)
        Me.Source = If(data Is Nothing, Nothing, TryCast(ListBindingHelper.GetList(data), IList))
        Me.Bound = TryCast(Me.Source, IBindingList)
        If Me.Bound IsNot Nothing Then AddHandler Me.Bound.ListChanged, AddressOf Me.OnListChanged
        Me.RefreshData()
        If populate AndAlso Me.Columns.Count = 0 Then Me.PopulateColumns()
    End Sub

    Private Sub OnListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
        Me.RefreshData()
    End Sub

    ''' <summary>Reads the bound list again, then filters and sorts its rows.</summary>
    Public Overrides Sub RefreshData()
        Me.Props = If(Me.Source Is Nothing, PropertyDescriptorCollection.Empty, ListBindingHelper.GetListItemProperties(Me.Source))
        Dim focusedRow As Integer = If(_FocusedRowHandle >= 0, Me.Rows(_FocusedRowHandle), -1)
        Dim rows As New List(Of Integer)()
        For i As Integer = 0 To If(Me.Source Is Nothing, 0, Me.Source.Count) - 1
            rows.Add(i)
        Next
        If _ActiveFilterString.Length > 0 Then rows = Me.Filter(rows)
        If Me.FindFilterText.Length > 0 Then rows = rows.FindAll(Function(row) Me.Shown.Exists(Function(column) Convert.ToString(Me.GetListSourceRowCellValue(row, column)).IndexOf(Me.FindFilterText, StringComparison.CurrentCultureIgnoreCase) >= 0))
        Dim sortColumns As New List(Of GridColumn)()
        For Each column As GridColumn In Me.Columns
            If column.SortOrder <> ColumnSortOrder.None Then sortColumns.Add(column)
        Next
        If sortColumns.Count > 0 Then rows.Sort(Function(a, b) Me.CompareRows(a, b, sortColumns))
        Me.Rows = rows
        Me.UpdateGrid(False)
        ' Focus stays on the same list row when it is still shown, else goes to the first row.
        Dim handle As Integer = rows.IndexOf(focusedRow)
        If handle < 0 Then handle = If(rows.Count > 0, 0, XtraGrid.GridControl.InvalidRowHandle)
        Me.Focus(handle, True)
    End Sub

    Private Function CompareRows(ByVal a As Integer, ByVal b As Integer, ByVal sortColumns As List(Of GridColumn)) As Integer
        For Each column As GridColumn In sortColumns
            Dim result As Integer = Comparer.Default.Compare(Me.GetListSourceRowCellValue(a, column), Me.GetListSourceRowCellValue(b, column))
            If column.SortOrder = ColumnSortOrder.Descending Then result = -result
            If result <> 0 Then Return result
        Next
        Return a.CompareTo(b)
    End Function

    ''' <summary>Keeps the rows that ActiveFilterString accepts, by way of a DataView's RowFilter.</summary>
    Private Function Filter(ByVal rows As List(Of Integer)) As List(Of Integer)
        Dim table As New DataTable()
        table.Columns.Add(ChrW(1), GetType(Integer))
        Dim fields As New List(Of String)()
        For Each prop As PropertyDescriptor In Me.Props
            fields.Add(prop.Name)
        Next
        For Each column As GridColumn In Me.Columns
            If column.FieldName.Length > 0 AndAlso Not fields.Contains(column.FieldName) Then fields.Add(column.FieldName)
        Next
        For Each field As String In fields
            Dim prop As PropertyDescriptor = Me.Props.Find(field, True)
            Dim dataType As Type = If(prop Is Nothing, GetType(String), If(Nullable.GetUnderlyingType(prop.PropertyType), prop.PropertyType))
            If dataType.IsEnum OrElse Type.GetTypeCode(dataType) = TypeCode.Object Then dataType = GetType(String)
            table.Columns.Add(field, dataType)
        Next
        For Each row As Integer In rows
            Dim values(fields.Count) As Object
            values(0) = row
            For i As Integer = 0 To fields.Count - 1
                Dim value As Object = Me.GetRowValue(row, fields(i))
                If value Is Nothing Then
                    values(i + 1) = DBNull.Value
                Else
                    values(i + 1) = If(table.Columns(i + 1).DataType Is GetType(String), value.ToString(), value)
                End If
            Next
            table.Rows.Add(values)
        Next
        Dim result As New List(Of Integer)()
        For Each row As DataRowView In New DataView(table, _ActiveFilterString, String.Empty, DataViewRowState.CurrentRows)
            result.Add(CInt(row(0)))
        Next
        Return result
    End Function

    ''' <summary>Moves the focus to a row handle (negative for none) and raises FocusedRowChanged.</summary>
    Private Sub Focus(ByVal handle As Integer, ByVal showInGrid As Boolean)
        Dim previous As Integer = _FocusedRowHandle
        _FocusedRowHandle = handle
        ' Mono's grid fails to scroll to a row while it shows none, so a grid not yet sized is
        ' left alone; its SizeChanged shows the focus later.
        If showInGrid AndAlso _GridControl IsNot Nothing AndAlso Me.Dgv.ColumnCount > 0 AndAlso Me.Dgv.DisplayedRowCount(False) > 0 Then
            Me.Syncing = True
            Me.Dgv.CurrentCell = If(handle >= 0, Me.Dgv(0, handle), Nothing)
            Me.Syncing = False
        End If
        If previous <> handle Then RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(handle))
    End Sub

    ''' <summary>
    ''' A row the user moves to becomes the focused row. The grid also moves its current cell by
    ''' itself (as when first shown); the focused row is then put back.
    ''' </summary>
    Private Sub OnCurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Me.Syncing OrElse Me.Dgv.CurrentCell Is Nothing Then Return
        If Me.Dgv.Focused Then
            Me.Focus(Me.Dgv.CurrentCell.RowIndex, False)
        ElseIf Me.Dgv.IsHandleCreated AndAlso Me.Dgv.CurrentCell.RowIndex <> _FocusedRowHandle Then
            Me.Dgv.BeginInvoke(New Action(Sub() Me.Focus(_FocusedRowHandle, True)))
        End If
    End Sub

    ''' <summary>Draws image values (an unbound icon column) as pictures.</summary>
    Private Sub OnCellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
        Dim image As Image = TryCast(e.Value, Image)
        If image Is Nothing OrElse e.RowIndex < 0 Then Return
        e.PaintBackground(e.CellBounds, True)
        e.Graphics.DrawImage(image, e.CellBounds.X + 2, e.CellBounds.Y + (e.CellBounds.Height - image.Height) \ 2, image.Width, image.Height)
        e.Handled = True
    End Sub

    ''' <summary>Puts the shown columns in VisibleIndex order; moved is placed before its equals.</summary>
    Friend Sub ColumnsChanged(ByVal moved As GridColumn)
        Dim shown As New List(Of GridColumn)()
        For Each column As GridColumn In Me.Columns
            If column.Visible AndAlso column IsNot moved Then shown.Add(column)
        Next
        shown.Sort(Function(a, b) If(a._VisibleIndex <> b._VisibleIndex, a._VisibleIndex.CompareTo(b._VisibleIndex), Me.Columns.IndexOf(a).CompareTo(Me.Columns.IndexOf(b))))
        If moved IsNot Nothing AndAlso moved.Visible AndAlso moved.View Is Me Then shown.Insert(Math.Min(moved._VisibleIndex, shown.Count), moved)
        For i As Integer = 0 To shown.Count - 1
            shown(i)._VisibleIndex = i
        Next
        Me.Shown = shown
        Me.UpdateGrid(True)
    End Sub

    Private Sub UpdateGrid(ByVal columnsChanged As Boolean)
        If _GridControl Is Nothing Then Return
        Me.Syncing = True
        Me.Dgv.CurrentCell = Nothing
        Me.Dgv.RowCount = 0
        If columnsChanged Then
            Me.Dgv.Columns.Clear()
            For Each column As GridColumn In Me.Shown
                Dim caption As String = If(String.IsNullOrEmpty(column.Caption), column.FieldName, column.Caption)
                Dim gridColumn As New DataGridViewTextBoxColumn() With {.HeaderText = caption, .SortMode = DataGridViewColumnSortMode.NotSortable}
                If column._Width > 0 Then gridColumn.Width = column._Width
                Me.Dgv.Columns.Add(gridColumn)
            Next
        End If
        If Me.Dgv.ColumnCount > 0 Then Me.Dgv.RowCount = Me.Rows.Count
        Me.Syncing = False
        If columnsChanged Then Me.Focus(_FocusedRowHandle, True)
    End Sub

    Friend Sub ApplyOptions()
        If _GridControl Is Nothing Then Return
        Me.Dgv.MultiSelect = Me.OptionsSelection.MultiSelect
        Me.Dgv.AutoSizeColumnsMode = If(Me.OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
    End Sub

    Friend Sub BestFit(ByVal column As GridColumn)
        Dim index As Integer = Me.Shown.IndexOf(column)
        If _GridControl Is Nothing OrElse index < 0 Then Return
        Me.Dgv.AutoResizeColumn(index, DataGridViewAutoSizeColumnMode.AllCells)
        column._Width = Me.Dgv.Columns(index).Width
    End Sub

    ''' <summary>Makes one column for each public property of the rows.</summary>
    Public Sub PopulateColumns()
        Me.Columns.Clear()
        For Each prop As PropertyDescriptor In Me.Props
            Me.Columns.Add(New GridColumn() With {.FieldName = prop.Name, .Caption = prop.DisplayName})
        Next
    End Sub

    Public Function GetRowCellValue(ByVal rowHandle As Integer, ByVal column As GridColumn) As Object
        If rowHandle < 0 OrElse rowHandle >= Me.Rows.Count Then Return Nothing
        Return Me.GetListSourceRowCellValue(Me.Rows(rowHandle), column)
    End Function

    Public Function GetRowCellValue(ByVal rowHandle As Integer, ByVal fieldName As String) As Object
        If rowHandle < 0 OrElse rowHandle >= Me.Rows.Count Then Return Nothing
        Return Me.GetRowValue(Me.Rows(rowHandle), fieldName)
    End Function

    ''' <summary>The value of a column in the bound list's row listSourceRowIndex.</summary>
    Public Function GetListSourceRowCellValue(ByVal listSourceRowIndex As Integer, ByVal column As GridColumn) As Object
        If column Is Nothing OrElse Me.Source Is Nothing OrElse listSourceRowIndex < 0 OrElse listSourceRowIndex >= Me.Source.Count Then Return Nothing
        If column.UnboundType <> UnboundColumnType.Bound Then
            Dim e As New CustomColumnDataEventArgs(column, listSourceRowIndex)
            RaiseEvent CustomUnboundColumnData(Me, e)
            Return e.Value
        End If
        Dim prop As PropertyDescriptor = Me.Props.Find(column.FieldName, True)
        Return If(prop Is Nothing, Nothing, prop.GetValue(Me.Source(listSourceRowIndex)))
    End Function

    Private Function GetRowValue(ByVal listSourceRowIndex As Integer, ByVal fieldName As String) As Object
        Dim column As GridColumn = Me.Columns(fieldName)
        If column IsNot Nothing Then Return Me.GetListSourceRowCellValue(listSourceRowIndex, column)
        Dim prop As PropertyDescriptor = Me.Props.Find(fieldName, True)
        Return If(prop Is Nothing, Nothing, prop.GetValue(Me.Source(listSourceRowIndex)))
    End Function

    ''' <summary>
    ''' The selected row handles in order; without MultiSelect, or before the grid shows its rows,
    ''' the focused row.
    ''' </summary>
    Public Function GetSelectedRows() As Integer()
        Dim result As New List(Of Integer)()
        If Me.OptionsSelection.MultiSelect AndAlso _GridControl IsNot Nothing AndAlso Me.Dgv.CurrentCell IsNot Nothing Then
            For Each row As DataGridViewRow In Me.Dgv.SelectedRows
                result.Add(row.Index)
            Next
            result.Sort()
        ElseIf _FocusedRowHandle >= 0 Then
            result.Add(_FocusedRowHandle)
        End If
        Return result.ToArray()
    End Function

    Public ReadOnly Property SelectedRowsCount As Integer
        Get
            Return Me.GetSelectedRows().Length
        End Get
    End Property

    Public Sub ClearSelection()
        If _GridControl IsNot Nothing Then Me.Dgv.ClearSelection()
    End Sub

    ''' <summary>What lies at a point given in the GridControl's client coordinates.</summary>
    Public Function CalcHitInfo(ByVal point As Point) As GridHitInfo
        If _GridControl Is Nothing Then Return New GridHitInfo(False)
        Dim hit As DataGridView.HitTestInfo = Me.Dgv.HitTest(point.X - Me.Dgv.Left, point.Y - Me.Dgv.Top)
        Return New GridHitInfo(hit.RowIndex >= 0 AndAlso (hit.Type = DataGridViewHitTestType.Cell OrElse hit.Type = DataGridViewHitTestType.RowHeader))
    End Function
End Class
End Namespace
