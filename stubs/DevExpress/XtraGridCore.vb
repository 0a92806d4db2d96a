' Stand-in of the commercial UI library (DevExpress.XtraGrid): the grid's data model (rows of the DataSource, row handles, selection, focus, editing).
' Row handles index the rows the view shows (the DataSource's rows that pass ActiveFilterString, in SortInfo order).
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace Global.DevExpress.XtraGrid
  Partial Public Class GridControl
    Private _source As Object, _view As GridView
    Public Property DataSource As Object
      Get
        Return _source
      End Get
      Set(v As Object)
        _source = v : _view?.OnDataSourceChanged()
      End Set
    End Property
    Public Property MainView As GridView
      Get
        Return _view
      End Get
      Set(v As GridView)
        _view = v
        If v IsNot Nothing Then v.GridControl = Me
      End Set
    End Property
    Private updating As Integer
    Public Sub BeginUpdate()
      updating += 1
    End Sub
    Public Sub EndUpdate()
      updating = Math.Max(0, updating - 1)
      If updating = 0 Then Sync()
    End Sub
    Public Sub ForceInitialize()
      _view?.OnDataSourceChanged()
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Columns
  Partial Public Class GridColumnCollection
    Friend Owner As GridView
    Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
      Get
        Return ColumnByFieldName(fieldName)
      End Get
    End Property
    Public Function ColumnByFieldName(fieldName As String) As GridColumn
      Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
    End Function
    Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
      item.View = Owner : MyBase.InsertItem(index, item) : Owner?.GridControl?.Sync()
    End Sub
  End Class

  ''' <summary>A column is shown when Visible; VisibleIndex orders the shown columns (-1 hides, as in the library).</summary>
  Partial Public Class GridColumn
    Friend View As GridView
    Private _visible As Boolean, _index As Integer = -1
    Public Property Visible As Boolean
      Get
        Return _visible
      End Get
      Set(v As Boolean)
        If v = _visible Then Return
        _visible = v : _index = If(v, If(View Is Nothing, 0, View.Columns.Where(Function(c) c._visible).Select(Function(c) c._index).DefaultIfEmpty(-1).Max() + 1), -1)
        View?.GridControl?.Sync()
      End Set
    End Property
    Public Property VisibleIndex As Integer
      Get
        Return _index
      End Get
      Set(v As Integer)
        _index = v : _visible = v >= 0 : View?.GridControl?.Sync()
      End Set
    End Property
  End Class

  Partial Public Class GridColumnSortInfo
    Public ReadOnly Property Column As GridColumn
    Public ReadOnly Property SortOrder As DevExpress.Data.ColumnSortOrder
    Public Sub New(column As GridColumn, sortOrder As DevExpress.Data.ColumnSortOrder)
      Me.Column = column : Me.SortOrder = sortOrder
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Base
  Partial Public Class ColumnView
    Public Const InvalidRowHandle As Integer = Integer.MinValue
    Private _focused As Integer = InvalidRowHandle
    Public Property FocusedRowHandle As Integer
      Get
        Return _focused
      End Get
      Set(v As Integer)
        If v = _focused Then Return
        _focused = v : OnFocusedRowChanged()
      End Set
    End Property
    Protected Overridable Sub OnFocusedRowChanged()
    End Sub
    Public Property FocusedColumn As GridColumn
    Public Overridable Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
      ' This base class gives Nothing for every row handle, unlike the library's ColumnView, which
      ' reads the bound data; only the GridView override here returns cell values.
      Return Nothing
    End Function
    Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
      Return GetRowCellValue(rowHandle, column?.FieldName)
    End Function
    Public Overridable Sub PostEditor()
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Grid
  Partial Public Class GridView
    Private ReadOnly selected As New SortedSet(Of Integer)
    Private _columns As GridColumnCollection
    Public ReadOnly Property Columns As GridColumnCollection
      Get
        If _columns Is Nothing Then _columns = New GridColumnCollection With {.Owner = Me}
        Return _columns
      End Get
    End Property
    Public Property GridControl As GridControl
    ''' <summary>The bound rows: a DataView over a bound DataTable, or the bound list itself.</summary>
    Public ReadOnly Property DataSource As Object
      Get
        Dim s = GridControl?.DataSource
        If TypeOf s Is DataTable Then Return DirectCast(s, DataTable).DefaultView
        If TypeOf s Is DataSet Then Return DirectCast(s, DataSet).Tables(0).DefaultView
        Return s
      End Get
    End Property
    Protected ReadOnly Property Rows As IList
      Get
        Dim s = DataSource
        If TypeOf s Is IListSource Then Return DirectCast(s, IListSource).GetList()
        Return If(TryCast(s, IList), New ArrayList())
      End Get
    End Property

    ' Data-source indexes of the shown rows; rebuilt after the source, its rows, the filter or the sort change.
    Private shown As List(Of Integer), watched As IBindingList
    Private ReadOnly Property Map As List(Of Integer)
      Get
        If shown Is Nothing Then shown = BuildMap()
        Return shown
      End Get
    End Property
    Private Function BuildMap() As List(Of Integer)
      Dim rows = Me.Rows, conds = FilterConditions()
      Dim m = Enumerable.Range(0, rows.Count).Where(Function(i) conds.All(Function(c) String.Equals(CellText(rows(i), c.Key), c.Value, StringComparison.OrdinalIgnoreCase))).ToList()
      For Each s In SortInfo.Reverse().Where(Function(x) x.SortOrder <> DevExpress.Data.ColumnSortOrder.None)
        Dim sign = If(s.SortOrder = DevExpress.Data.ColumnSortOrder.Descending, -1, 1), f = s.Column.FieldName
        m = m.OrderBy(Function(i) Plain(Field(rows(i), f)), Comparer(Of Object).Create(Function(a, b) sign * Comparer.Default.Compare(a, b))).ToList()
      Next
      Return m
    End Function
    Private Shared Function Plain(v As Object) As Object
      Return If(TypeOf v Is DBNull, Nothing, v)
    End Function
    Private Shared Function Field(row As Object, fieldName As String) As Object
      Return If(row Is Nothing OrElse fieldName Is Nothing, Nothing, TypeDescriptor.GetProperties(row).Find(fieldName, True)?.GetValue(row))
    End Function
    Private Shared Function CellText(row As Object, fieldName As String) As String
      Return If(Plain(Field(row, fieldName))?.ToString(), "")
    End Function
    Private _filter As Object
    ''' <summary>Filter criteria "[Field] = value" joined by AND; a row shows when every named field has that value.</summary>
    Public Property ActiveFilterString As Object
      Get
        Return _filter
      End Get
      Set(v As Object)
        _filter = v : RefreshData()
      End Set
    End Property
    Private Function FilterConditions() As List(Of KeyValuePair(Of String, String))
      ' Only "[Field] = value" pairs are read, and all of them are joined as AND; other operators,
      ' Or, Not and functions are skipped, whereas DevExpress parses the whole criteria language.
      ' For example, "[Status] = 'Open' Or [Qty] > 5" filters on Status alone, comparing its text
      ' case-insensitively with Open.
      Return Text.RegularExpressions.Regex.Matches(If(_filter?.ToString(), ""), "\[([^\]]+)\]\s*=\s*('([^']*)'|[^\s)]*)").Cast(Of Text.RegularExpressions.Match)().
        Select(Function(m) New KeyValuePair(Of String, String)(m.Groups(1).Value, If(m.Groups(3).Success, m.Groups(3).Value, m.Groups(2).Value))).ToList()
    End Function

    Public Sub OnDataSourceChanged()
      If watched IsNot Nothing Then RemoveHandler watched.ListChanged, AddressOf SourceListChanged
      watched = TryCast(Rows, IBindingList)
      If watched IsNot Nothing Then AddHandler watched.ListChanged, AddressOf SourceListChanged
      shown = Nothing : selected.Clear() : pending = Nothing
      FocusedRowHandle = If(RowCount > 0, 0, InvalidRowHandle)
      GridControl?.Sync()
      RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
    End Sub
    Private Sub SourceListChanged(sender As Object, e As ListChangedEventArgs)
      If e.ListChangedType = ListChangedType.ItemChanged AndAlso SortInfo.Count = 0 AndAlso _filter Is Nothing Then GridControl?.Invalidate(True) Else RefreshData()
    End Sub
    Friend Sub RefreshData()
      shown = Nothing
      If FocusedRowHandle >= RowCount Then FocusedRowHandle = If(RowCount > 0, RowCount - 1, InvalidRowHandle)
      GridControl?.Sync()
    End Sub

    Public ReadOnly Property RowCount As Integer
      Get
        Return Map.Count
      End Get
    End Property
    Public Function IsValidRowHandle(rowHandle As Integer) As Boolean
      Return rowHandle >= 0 AndAlso rowHandle < RowCount
    End Function
    Public Function GetRow(rowHandle As Integer) As Object
      Return If(IsValidRowHandle(rowHandle), Rows(Map(rowHandle)), Nothing)
    End Function
    Public Overrides Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
      Return Field(GetRow(rowHandle), fieldName)
    End Function
    ''' <summary>Writes a cell to the data source (converted to the field's type) and raises CellValueChanged.</summary>
    Public Sub SetRowCellValue(rowHandle As Integer, fieldName As String, value As Object)
      Dim row = GetRow(rowHandle), p = If(row Is Nothing, Nothing, TypeDescriptor.GetProperties(row).Find(fieldName, True))
      If p Is Nothing Then Return
      value = Coerce(p.PropertyType, value)
      p.SetValue(row, If(value Is Nothing AndAlso TypeOf row Is DataRowView, DBNull.Value, value))
      RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs With {.RowHandle = rowHandle, .Column = Columns(fieldName), .Value = value})
      GridControl?.Invalidate(True)
    End Sub
    Public Sub SetRowCellValue(rowHandle As Integer, column As GridColumn, value As Object)
      SetRowCellValue(rowHandle, column.FieldName, value)
    End Sub
    Private Shared Function Coerce(type As Type, value As Object) As Object
      type = If(Nullable.GetUnderlyingType(type), type)
      If value Is Nothing OrElse TypeOf value Is DBNull OrElse type Is GetType(Object) OrElse type.IsInstanceOfType(value) Then Return value
      Try
        If type.IsEnum Then Return [Enum].ToObject(type, If(TypeOf value Is String, [Enum].Parse(type, CStr(value)), value))
        Return Convert.ChangeType(value, type, Globalization.CultureInfo.CurrentCulture)
      Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is OverflowException
        Return value
      End Try
    End Function
    Public Function GetFocusedRowCellValue(fieldName As String) As Object
      Return GetRowCellValue(FocusedRowHandle, fieldName)
    End Function
    Public ReadOnly Property FocusedValue As Object
      Get
        Return If(pending IsNot Nothing, pending.Value, GetRowCellValue(FocusedRowHandle, FocusedColumn))
      End Get
    End Property
    Public Function GetRowHandle(dataSourceIndex As Integer) As Integer
      Dim h = Map.IndexOf(dataSourceIndex)
      Return If(h < 0, InvalidRowHandle, h)
    End Function
    Public Function GetDataSourceRowIndex(rowHandle As Integer) As Integer
      Return If(IsValidRowHandle(rowHandle), Map(rowHandle), -1)
    End Function
    Protected Overrides Sub OnFocusedRowChanged()
      GridControl?.ShowFocusedRow()
    End Sub

    ' Selection: with MultiSelect the rows ticked in the check-box column, else the focused row.
    Public Function GetSelectedRows() As Integer()
      If Not OptionsSelection.MultiSelect Then Return If(IsValidRowHandle(FocusedRowHandle), {FocusedRowHandle}, New Integer() {})
      Return selected.Where(AddressOf IsValidRowHandle).ToArray()
    End Function
    Public ReadOnly Property SelectedRowsCount As Integer
      Get
        Return GetSelectedRows().Length
      End Get
    End Property
    Public Function IsRowSelected(rowHandle As Integer) As Boolean
      Return If(OptionsSelection.MultiSelect, selected.Contains(rowHandle), rowHandle = FocusedRowHandle)
    End Function
    Public Sub SelectRow(rowHandle As Integer)
      If IsValidRowHandle(rowHandle) AndAlso selected.Add(rowHandle) Then RaiseSelectionChanged(CollectionChangeAction.Add, rowHandle)
    End Sub
    Public Sub UnselectRow(rowHandle As Integer)
      If selected.Remove(rowHandle) Then RaiseSelectionChanged(CollectionChangeAction.Remove, rowHandle)
    End Sub
    Public Sub SelectAll()
      BeginSelection()
      For h = 0 To RowCount - 1 : selected.Add(h) : Next
      EndSelection()
    End Sub
    Public Sub ClearSelection()
      If selected.Count = 0 Then Return
      selected.Clear() : RaiseSelectionChanged(CollectionChangeAction.Refresh, InvalidRowHandle)
    End Sub
    Private selecting As Integer
    Public Sub BeginSelection()
      selecting += 1
    End Sub
    Public Sub EndSelection()
      selecting = Math.Max(0, selecting - 1)
      If selecting = 0 Then RaiseSelectionChanged(CollectionChangeAction.Refresh, InvalidRowHandle)
    End Sub
    Public Sub CancelSelection()
      selecting = 0
    End Sub
    Private Sub RaiseSelectionChanged(action As CollectionChangeAction, rowHandle As Integer)
      If selecting = 0 Then RaiseEvent SelectionChanged(Me, New DevExpress.Data.SelectionChangedEventArgs With {.Action = action, .ControllerRow = rowHandle})
      GridControl?.Invalidate(True)
    End Sub

    ' In-cell editing: the editor's value goes through the repository item's EditValueChanging/EditValueChanged
    ' and the view's CellValueChanging, and reaches the data source on PostEditor (or when the edit ends).
    Private pending As CellValueChangedEventArgs
    ''' <summary>Focuses the cell and asks whether its editor may open (Editable, AllowEdit, then ShowingEditor); a ReadOnly column's editor opens but takes no value.</summary>
    Public Function CanShowEditor(rowHandle As Integer, column As GridColumn) As Boolean
      FocusedRowHandle = rowHandle : FocusedColumn = column
      If Not OptionsBehavior.Editable OrElse Not column.OptionsColumn.AllowEdit Then Return False
      Dim e As New CancelEventArgs()
      RaiseEvent ShowingEditor(Me, e)
      Return Not e.Cancel
    End Function
    ''' <summary>The cell editor's value changed; False when a handler cancelled the change.</summary>
    Public Function EditCell(rowHandle As Integer, column As GridColumn, value As Object) As Boolean
      Dim p = If(GetRow(rowHandle) Is Nothing, Nothing, TypeDescriptor.GetProperties(GetRow(rowHandle)).Find(column.FieldName, True))
      If p IsNot Nothing Then value = Coerce(p.PropertyType, value)
      Dim item = TryCast(column.ColumnEdit, RepositoryItem)
      Dim ce As New DevExpress.XtraEditors.Controls.ChangingEventArgs With {.OldValue = GetRowCellValue(rowHandle, column), .NewValue = value}
      item?.RaiseEditValueChanging(Me, ce)
      If ce.Cancel Then Return False
      pending = New CellValueChangedEventArgs With {.RowHandle = rowHandle, .Column = column, .Value = value}
      RaiseEvent CellValueChanging(Me, pending)
      item?.RaiseEditValueChanged(Me, EventArgs.Empty)
      PostEditor()
      Return True
    End Function
    Public Overrides Sub PostEditor()
      Dim p = pending
      pending = Nothing
      If p IsNot Nothing Then SetRowCellValue(p.RowHandle, p.Column, p.Value)
    End Sub

    Public Sub BestFitColumns()
      ' Column widths are left unchanged and the control is only re-synced, whereas DevExpress's
      ' BestFitColumns resizes each column to fit its content.
      GridControl?.Sync()
    End Sub
    Public Sub MakeColumnVisible(column As GridColumn)
      ' A hidden column is switched to Visible and appended here; DevExpress's MakeColumnVisible
      ' scrolls a column into view and does not change Visible.
      If column IsNot Nothing Then column.Visible = True
    End Sub
    ''' <summary>What lies at a point of the grid control: a data row (InRow, RowHandle) or nothing.</summary>
    Public Overridable Function CalcHitInfo(pt As Point) As ViewInfo.GridHitInfo
      Dim h = If(GridControl Is Nothing, InvalidRowHandle, GridControl.RowAt(pt))
      ' Only InRow and RowHandle are filled; the column, header and other hit areas that
      ' DevExpress reports stay unset.
      Return New ViewInfo.GridHitInfo With {.InRow = IsValidRowHandle(h), .RowHandle = If(IsValidRowHandle(h), h, InvalidRowHandle)}
    End Function

    ''' <summary>The columns shown, in VisibleIndex order, after the check-box selector column when MultiSelect is on.</summary>
    Friend ReadOnly SelectorColumn As New GridColumn With {.Name = "DX$CheckboxSelectorColumn", .Caption = "", .Width = 30}
    Friend Function ShownColumns() As List(Of GridColumn)
      Dim l = Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
      If OptionsSelection.MultiSelect AndAlso OptionsSelection.MultiSelectMode = GridMultiSelectMode.CheckBoxRowSelect Then l.Insert(0, SelectorColumn)
      Return l
    End Function
    Friend Function RaiseRowStyle(rowHandle As Integer) As RowStyleEventArgs
      Dim e As New RowStyleEventArgs With {.RowHandle = rowHandle}
      RaiseEvent RowStyle(Me, e)
      Return e
    End Function
    Friend Sub RaiseCustomDrawCell(e As RowCellCustomDrawEventArgs)
      RaiseEvent CustomDrawCell(Me, e)
    End Sub
    Friend Sub RaiseCustomDrawColumnHeader(e As ColumnHeaderCustomDrawEventArgs)
      RaiseEvent CustomDrawColumnHeader(Me, e)
    End Sub
    Friend Sub RaiseCustomDrawEmptyForeground(e As CustomDrawEventArgs)
      RaiseEvent CustomDrawEmptyForeground(Me, e)
    End Sub
    Friend Sub RaisePopupMenuShowing(e As PopupMenuShowingEventArgs)
      RaiseEvent PopupMenuShowing(Me, e)
    End Sub
    ''' <summary>The text colour the format rules give a cell ("Green Text"/"Red Text" or the rule's own appearance) when its value matches.</summary>
    Friend Function RuleColor(rowHandle As Integer, column As GridColumn) As Color
      ' A cell matches only when its text passes BaseEdit.Same against Value1, and only a
      ' ForeColor or the two names below give a colour; DevExpress value rules can also compare
      ' with greater, less, between and other conditions.
      For Each r In FormatRules
        If r.Rule Is Nothing OrElse (If(r.ColumnApplyTo, r.Column) IsNot column) Then Continue For
        If Not DevExpress.XtraEditors.BaseEdit.Same(CellText(GetRow(rowHandle), If(r.Column, column).FieldName), r.Rule.Value1?.ToString()) Then Continue For
        If r.Rule.Appearance.Options.UseForeColor Then Return r.Rule.Appearance.ForeColor
        Select Case r.Rule.PredefinedName
          Case "Green Text" : Return Color.Green
          Case "Red Text" : Return Color.Red
        End Select
      Next
      Return Color.Empty
    End Function
  End Class
End Namespace
