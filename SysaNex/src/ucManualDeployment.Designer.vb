<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucManualDeployment
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridFormatRule1 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue1 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule2 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue2 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule3 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue3 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule4 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue4 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Me.GC_OnlineState = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_InstallState = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_Installed = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PC_Grid = New DevExpress.XtraEditors.PanelControl()
        Me.GC_ManualDeployment = New DevExpress.XtraGrid.GridControl()
        Me.GV_ManualDeployment = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_ComputerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_Client = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_Location = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_Computer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_MachineType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_ComputerOS = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_SyncType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemToggleSwitch1 = New DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch()
        Me.PC_Content = New DevExpress.XtraEditors.PanelControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.BM = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BAR_FILTER = New DevExpress.XtraBars.Bar()
        Me.BSI_Filters = New DevExpress.XtraBars.BarStaticItem()
        Me.BBI_ClearFilters = New DevExpress.XtraBars.BarButtonItem()
        Me.BDC = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ri_OnDemand = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit()
        Me.NBC_Filter = New DevExpress.XtraNavBar.NavBarControl()
        Me.NBG_Clients = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NBG_Locations = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NBG_SearchFolders = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NBG_Searches = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NBG_Groups = New DevExpress.XtraNavBar.NavBarGroup()
        Me.BW_LoadData = New System.ComponentModel.BackgroundWorker()
        Me.SSM = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(Global.SysaNex.WaitForm1), True, True, GetType(System.Windows.Forms.UserControl))
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Grid.SuspendLayout()
        CType(Me.GC_ManualDeployment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_ManualDeployment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Content.SuspendLayout()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ri_OnDemand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NBC_Filter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GC_OnlineState
        '
        Me.GC_OnlineState.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_OnlineState.AppearanceCell.Options.UseFont = True
        Me.GC_OnlineState.Caption = "Online State"
        Me.GC_OnlineState.FieldName = "OnlineState"
        Me.GC_OnlineState.MinWidth = 27
        Me.GC_OnlineState.Name = "GC_OnlineState"
        Me.GC_OnlineState.OptionsColumn.AllowEdit = False
        Me.GC_OnlineState.OptionsColumn.AllowFocus = False
        Me.GC_OnlineState.Visible = True
        Me.GC_OnlineState.VisibleIndex = 6
        Me.GC_OnlineState.Width = 100
        '
        'GC_InstallState
        '
        Me.GC_InstallState.Caption = "InstallState"
        Me.GC_InstallState.FieldName = "InstallState"
        Me.GC_InstallState.MinWidth = 27
        Me.GC_InstallState.Name = "GC_InstallState"
        Me.GC_InstallState.OptionsColumn.AllowEdit = False
        Me.GC_InstallState.OptionsColumn.AllowFocus = False
        Me.GC_InstallState.OptionsColumn.AllowShowHide = False
        Me.GC_InstallState.OptionsColumn.ShowInCustomizationForm = False
        Me.GC_InstallState.OptionsColumn.ShowInExpressionEditor = False
        Me.GC_InstallState.Width = 100
        '
        'GC_Installed
        '
        Me.GC_Installed.Caption = "Ixrotix Installed"
        Me.GC_Installed.FieldName = "Installed"
        Me.GC_Installed.MinWidth = 27
        Me.GC_Installed.Name = "GC_Installed"
        Me.GC_Installed.OptionsColumn.AllowEdit = False
        Me.GC_Installed.OptionsColumn.AllowFocus = False
        Me.GC_Installed.Visible = True
        Me.GC_Installed.VisibleIndex = 5
        Me.GC_Installed.Width = 100
        '
        'PC_Grid
        '
        Me.PC_Grid.Appearance.BackColor = System.Drawing.Color.White
        Me.PC_Grid.Appearance.Options.UseBackColor = True
        Me.PC_Grid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PC_Grid.Controls.Add(Me.GC_ManualDeployment)
        Me.PC_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Grid.Location = New System.Drawing.Point(7, 6)
        Me.PC_Grid.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Grid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Grid.Margin = New System.Windows.Forms.Padding(4)
        Me.PC_Grid.Name = "PC_Grid"
        Me.PC_Grid.Size = New System.Drawing.Size(1180, 664)
        Me.PC_Grid.TabIndex = 5
        '
        'GC_ManualDeployment
        '
        Me.GC_ManualDeployment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_ManualDeployment.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.GC_ManualDeployment.Location = New System.Drawing.Point(0, 0)
        Me.GC_ManualDeployment.LookAndFeel.SkinName = "Office 2013"
        Me.GC_ManualDeployment.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_ManualDeployment.MainView = Me.GV_ManualDeployment
        Me.GC_ManualDeployment.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_ManualDeployment.Name = "GC_ManualDeployment"
        Me.GC_ManualDeployment.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemToggleSwitch1})
        Me.GC_ManualDeployment.Size = New System.Drawing.Size(1180, 664)
        Me.GC_ManualDeployment.TabIndex = 0
        Me.GC_ManualDeployment.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_ManualDeployment})
        '
        'GV_ManualDeployment
        '
        Me.GV_ManualDeployment.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_ManualDeployment.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_ManualDeployment.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_ManualDeployment.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_ManualDeployment.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_ComputerID, Me.GC_Client, Me.GC_Location, Me.GC_Computer, Me.GC_MachineType, Me.GC_Installed, Me.GC_OnlineState, Me.GC_ComputerOS, Me.GC_InstallState, Me.GC_SyncType})
        Me.GV_ManualDeployment.DetailHeight = 431
        Me.GV_ManualDeployment.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridFormatRule1.Column = Me.GC_OnlineState
        GridFormatRule1.ColumnApplyTo = Me.GC_OnlineState
        GridFormatRule1.Name = "isOnline"
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.PredefinedName = "Green Text"
        FormatConditionRuleValue1.Value1 = "Online"
        GridFormatRule1.Rule = FormatConditionRuleValue1
        GridFormatRule2.Column = Me.GC_OnlineState
        GridFormatRule2.ColumnApplyTo = Me.GC_OnlineState
        GridFormatRule2.Name = "isOffline"
        FormatConditionRuleValue2.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue2.PredefinedName = "Red Text"
        FormatConditionRuleValue2.Value1 = "Offline"
        GridFormatRule2.Rule = FormatConditionRuleValue2
        GridFormatRule3.Column = Me.GC_InstallState
        GridFormatRule3.ColumnApplyTo = Me.GC_Installed
        GridFormatRule3.Name = "isMisconfigured"
        FormatConditionRuleValue3.Appearance.ForeColor = System.Drawing.Color.OrangeRed
        FormatConditionRuleValue3.Appearance.Options.UseForeColor = True
        FormatConditionRuleValue3.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue3.Value1 = 2
        GridFormatRule3.Rule = FormatConditionRuleValue3
        GridFormatRule4.Column = Me.GC_InstallState
        GridFormatRule4.ColumnApplyTo = Me.GC_Installed
        GridFormatRule4.Name = "isInstalled"
        FormatConditionRuleValue4.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue4.PredefinedName = "Green Text"
        FormatConditionRuleValue4.Value1 = 1
        GridFormatRule4.Rule = FormatConditionRuleValue4
        Me.GV_ManualDeployment.FormatRules.Add(GridFormatRule1)
        Me.GV_ManualDeployment.FormatRules.Add(GridFormatRule2)
        Me.GV_ManualDeployment.FormatRules.Add(GridFormatRule3)
        Me.GV_ManualDeployment.FormatRules.Add(GridFormatRule4)
        Me.GV_ManualDeployment.GridControl = Me.GC_ManualDeployment
        Me.GV_ManualDeployment.Name = "GV_ManualDeployment"
        Me.GV_ManualDeployment.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_ManualDeployment.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_ManualDeployment.OptionsSelection.MultiSelect = True
        Me.GV_ManualDeployment.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GV_ManualDeployment.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_ManualDeployment.OptionsView.EnableAppearanceOddRow = True
        Me.GV_ManualDeployment.OptionsView.ShowGroupPanel = False
        Me.GV_ManualDeployment.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_ManualDeployment.OptionsView.ShowIndicator = False
        Me.GV_ManualDeployment.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ManualDeployment.RowHeight = 31
        '
        'GC_ComputerID
        '
        Me.GC_ComputerID.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_ComputerID.AppearanceCell.Options.UseFont = True
        Me.GC_ComputerID.Caption = "Computer ID"
        Me.GC_ComputerID.FieldName = "ComputerID"
        Me.GC_ComputerID.MinWidth = 27
        Me.GC_ComputerID.Name = "GC_ComputerID"
        Me.GC_ComputerID.OptionsColumn.AllowEdit = False
        Me.GC_ComputerID.OptionsColumn.AllowFocus = False
        Me.GC_ComputerID.Width = 100
        '
        'GC_Client
        '
        Me.GC_Client.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_Client.AppearanceCell.Options.UseFont = True
        Me.GC_Client.Caption = "Client"
        Me.GC_Client.FieldName = "Client"
        Me.GC_Client.MinWidth = 27
        Me.GC_Client.Name = "GC_Client"
        Me.GC_Client.OptionsColumn.AllowEdit = False
        Me.GC_Client.OptionsColumn.AllowFocus = False
        Me.GC_Client.Visible = True
        Me.GC_Client.VisibleIndex = 1
        Me.GC_Client.Width = 100
        '
        'GC_Location
        '
        Me.GC_Location.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_Location.AppearanceCell.Options.UseFont = True
        Me.GC_Location.Caption = "Location"
        Me.GC_Location.FieldName = "Location"
        Me.GC_Location.MinWidth = 27
        Me.GC_Location.Name = "GC_Location"
        Me.GC_Location.OptionsColumn.AllowEdit = False
        Me.GC_Location.OptionsColumn.AllowFocus = False
        Me.GC_Location.Visible = True
        Me.GC_Location.VisibleIndex = 2
        Me.GC_Location.Width = 100
        '
        'GC_Computer
        '
        Me.GC_Computer.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_Computer.AppearanceCell.Options.UseFont = True
        Me.GC_Computer.Caption = "Computer"
        Me.GC_Computer.FieldName = "Computer"
        Me.GC_Computer.MinWidth = 27
        Me.GC_Computer.Name = "GC_Computer"
        Me.GC_Computer.OptionsColumn.AllowEdit = False
        Me.GC_Computer.OptionsColumn.AllowFocus = False
        Me.GC_Computer.Visible = True
        Me.GC_Computer.VisibleIndex = 3
        Me.GC_Computer.Width = 100
        '
        'GC_MachineType
        '
        Me.GC_MachineType.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_MachineType.AppearanceCell.Options.UseFont = True
        Me.GC_MachineType.Caption = "Machine Type"
        Me.GC_MachineType.FieldName = "MachineType"
        Me.GC_MachineType.MinWidth = 27
        Me.GC_MachineType.Name = "GC_MachineType"
        Me.GC_MachineType.OptionsColumn.AllowEdit = False
        Me.GC_MachineType.OptionsColumn.AllowFocus = False
        Me.GC_MachineType.Visible = True
        Me.GC_MachineType.VisibleIndex = 4
        Me.GC_MachineType.Width = 101
        '
        'GC_ComputerOS
        '
        Me.GC_ComputerOS.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_ComputerOS.AppearanceCell.Options.UseFont = True
        Me.GC_ComputerOS.Caption = "Operating System"
        Me.GC_ComputerOS.FieldName = "OS"
        Me.GC_ComputerOS.MinWidth = 27
        Me.GC_ComputerOS.Name = "GC_ComputerOS"
        Me.GC_ComputerOS.OptionsColumn.AllowEdit = False
        Me.GC_ComputerOS.OptionsColumn.AllowFocus = False
        Me.GC_ComputerOS.OptionsColumn.ReadOnly = True
        Me.GC_ComputerOS.Width = 128
        '
        'GC_SyncType
        '
        Me.GC_SyncType.Caption = "Sync Type"
        Me.GC_SyncType.FieldName = "SyncType"
        Me.GC_SyncType.MinWidth = 27
        Me.GC_SyncType.Name = "GC_SyncType"
        Me.GC_SyncType.OptionsColumn.AllowEdit = False
        Me.GC_SyncType.OptionsColumn.AllowFocus = False
        Me.GC_SyncType.OptionsColumn.AllowShowHide = False
        Me.GC_SyncType.OptionsColumn.ShowInCustomizationForm = False
        Me.GC_SyncType.OptionsColumn.ShowInExpressionEditor = False
        Me.GC_SyncType.Visible = True
        Me.GC_SyncType.VisibleIndex = 7
        Me.GC_SyncType.Width = 100
        '
        'RepositoryItemToggleSwitch1
        '
        Me.RepositoryItemToggleSwitch1.AutoHeight = False
        Me.RepositoryItemToggleSwitch1.AutoWidth = True
        Me.RepositoryItemToggleSwitch1.LookAndFeel.SkinName = "Office 2013"
        Me.RepositoryItemToggleSwitch1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.RepositoryItemToggleSwitch1.Name = "RepositoryItemToggleSwitch1"
        Me.RepositoryItemToggleSwitch1.OffText = "Off"
        Me.RepositoryItemToggleSwitch1.OnText = "On"
        '
        'PC_Content
        '
        Me.PC_Content.Appearance.BackColor = System.Drawing.Color.White
        Me.PC_Content.Appearance.Options.UseBackColor = True
        Me.PC_Content.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PC_Content.Controls.Add(Me.PC_Grid)
        Me.PC_Content.Controls.Add(Me.barDockControlLeft)
        Me.PC_Content.Controls.Add(Me.barDockControlRight)
        Me.PC_Content.Controls.Add(Me.barDockControlBottom)
        Me.PC_Content.Controls.Add(Me.barDockControlTop)
        Me.PC_Content.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Content.Location = New System.Drawing.Point(0, 0)
        Me.PC_Content.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Content.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Content.Margin = New System.Windows.Forms.Padding(4)
        Me.PC_Content.Name = "PC_Content"
        Me.PC_Content.Padding = New System.Windows.Forms.Padding(7, 6, 7, 0)
        Me.PC_Content.Size = New System.Drawing.Size(1194, 699)
        Me.PC_Content.TabIndex = 8
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(7, 6)
        Me.barDockControlLeft.Manager = Me.BM
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 664)
        '
        'BM
        '
        Me.BM.AllowCustomization = False
        Me.BM.AllowMoveBarOnToolbar = False
        Me.BM.AllowQuickCustomization = False
        Me.BM.AllowShowToolbarsPopup = False
        Me.BM.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.BAR_FILTER})
        Me.BM.Controller = Me.BDC
        Me.BM.DockControls.Add(Me.barDockControlTop)
        Me.BM.DockControls.Add(Me.barDockControlBottom)
        Me.BM.DockControls.Add(Me.barDockControlLeft)
        Me.BM.DockControls.Add(Me.barDockControlRight)
        Me.BM.Form = Me.PC_Content
        Me.BM.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BSI_Filters, Me.BBI_ClearFilters})
        Me.BM.MaxItemId = 13
        Me.BM.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.ri_OnDemand})
        '
        'BAR_FILTER
        '
        Me.BAR_FILTER.BarName = "Status bar"
        Me.BAR_FILTER.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.BAR_FILTER.DockCol = 0
        Me.BAR_FILTER.DockRow = 0
        Me.BAR_FILTER.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.BAR_FILTER.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BSI_Filters, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_ClearFilters)})
        Me.BAR_FILTER.OptionsBar.AllowQuickCustomization = False
        Me.BAR_FILTER.OptionsBar.DrawBorder = False
        Me.BAR_FILTER.OptionsBar.DrawDragBorder = False
        Me.BAR_FILTER.OptionsBar.UseWholeRow = True
        Me.BAR_FILTER.Text = "Status bar"
        '
        'BSI_Filters
        '
        Me.BSI_Filters.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BSI_Filters.AllowRightClickInMenu = False
        Me.BSI_Filters.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BSI_Filters.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BSI_Filters.Caption = "No Filters Applied"
        Me.BSI_Filters.Id = 2
        Me.BSI_Filters.Name = "BSI_Filters"
        Me.BSI_Filters.Size = New System.Drawing.Size(32, 0)
        Me.BSI_Filters.TextAlignment = System.Drawing.StringAlignment.Center
        Me.BSI_Filters.Width = 32
        '
        'BBI_ClearFilters
        '
        Me.BBI_ClearFilters.Caption = "Clear All Filters"
        Me.BBI_ClearFilters.Id = 3
        Me.BBI_ClearFilters.Name = "BBI_ClearFilters"
        '
        'BDC
        '
        Me.BDC.LookAndFeel.SkinName = "Office 2013"
        Me.BDC.LookAndFeel.UseDefaultLookAndFeel = False
        Me.BDC.PropertiesBar.AllowLinkLighting = False
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(7, 6)
        Me.barDockControlTop.Manager = Me.BM
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1180, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(7, 670)
        Me.barDockControlBottom.Manager = Me.BM
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1180, 29)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1187, 6)
        Me.barDockControlRight.Manager = Me.BM
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 664)
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'ri_OnDemand
        '
        Me.ri_OnDemand.AllowMultiSelect = True
        Me.ri_OnDemand.AutoHeight = False
        Me.ri_OnDemand.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.OK)})
        Me.ri_OnDemand.DropDownRows = 10
        Me.ri_OnDemand.IncrementalSearch = True
        Me.ri_OnDemand.LookAndFeel.SkinName = "Office 2013 Light Gray"
        Me.ri_OnDemand.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ri_OnDemand.Name = "ri_OnDemand"
        Me.ri_OnDemand.NullText = "Select Application(s)"
        Me.ri_OnDemand.NullValuePrompt = "Select Application(s)"
        Me.ri_OnDemand.SelectAllItemVisible = False
        '
        'NBC_Filter
        '
        Me.NBC_Filter.ActiveGroup = Me.NBG_Clients
        Me.NBC_Filter.AllowDrop = False
        Me.NBC_Filter.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NBC_Filter.Dock = System.Windows.Forms.DockStyle.Right
        Me.NBC_Filter.DragDropFlags = DevExpress.XtraNavBar.NavBarDragDrop.None
        Me.NBC_Filter.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NBG_Clients, Me.NBG_Locations, Me.NBG_SearchFolders, Me.NBG_Searches, Me.NBG_Groups})
        Me.NBC_Filter.LinkSelectionMode = DevExpress.XtraNavBar.LinkSelectionModeType.OneInControl
        Me.NBC_Filter.Location = New System.Drawing.Point(1194, 0)
        Me.NBC_Filter.LookAndFeel.SkinName = "Office 2013"
        Me.NBC_Filter.LookAndFeel.UseDefaultLookAndFeel = False
        Me.NBC_Filter.Margin = New System.Windows.Forms.Padding(0)
        Me.NBC_Filter.Name = "NBC_Filter"
        Me.NBC_Filter.NavigationPaneMaxVisibleGroups = 0
        Me.NBC_Filter.OptionsNavPane.ExpandButtonMode = DevExpress.Utils.Controls.ExpandButtonMode.Inverted
        Me.NBC_Filter.OptionsNavPane.ExpandedWidth = 267
        Me.NBC_Filter.OptionsNavPane.ShowExpandButton = False
        Me.NBC_Filter.OptionsNavPane.ShowOverflowButton = False
        Me.NBC_Filter.OptionsNavPane.ShowSplitter = False
        Me.NBC_Filter.PaintStyleKind = DevExpress.XtraNavBar.NavBarViewKind.NavigationPane
        Me.NBC_Filter.Size = New System.Drawing.Size(267, 699)
        Me.NBC_Filter.TabIndex = 7
        Me.NBC_Filter.Text = "NBC"
        '
        'NBG_Clients
        '
        Me.NBG_Clients.Caption = "Clients"
        Me.NBG_Clients.Expanded = True
        Me.NBG_Clients.Name = "NBG_Clients"
        Me.NBG_Clients.SelectedLinkIndex = 0
        Me.NBG_Clients.Tag = "Client"
        '
        'NBG_Locations
        '
        Me.NBG_Locations.Caption = "Locations"
        Me.NBG_Locations.Name = "NBG_Locations"
        Me.NBG_Locations.Tag = "Location"
        Me.NBG_Locations.Visible = False
        '
        'NBG_SearchFolders
        '
        Me.NBG_SearchFolders.Caption = "Search Folders"
        Me.NBG_SearchFolders.Name = "NBG_SearchFolders"
        Me.NBG_SearchFolders.Tag = "SearchFolder"
        Me.NBG_SearchFolders.Visible = False
        '
        'NBG_Searches
        '
        Me.NBG_Searches.Caption = "Searches"
        Me.NBG_Searches.Name = "NBG_Searches"
        Me.NBG_Searches.SelectedLinkIndex = 0
        Me.NBG_Searches.Tag = "Search"
        Me.NBG_Searches.Visible = False
        '
        'NBG_Groups
        '
        Me.NBG_Groups.Caption = "Groups"
        Me.NBG_Groups.Name = "NBG_Groups"
        Me.NBG_Groups.Visible = False
        '
        'ucManualDeployment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PC_Content)
        Me.Controls.Add(Me.NBC_Filter)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucManualDeployment"
        Me.Size = New System.Drawing.Size(1461, 699)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Grid.ResumeLayout(False)
        CType(Me.GC_ManualDeployment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_ManualDeployment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Content.ResumeLayout(False)
        Me.PC_Content.PerformLayout()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ri_OnDemand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NBC_Filter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PC_Grid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GC_ManualDeployment As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_ManualDeployment As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GC_ComputerID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_Client As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_Location As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_Computer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_MachineType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_OnlineState As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_ComputerOS As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PC_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents NBC_Filter As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents NBG_Clients As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NBG_Locations As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NBG_SearchFolders As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NBG_Searches As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NBG_Groups As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents BW_LoadData As System.ComponentModel.BackgroundWorker
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BM As DevExpress.XtraBars.BarManager
    Friend WithEvents BAR_FILTER As DevExpress.XtraBars.Bar
    Friend WithEvents BSI_Filters As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BBI_ClearFilters As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ri_OnDemand As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BDC As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents SSM As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents GC_Installed As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemToggleSwitch1 As DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch
    Friend WithEvents GC_InstallState As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_SyncType As DevExpress.XtraGrid.Columns.GridColumn

End Class
