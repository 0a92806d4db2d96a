' Stand-in of the commercial UI library (DevExpress.* namespaces) for the SysaNex screens: grid (declarations).
' Declared members that only the designer sets simply hold their value; behaviour lives in the Partial parts beside this file.

Namespace Global.DevExpress.XtraGrid
  Partial Public Class ControlNavigator
    Inherits System.Windows.Forms.Control
  End Class
  Partial Public Class GridControl
    Inherits System.Windows.Forms.Control
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
      BeginUpdate()
    End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
      EndUpdate()
    End Sub
    Public ReadOnly Property [EmbeddedNavigator] As New DevExpress.XtraGrid.ControlNavigator()
    Public ReadOnly Property [LevelTree] As New DevExpress.XtraGrid.GridLevelTree()
    Public ReadOnly Property [LookAndFeel] As New DevExpress.LookAndFeel.UserLookAndFeel()
    Public Property [MenuManager] As DevExpress.XtraBars.BarManager
    Public ReadOnly Property [RepositoryItems] As New DevExpress.XtraEditors.Repository.RepositoryItemCollection()
    Public ReadOnly Property [ViewCollection] As New DevExpress.XtraGrid.ViewRepositoryCollection()
  End Class
  Partial Public Class GridFormatRule
    Public Property [Column] As DevExpress.XtraGrid.Columns.GridColumn
    Public Property [ColumnApplyTo] As DevExpress.XtraGrid.Columns.GridColumn
    Public Property [Name] As String
    Public Property [Rule] As DevExpress.XtraEditors.FormatConditionRuleValue
  End Class
  Partial Public Class GridFormatRuleCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraGrid.GridFormatRule)
  End Class
  Partial Public Class GridLevelNode
    Public Property [LevelTemplate] As DevExpress.XtraGrid.Views.Grid.GridView
    Public Property [RelationName] As String
  End Class
  Partial Public Class GridLevelNodeCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraGrid.GridLevelNode)
  End Class
  Partial Public Class GridLevelTree
    Public ReadOnly Property [Nodes] As New DevExpress.XtraGrid.GridLevelNodeCollection()
  End Class
  Partial Public Class ViewRepositoryCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraGrid.Views.Base.BaseView)
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Columns
  Partial Public Class GridColumn
    Inherits System.ComponentModel.Component
    Public ReadOnly Property [AppearanceCell] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [AppearanceHeader] As New DevExpress.Utils.AppearanceObject()
    Public Property [Caption] As String
    Public Property [ColumnEdit] As Object
    Public ReadOnly Property [DisplayFormat] As New DevExpress.Utils.FormatInfo()
    Public Property [FieldName] As String
    Public Property [MaxWidth] As Integer
    Public Property [MinWidth] As Integer
    Public Property [Name] As String
    Public ReadOnly Property [OptionsColumn] As New DevExpress.XtraGrid.Columns.OptionsColumn()
    Public ReadOnly Property [OptionsFilter] As New DevExpress.XtraGrid.Columns.OptionsColumnFilter()
    Public Property [ToolTip] As String
    Public Property [UnboundDataType] As Object
    Public Property [Width] As Integer = 75
  End Class
  Partial Public Class GridColumnCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraGrid.Columns.GridColumn)
  End Class
  Partial Public Class GridColumnSortInfo
  End Class
  Partial Public Class GridColumnSortInfoCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraGrid.Columns.GridColumnSortInfo)
  End Class
  Partial Public Class OptionsColumn
    Public Property [AllowEdit] As Boolean = True
    Public Property [AllowFocus] As Boolean = True
    Public Property [AllowGroup] As DevExpress.Utils.DefaultBoolean
    Public Property [AllowIncrementalSearch] As Boolean
    Public Property [AllowMerge] As DevExpress.Utils.DefaultBoolean
    ''' <summary>
    ''' AllowMove, AllowShowHide, AllowSize, ShowCaption, ShowInCustomizationForm and TabStop start
    ''' False in this stub, while DevExpress defaults them to True. A designer that leaves them at
    ''' the library default writes no value here.
    ''' </summary>
    Public Property [AllowMove] As Boolean
    Public Property [AllowShowHide] As Boolean
    Public Property [AllowSize] As Boolean
    Public Property [AllowSort] As DevExpress.Utils.DefaultBoolean
    Public Property [ReadOnly] As Boolean
    Public Property [ShowCaption] As Boolean
    Public Property [ShowInCustomizationForm] As Boolean
    Public Property [ShowInExpressionEditor] As Boolean
    Public Property [TabStop] As Boolean
  End Class
  Partial Public Class OptionsColumnFilter
    ''' <summary>
    ''' Both filter options start False in this stub, whereas DevExpress defaults them to True.
    ''' </summary>
    Public Property [AllowAutoFilter] As Boolean
    Public Property [AllowFilter] As Boolean
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Drawing
  Partial Public Class GridColumnInfoArgs
    Inherits DevExpress.Utils.Drawing.HeaderObjectInfoArgs
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Base
  Partial Public Class BaseView
    Inherits System.ComponentModel.Component
    Implements System.ComponentModel.ISupportInitialize
    ''' <summary>
    ''' BeginInit and EndInit do nothing in this stub, while in DevExpress they bracket the view's
    ''' initialization and hold back its updates until EndInit.
    ''' </summary>
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit : End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit : End Sub
  End Class
  Partial Public Class CellValueChangedEventArgs
    Inherits System.EventArgs
    Public Property [Column] As DevExpress.XtraGrid.Columns.GridColumn
    Public Property [RowHandle] As Integer
    Public Property [Value] As Object
  End Class
  Partial Public Class ColumnView
    Inherits DevExpress.XtraGrid.Views.Base.BaseView
  End Class
  Partial Public Class CustomDrawEventArgs
    Inherits System.EventArgs
    Public ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
    Public Property [Bounds] As System.Drawing.Rectangle
    Public Property [Graphics] As System.Drawing.Graphics
  End Class
  Partial Public Class RowCellCustomDrawEventArgs
    Inherits DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs
    Public Property [Cache] As DevExpress.Utils.Drawing.GraphicsCache
    Public Property [Cell] As Object
    Public Property [CellValue] As Object
    Public Property [Column] As DevExpress.XtraGrid.Columns.GridColumn
    Public Property [Handled] As Boolean
  End Class
  Public Enum ShowButtonModeEnum
    ''' <summary>
    ''' This is the enum's only member, so a view's ShowButtonMode starts as ShowForFocusedRow in
    ''' this stub rather than DevExpress's Default.
    ''' </summary>
    [ShowForFocusedRow]
  End Enum
  Public Enum ShowFilterPanelMode
    ''' <summary>
    ''' Never comes first here, so ShowFilterPanelMode starts as Never, while DevExpress starts it
    ''' at Default.
    ''' </summary>
    [Never]
    [ShowAlways]
  End Enum
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Grid
  Partial Public Class ColumnHeaderCustomDrawEventArgs
    Inherits DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs
    Public Property [Column] As DevExpress.XtraGrid.Columns.GridColumn
    Public Property [Info] As Object
  End Class
  Partial Public Class GridOptionsBehavior
    Public Property [AutoExpandAllGroups] As Boolean
    Public Property [Editable] As Boolean = True
    Public Property [EditorShowMode] As DevExpress.Utils.EditorShowMode
  End Class
  Partial Public Class GridOptionsDetail
    Public Property [AllowOnlyOneMasterRowExpanded] As Boolean
    Public Property [DetailMode] As DevExpress.XtraGrid.Views.Grid.DetailMode
    Public Property [ShowDetailTabs] As Boolean
    Public Property [SmartDetailHeight] As Boolean
  End Class
  Partial Public Class GridOptionsMenu
    ''' <summary>
    ''' All four menu flags start False in this stub; DevExpress enables the column, footer and
    ''' group panel menus and the auto-filter row item by default.
    ''' </summary>
    Public Property [EnableColumnMenu] As Boolean
    Public Property [EnableFooterMenu] As Boolean
    Public Property [EnableGroupPanelMenu] As Boolean
    Public Property [ShowAutoFilterRowItem] As Boolean
  End Class
  Partial Public Class GridOptionsSelection
    Public Property [CheckBoxSelectorColumnWidth] As Integer
    ''' <summary>
    ''' EnableAppearanceFocusedCell and EnableAppearanceHideSelection start False here, unlike
    ''' DevExpress, where both default to True.
    ''' </summary>
    Public Property [EnableAppearanceFocusedCell] As Boolean
    Public Property [EnableAppearanceFocusedRow] As Boolean = True
    Public Property [EnableAppearanceHideSelection] As Boolean
    Public Property [MultiSelect] As Boolean
    Public Property [MultiSelectMode] As DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode
    Public Property [ShowCheckBoxSelectorInColumnHeader] As DevExpress.Utils.DefaultBoolean
    Public Property [ShowCheckBoxSelectorInGroupRow] As DevExpress.Utils.DefaultBoolean
    Public Property [ShowCheckBoxSelectorInPrintExport] As DevExpress.Utils.DefaultBoolean
    Public Property [UseIndicatorForSelection] As Boolean
  End Class
  Partial Public Class GridOptionsView
    Public Property [EnableAppearanceEvenRow] As Boolean
    Public Property [EnableAppearanceOddRow] As Boolean
    Public Property [GroupDrawMode] As DevExpress.XtraGrid.Views.Grid.GroupDrawMode
    Public Property [ShowButtonMode] As DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum
    Public Property [ShowColumnHeaders] As Boolean = True
    ''' <summary>
    ''' ShowDetailButtons and ShowGroupPanel start False in this stub, whereas DevExpress shows
    ''' detail buttons and the group panel by default.
    ''' </summary>
    Public Property [ShowDetailButtons] As Boolean
    Public Property [ShowFilterPanelMode] As DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode
    Public Property [ShowGroupedColumns] As Boolean
    Public Property [ShowGroupPanel] As Boolean
    Public Property [ShowHorizontalLines] As DevExpress.Utils.DefaultBoolean
    Public Property [ShowIndicator] As Boolean = True
    Public Property [ShowVerticalLines] As DevExpress.Utils.DefaultBoolean
    Public Property [WaitAnimationOptions] As DevExpress.XtraEditors.WaitAnimationOptions
  End Class
  Partial Public Class GridView
    Inherits DevExpress.XtraGrid.Views.Base.ColumnView
    Public ReadOnly Property [Appearance] As New DevExpress.XtraGrid.Views.Grid.GridViewAppearances()
    Public Property [BorderStyle] As DevExpress.XtraEditors.Controls.BorderStyles
    Public Property [DetailHeight] As Integer
    Public Property [FocusRectStyle] As DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle
    Public ReadOnly Property [FormatRules] As New DevExpress.XtraGrid.GridFormatRuleCollection()
    Public Property [GroupCount] As Integer
    Public Property [GroupFormat] As String
    Public Property [Name] As String
    Public ReadOnly Property [OptionsBehavior] As New DevExpress.XtraGrid.Views.Grid.GridOptionsBehavior()
    Public ReadOnly Property [OptionsDetail] As New DevExpress.XtraGrid.Views.Grid.GridOptionsDetail()
    Public ReadOnly Property [OptionsMenu] As New DevExpress.XtraGrid.Views.Grid.GridOptionsMenu()
    Public ReadOnly Property [OptionsSelection] As New DevExpress.XtraGrid.Views.Grid.GridOptionsSelection()
    Public ReadOnly Property [OptionsView] As New DevExpress.XtraGrid.Views.Grid.GridOptionsView()
    Public Property [RowHeight] As Integer
    Public ReadOnly Property [SortInfo] As New DevExpress.XtraGrid.Columns.GridColumnSortInfoCollection()
    Public Event CellValueChanged As System.EventHandler(Of DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs)
    Public Event CellValueChanging As System.EventHandler(Of DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs)
    Public Event CustomDrawCell As System.EventHandler(Of DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs)
    Public Event CustomDrawColumnHeader As System.EventHandler(Of DevExpress.XtraGrid.Views.Grid.ColumnHeaderCustomDrawEventArgs)
    Public Event CustomDrawEmptyForeground As System.EventHandler(Of DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs)
    Public Event DataSourceChanged As System.EventHandler
    Public Event PopupMenuShowing As System.EventHandler(Of DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs)
    Public Event RowStyle As System.EventHandler(Of DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs)
    Public Event SelectionChanged As System.EventHandler(Of DevExpress.Data.SelectionChangedEventArgs)
    Public Event ShowingEditor As System.ComponentModel.CancelEventHandler
  End Class
  Partial Public Class GridViewAppearances
    Public ReadOnly Property [Empty] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [EvenRow] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [FocusedCell] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [FocusedRow] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [HideSelectionRow] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [OddRow] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [SelectedRow] As New DevExpress.Utils.AppearanceObject()
  End Class
  Partial Public Class PopupMenuShowingEventArgs
    Inherits System.EventArgs
    Public Property [Point] As System.Drawing.Point
  End Class
  Partial Public Class RowStyleEventArgs
    Inherits System.EventArgs
    Public ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
    Public Property [HighPriority] As Boolean
    Public Property [RowHandle] As Object
  End Class
  Public Enum DetailMode
    [Embedded]
  End Enum
  Public Enum DrawFocusRectStyle
    ''' <summary>
    ''' This is the only member, so FocusRectStyle starts as None here instead of DevExpress's
    ''' CellFocus default.
    ''' </summary>
    [None]
  End Enum
  Public Enum GridMultiSelectMode
    ''' <summary>
    ''' This is the only member, so MultiSelectMode starts as CheckBoxRowSelect in this stub, while
    ''' DevExpress defaults it to RowSelect.
    ''' </summary>
    [CheckBoxRowSelect]
  End Enum
  Public Enum GroupDrawMode
    [Filled]
    [Office]
    [Standard]
  End Enum
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Grid.ViewInfo
  Partial Public Class GridCellInfo
    Public ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
    Public Property [Bounds] As System.Drawing.Rectangle
  End Class
  Partial Public Class GridHitInfo
    Public Property [InRow] As Boolean
    Public Property [RowHandle] As Object
  End Class
End Namespace
