' Stand-in of the commercial UI library (DevExpress.XtraGrid): the grid's data model (rows of the DataSource, row handles, selection, focus).
' Row handles are indexes into the rows of the DataSource in their original order.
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
    Public Sub BeginUpdate()
      SuspendLayout()
    End Sub
    Public Sub EndUpdate()
      ResumeLayout() : Invalidate()
    End Sub
    Public Sub ForceInitialize()
      _view?.OnDataSourceChanged()
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Columns
  Partial Public Class GridColumnCollection
    Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
      Get
        Return ColumnByFieldName(fieldName)
      End Get
    End Property
    Public Function ColumnByFieldName(fieldName As String) As GridColumn
      Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
    End Function
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Base
  Partial Public Class ColumnView
    Public Const InvalidRowHandle As Integer = Integer.MinValue
    Public Property FocusedRowHandle As Integer = InvalidRowHandle
    Public Property FocusedColumn As GridColumn
    Public Overridable Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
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
    Public ReadOnly Property Columns As New GridColumnCollection()
    Public Property GridControl As GridControl
    ''' <summary>The rows shown: a DataView over a bound DataTable, or the bound list itself.</summary>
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
        If TypeOf s Is ComponentModel.IListSource Then Return DirectCast(s, ComponentModel.IListSource).GetList()
        Return If(TryCast(s, IList), New ArrayList())
      End Get
    End Property
    Public Sub OnDataSourceChanged()
      selected.Clear()
      FocusedRowHandle = If(RowCount > 0, 0, InvalidRowHandle)
      RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
    End Sub
    Public ReadOnly Property RowCount As Integer
      Get
        Return Rows.Count
      End Get
    End Property
    Public Function IsValidRowHandle(rowHandle As Integer) As Boolean
      Return rowHandle >= 0 AndAlso rowHandle < RowCount
    End Function
    Public Function GetRow(rowHandle As Integer) As Object
      Return If(IsValidRowHandle(rowHandle), Rows(rowHandle), Nothing)
    End Function
    Public Overrides Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
      Dim row = GetRow(rowHandle)
      If row Is Nothing OrElse fieldName Is Nothing Then Return Nothing
      Return ComponentModel.TypeDescriptor.GetProperties(row)(fieldName)?.GetValue(row)
    End Function
    Public Sub SetRowCellValue(rowHandle As Integer, fieldName As String, value As Object)
      Dim row = GetRow(rowHandle), p = If(row Is Nothing, Nothing, ComponentModel.TypeDescriptor.GetProperties(row)(fieldName))
      If p Is Nothing Then Return
      Dim col = Columns(fieldName)
      RaiseEvent CellValueChanging(Me, New CellValueChangedEventArgs With {.RowHandle = rowHandle, .Column = col, .Value = value})
      p.SetValue(row, If(value Is Nothing AndAlso TypeOf row Is DataRowView, DBNull.Value, value))
      RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs With {.RowHandle = rowHandle, .Column = col, .Value = value})
      GridControl?.Invalidate()
    End Sub
    Public Sub SetRowCellValue(rowHandle As Integer, column As GridColumn, value As Object)
      SetRowCellValue(rowHandle, column.FieldName, value)
    End Sub
    Public Function GetFocusedRowCellValue(fieldName As String) As Object
      Return GetRowCellValue(FocusedRowHandle, fieldName)
    End Function
    Public ReadOnly Property FocusedValue As Object
      Get
        Return GetRowCellValue(FocusedRowHandle, FocusedColumn)
      End Get
    End Property
    Public Function GetRowHandle(dataSourceIndex As Integer) As Integer
      Return If(IsValidRowHandle(dataSourceIndex), dataSourceIndex, InvalidRowHandle)
    End Function
    Public Function GetDataSourceRowIndex(rowHandle As Integer) As Integer
      Return If(IsValidRowHandle(rowHandle), rowHandle, -1)
    End Function
    Public Function GetSelectedRows() As Integer()
      If Not OptionsSelection.MultiSelect Then Return If(IsValidRowHandle(FocusedRowHandle), {FocusedRowHandle}, New Integer() {})
      Return selected.Where(AddressOf IsValidRowHandle).ToArray()
    End Function
    Public ReadOnly Property SelectedRowsCount As Integer
      Get
        Return GetSelectedRows().Length
      End Get
    End Property
    Public Sub SelectRow(rowHandle As Integer)
      If IsValidRowHandle(rowHandle) AndAlso selected.Add(rowHandle) Then RaiseSelectionChanged(ComponentModel.CollectionChangeAction.Add, rowHandle)
    End Sub
    Public Sub UnselectRow(rowHandle As Integer)
      If selected.Remove(rowHandle) Then RaiseSelectionChanged(ComponentModel.CollectionChangeAction.Remove, rowHandle)
    End Sub
    Public Sub ClearSelection()
      If selected.Count = 0 Then Return
      selected.Clear() : RaiseSelectionChanged(ComponentModel.CollectionChangeAction.Refresh, InvalidRowHandle)
    End Sub
    Private selecting As Integer
    Public Sub BeginSelection()
      selecting += 1
    End Sub
    Public Sub EndSelection()
      selecting = Math.Max(0, selecting - 1)
      If selecting = 0 Then RaiseSelectionChanged(ComponentModel.CollectionChangeAction.Refresh, InvalidRowHandle)
    End Sub
    Public Sub CancelSelection()
      selecting = 0
    End Sub
    Private Sub RaiseSelectionChanged(action As ComponentModel.CollectionChangeAction, rowHandle As Integer)
      If selecting = 0 Then RaiseEvent SelectionChanged(Me, New DevExpress.Data.SelectionChangedEventArgs With {.Action = action, .ControllerRow = rowHandle})
      GridControl?.Invalidate()
    End Sub
    Public Sub BestFitColumns()
      GridControl?.PerformLayout()
    End Sub
    Public Sub MakeColumnVisible(column As GridColumn)
      If column IsNot Nothing Then column.Visible = True
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Columns
  Partial Public Class GridColumnSortInfo
    Public ReadOnly Property Column As GridColumn
    Public ReadOnly Property SortOrder As DevExpress.Data.ColumnSortOrder
    Public Sub New(column As GridColumn, sortOrder As DevExpress.Data.ColumnSortOrder)
      Me.Column = column : Me.SortOrder = sortOrder
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Grid
  Partial Public Class GridView
    ''' <summary>What lies at a point of the grid; without a drawn grid every point is outside the rows.</summary>
    Public Overridable Function CalcHitInfo(pt As Point) As ViewInfo.GridHitInfo
      Return New ViewInfo.GridHitInfo With {.InRow = False, .RowHandle = InvalidRowHandle}
    End Function
  End Class
End Namespace
