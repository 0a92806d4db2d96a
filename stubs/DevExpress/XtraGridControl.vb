' Stand-in of the commercial UI library (DevExpress.XtraGrid.GridControl): the grid drawn by a WinForms DataGridView
' in virtual mode over the main view's rows; cells edit through the columns' repository items, and the view's
' drawing events (RowStyle, CustomDrawCell, CustomDrawColumnHeader, CustomDrawEmptyForeground) and format rules style it.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace Global.DevExpress.XtraGrid
  Partial Public Class GridControl
    Private WithEvents Table As New DataGridView With {.Dock = DockStyle.Fill, .VirtualMode = True, .AllowUserToAddRows = False,
      .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
      .MultiSelect = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .BorderStyle = BorderStyle.None,
      .BackgroundColor = SystemColors.Window, .RowHeadersWidth = 24, .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2}
    Private shownKey As String, focusing As Boolean
    Public Sub New()
      Controls.Add(Table)
    End Sub

    ''' <summary>Rebuilds the shown columns when they changed and sets the row count from the view.</summary>
    Friend Sub Sync()
      Dim v = _view
      If v Is Nothing OrElse updating > 0 Then Return
      Dim cols = v.ShownColumns()
      Dim key = String.Join("|", cols.Select(Function(c) $"{c.GetHashCode()}:{c.Width}:{c.Caption}:{c.ColumnEdit?.GetHashCode()}"))
      If key <> shownKey Then
        shownKey = key : Table.Columns.Clear()
        For Each c In cols : Table.Columns.Add(NewColumn(c)) : Next
      End If
      Table.ColumnHeadersVisible = v.OptionsView.ShowColumnHeaders
      Table.RowHeadersVisible = v.OptionsView.ShowIndicator
      If v.RowHeight > 0 Then Table.RowTemplate.Height = v.RowHeight
      Dim n = If(Table.ColumnCount = 0, 0, v.RowCount)
      If Table.RowCount <> n Then Table.RowCount = n
      ShowFocusedRow() : Table.Invalidate()
    End Sub
    Private Function NewColumn(c As GridColumn) As DataGridViewColumn
      Dim item = c.ColumnEdit, d As DataGridViewColumn, selector = c Is _view.SelectorColumn
      If selector OrElse TypeOf item Is RepositoryItemCheckEdit Then
        d = New DataGridViewCheckBoxColumn()
      ElseIf TypeOf item Is RepositoryItemHyperLinkEdit Then
        d = New DataGridViewLinkColumn()
      ElseIf TypeOf item Is RepositoryItemButtonEdit AndAlso Not TypeOf item Is RepositoryItemLookUpEdit Then
        d = New DataGridViewButtonColumn()
      Else
        d = New DataGridViewTextBoxColumn()
      End If
      ' Columns are never sortable here, so a header click does not sort, unlike DevExpress, where
      ' clicking a header sorts by that column by default.
      d.Tag = c : d.Name = c.Name : d.HeaderText = c.Caption : d.SortMode = DataGridViewColumnSortMode.NotSortable
      ' Any column with a repository item takes no typed edits in this stub; its value only
      ' changes through the clicks handled in Table_CellMouseClick. DevExpress instead opens that
      ' item's in-place editor in the cell.
      d.ReadOnly = selector OrElse item IsNot Nothing
      d.FillWeight = Math.Min(60000, Math.Max(1, c.Width)) : d.MinimumWidth = Math.Max(2, c.MinWidth)
      If selector Then d.AutoSizeMode = DataGridViewAutoSizeColumnMode.None : d.Width = If(_view.OptionsSelection.CheckBoxSelectorColumnWidth > 0, _view.OptionsSelection.CheckBoxSelectorColumnWidth, c.Width)
      If Not String.IsNullOrEmpty(c.DisplayFormat.FormatString) Then d.DefaultCellStyle.Format = c.DisplayFormat.FormatString
      If c.AppearanceCell.Options.UseFont Then d.DefaultCellStyle.Font = c.AppearanceCell.Font
      Return d
    End Function
    Private Function ColumnOf(index As Integer) As GridColumn
      Return DirectCast(Table.Columns(index).Tag, GridColumn)
    End Function
    Private Shared Function IsChecked(value As Object, item As RepositoryItemCheckEdit) As Boolean
      If value Is Nothing OrElse TypeOf value Is DBNull Then Return False
      If DevExpress.XtraEditors.BaseEdit.Same(value, item.ValueChecked) Then Return True
      If DevExpress.XtraEditors.BaseEdit.Same(value, item.ValueUnchecked) Then Return False
      Try
        Return CBool(value)
      Catch ex As InvalidCastException
        Return False
      End Try
    End Function

    ''' <summary>Moves the table's current cell to the view's focused row.</summary>
    Friend Sub ShowFocusedRow()
      Dim h = If(_view Is Nothing, -1, _view.FocusedRowHandle)
      If focusing OrElse h < 0 OrElse h >= Table.RowCount OrElse Table.ColumnCount = 0 OrElse Table.CurrentCell?.RowIndex = h Then Return
      focusing = True
      Try
        Table.CurrentCell = Table(If(Table.CurrentCell?.ColumnIndex, 0), h)
      Catch ex As InvalidOperationException
      Finally
        focusing = False
      End Try
    End Sub
    Private Sub Table_CurrentCellChanged(sender As Object, e As EventArgs) Handles Table.CurrentCellChanged
      If focusing OrElse _view Is Nothing OrElse Table.CurrentCell Is Nothing Then Return
      focusing = True
      Try
        _view.FocusedColumn = ColumnOf(Table.CurrentCell.ColumnIndex) : _view.FocusedRowHandle = Table.CurrentCell.RowIndex
      Finally
        focusing = False
      End Try
      Table.Invalidate()
    End Sub
    Friend Function RowAt(pt As Point) As Integer
      Dim hit = Table.HitTest(pt.X, pt.Y)
      Return If(hit.Type = DataGridViewHitTestType.Cell OrElse hit.Type = DataGridViewHitTestType.RowHeader, hit.RowIndex, ColumnView.InvalidRowHandle)
    End Function

    Private Sub Table_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles Table.CellValueNeeded
      Dim c = ColumnOf(e.ColumnIndex), v = _view.GetRowCellValue(e.RowIndex, c)
      If c Is _view.SelectorColumn Then
        e.Value = _view.IsRowSelected(e.RowIndex)
      ElseIf TypeOf c.ColumnEdit Is RepositoryItemCheckEdit Then
        e.Value = IsChecked(v, DirectCast(c.ColumnEdit, RepositoryItemCheckEdit))
      ElseIf TypeOf c.ColumnEdit Is RepositoryItemLookUpEdit Then
        e.Value = DirectCast(c.ColumnEdit, RepositoryItemLookUpEdit).GetDisplayText(v)
      ElseIf TypeOf c.ColumnEdit Is RepositoryItemHyperLinkEdit Then
        e.Value = DirectCast(c.ColumnEdit, RepositoryItemHyperLinkEdit).GetDisplayText(v)
      ElseIf TypeOf c.ColumnEdit Is RepositoryItemButtonEdit Then
        Dim b = DirectCast(c.ColumnEdit, RepositoryItemButtonEdit).Buttons.FirstOrDefault(Function(x) x.Visible)
        e.Value = If(String.IsNullOrEmpty(b?.Caption), If(TypeOf v Is DBNull, Nothing, v)?.ToString(), b.Caption)
      Else
        e.Value = If(TypeOf v Is DBNull, Nothing, v)
      End If
    End Sub
    Private Sub Table_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles Table.CellBeginEdit
      e.Cancel = Not _view.CanShowEditor(e.RowIndex, ColumnOf(e.ColumnIndex)) OrElse ColumnOf(e.ColumnIndex).OptionsColumn.ReadOnly
    End Sub
    Private Sub Table_CellValuePushed(sender As Object, e As DataGridViewCellValueEventArgs) Handles Table.CellValuePushed
      Dim c = ColumnOf(e.ColumnIndex)
      If c.ColumnEdit Is Nothing AndAlso Not DevExpress.XtraEditors.BaseEdit.Same(e.Value, _view.GetRowCellValue(e.RowIndex, c)) Then _view.EditCell(e.RowIndex, c, e.Value)
    End Sub
    Private Sub Table_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles Table.DataError
      e.ThrowException = False
    End Sub

    ''' <summary>A click toggles the selector check box, or works the cell's editor: a check box flips, a lookup
    ''' drops down its list, a button raises ButtonClick, a hyperlink opens. In a multi-select view a click on a read-only cell selects that row.</summary>
    Private Sub Table_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Table.CellMouseClick
      If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.Button <> MouseButtons.Left Then Return
      Dim v = _view, h = e.RowIndex, c = ColumnOf(e.ColumnIndex), item = c.ColumnEdit
      If c Is v.SelectorColumn Then
        If v.IsRowSelected(h) Then v.UnselectRow(h) Else v.SelectRow(h)
        Return
      End If
      If v.OptionsSelection.MultiSelect AndAlso Not (v.OptionsBehavior.Editable AndAlso c.OptionsColumn.AllowEdit) Then
        v.BeginSelection()
        If (ModifierKeys And Keys.Control) = 0 Then v.ClearSelection()
        v.SelectRow(h) : v.EndSelection()
      End If
      If TypeOf item Is RepositoryItemHyperLinkEdit Then DirectCast(item, RepositoryItemHyperLinkEdit).OpenLink(v.GetRowCellValue(h, c)) : Return
      If item Is Nothing OrElse Not v.CanShowEditor(h, c) Then Return
      If c.OptionsColumn.ReadOnly AndAlso Not TypeOf item Is RepositoryItemButtonEdit Then Return ' read-only: its buttons still click
      If TypeOf item Is RepositoryItemCheckEdit Then
        Dim ck = DirectCast(item, RepositoryItemCheckEdit)
        v.EditCell(h, c, If(IsChecked(v.GetRowCellValue(h, c), ck), ck.ValueUnchecked, ck.ValueChecked))
      ElseIf TypeOf item Is RepositoryItemLookUpEdit Then
        Dim lu = DirectCast(item, RepositoryItemLookUpEdit), menu As New ContextMenuStrip()
        For i = 0 To lu.Rows.Count - 1
          Dim value = lu.ValueOf(i)
          menu.Items.Add(lu.DisplayOf(i), Nothing, Sub() v.EditCell(h, c, value))
        Next
        Dim r = Table.GetCellDisplayRectangle(e.ColumnIndex, h, False)
        menu.Show(Table, New Point(r.Left, r.Bottom))
      ElseIf TypeOf item Is RepositoryItemButtonEdit Then
        Dim b = DirectCast(item, RepositoryItemButtonEdit)
        ' Only the first visible button is reported, whichever part of the cell was clicked, or a
        ' new button when none is visible. DevExpress reports the button actually pressed.
        b.RaiseButtonClick(v, New ButtonPressedEventArgs(If(b.Buttons.FirstOrDefault(Function(x) x.Visible), New EditorButton())))
      End If
      Table.InvalidateRow(h)
    End Sub
    Private Sub Table_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Table.ColumnHeaderMouseClick
      If ColumnOf(e.ColumnIndex) IsNot _view.SelectorColumn Then Return
      If _view.SelectedRowsCount = _view.RowCount Then _view.ClearSelection() Else _view.SelectAll()
    End Sub
    Private Sub Table_MouseUp(sender As Object, e As MouseEventArgs) Handles Table.MouseUp
      If e.Button = MouseButtons.Right AndAlso _view IsNot Nothing Then _view.RaisePopupMenuShowing(New PopupMenuShowingEventArgs With {.Point = e.Location})
    End Sub

    Private Shared Function Usable(c As Color) As Boolean
      Return Not c.IsEmpty AndAlso c.A > 0
    End Function
    ''' <summary>Cell colours: even/odd rows, RowStyle, the selection (unless RowStyle asks for HighPriority), then format rules.</summary>
    Private Sub Table_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles Table.CellFormatting
      Dim v = _view, h = e.RowIndex
      If v Is Nothing OrElse Not v.IsValidRowHandle(h) OrElse e.ColumnIndex < 0 Then Return
      Dim s = e.CellStyle, a = v.Appearance, c = ColumnOf(e.ColumnIndex)
      Dim band = If(h Mod 2 = 0, If(v.OptionsView.EnableAppearanceEvenRow, a.EvenRow, Nothing), If(v.OptionsView.EnableAppearanceOddRow, a.OddRow, Nothing))
      If band IsNot Nothing AndAlso Usable(band.BackColor) Then s.BackColor = band.BackColor
      If Usable(c.AppearanceCell.BackColor) Then s.BackColor = c.AppearanceCell.BackColor
      Dim rs = v.RaiseRowStyle(h)
      If rs.Appearance.Options.UseBackColor AndAlso Usable(rs.Appearance.BackColor) Then s.BackColor = rs.Appearance.BackColor
      If rs.Appearance.Options.UseForeColor AndAlso Usable(rs.Appearance.ForeColor) Then s.ForeColor = rs.Appearance.ForeColor
      ' If the view sets no selected-row colour, a fixed colour is used here, whereas DevExpress
      ' takes it from the current skin.
      Dim selBack = If(Usable(a.SelectedRow.BackColor), a.SelectedRow.BackColor, Color.FromArgb(204, 228, 247))
      If v.OptionsSelection.MultiSelect Then
        If v.IsRowSelected(h) AndAlso Not rs.HighPriority Then s.BackColor = selBack
        s.SelectionBackColor = s.BackColor
      Else
        s.SelectionBackColor = If(v.OptionsSelection.EnableAppearanceFocusedRow AndAlso Not rs.HighPriority, If(Usable(a.FocusedRow.BackColor), a.FocusedRow.BackColor, selBack), s.BackColor)
      End If
      Dim rule = v.RuleColor(h, c)
      If Usable(rule) Then s.ForeColor = rule
      s.SelectionForeColor = s.ForeColor
    End Sub
    Private Sub Table_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles Table.CellPainting
      If _view Is Nothing OrElse e.ColumnIndex < 0 Then Return
      Dim c = ColumnOf(e.ColumnIndex)
      If e.RowIndex = -1 Then
        Dim info As New Drawing.GridColumnInfoArgs With {.Caption = If(c.Caption, "")}
        _view.RaiseCustomDrawColumnHeader(New ColumnHeaderCustomDrawEventArgs With {.Column = c, .Info = info, .Graphics = e.Graphics, .Bounds = e.CellBounds})
        ' Only a changed Info caption alters the header in this stub. Anything the handler drew is
        ' painted over: by the grid's default painting when the caption is unchanged, or by
        ' e.Paint's background when it changed. In DevExpress, a handler that sets Handled keeps
        ' its own drawing.
        If info.Caption = If(c.Caption, "") Then Return
        e.Paint(e.ClipBounds, e.PaintParts And Not DataGridViewPaintParts.ContentForeground)
        TextRenderer.DrawText(e.Graphics, info.Caption, e.CellStyle.Font, e.CellBounds, e.CellStyle.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
        e.Handled = True
      ElseIf e.RowIndex >= 0 AndAlso c IsNot _view.SelectorColumn Then
        Dim cell As New Views.Grid.ViewInfo.GridCellInfo With {.Bounds = e.CellBounds}
        cell.Appearance.BackColor = If((e.State And DataGridViewElementStates.Selected) <> 0, e.CellStyle.SelectionBackColor, e.CellStyle.BackColor)
        Dim args As New RowCellCustomDrawEventArgs With {.Cache = New DevExpress.Utils.Drawing.GraphicsCache(e.Graphics), .Cell = cell,
          .CellValue = _view.GetRowCellValue(e.RowIndex, c), .Column = c, .Graphics = e.Graphics, .Bounds = e.CellBounds}
        args.Appearance.Font = e.CellStyle.Font
        _view.RaiseCustomDrawCell(args)
        e.Handled = args.Handled
      End If
    End Sub
    ''' <summary>The space below the last row goes to CustomDrawEmptyForeground (the screens write "no records" there).</summary>
    Private Sub Table_Paint(sender As Object, e As PaintEventArgs) Handles Table.Paint
      If _view Is Nothing Then Return
      Dim top = If(Table.ColumnHeadersVisible, Table.ColumnHeadersHeight, 0) + Table.Rows.GetRowsHeight(DataGridViewElementStates.Displayed)
      Dim b As New Rectangle(0, top, Table.ClientSize.Width, Table.ClientSize.Height - top)
      If b.Height <= 0 Then Return
      Dim args As New CustomDrawEventArgs With {.Graphics = e.Graphics, .Bounds = b}
      args.Appearance.Font = Table.Font
      _view.RaiseCustomDrawEmptyForeground(args)
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraEditors.Repository
  Partial Public Class RepositoryItemHyperLinkEdit
    ''' <summary>The text a cell shows for a link: the value, unless a CustomDisplayText handler gives another.</summary>
    Public Function GetDisplayText(value As Object) As String
      If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
      Dim e As New CustomDisplayTextEventArgs With {.Value = value, .DisplayText = value.ToString()}
      RaiseEvent CustomDisplayText(Me, e)
      Return e.DisplayText
    End Function
    ''' <summary>Opens the link (the cell's value) with the system's handler, as a click on the link does.</summary>
    Public Sub OpenLink(value As Object)
      If value Is Nothing OrElse TypeOf value Is DBNull OrElse String.IsNullOrWhiteSpace(value.ToString()) Then Return
      Try
        Process.Start(value.ToString())
      Catch ex As ComponentModel.Win32Exception
      End Try
    End Sub
  End Class
End Namespace
