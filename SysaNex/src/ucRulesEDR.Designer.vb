<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRulesEDR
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
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Me.GV_Rules_Companies = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GCO_Companies_CompanyName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_Rules_EDR = New DevExpress.XtraGrid.GridControl()
        Me.GV_Rules_EDR = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GCO_Rule_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GCO_Rule_Name = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GCO_Rule_Status = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GCO_Rule_LastModified = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.riCheckbox = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.BW = New System.ComponentModel.BackgroundWorker()
        Me.SSM = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(Global.SysaNex.WaitForm1), True, True, GetType(System.Windows.Forms.UserControl))
        Me.rcRuleTypes = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.BDC = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.rpDetection = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.rpExclusion = New DevExpress.XtraBars.Ribbon.RibbonPage()
        CType(Me.GV_Rules_Companies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GC_Rules_EDR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_Rules_EDR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riCheckbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcRuleTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GV_Rules_Companies
        '
        Me.GV_Rules_Companies.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GCO_Companies_CompanyName})
        Me.GV_Rules_Companies.GridControl = Me.GC_Rules_EDR
        Me.GV_Rules_Companies.Name = "GV_Rules_Companies"
        Me.GV_Rules_Companies.OptionsDetail.ShowDetailTabs = False
        Me.GV_Rules_Companies.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_Rules_Companies.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_Rules_Companies.OptionsSelection.UseIndicatorForSelection = False
        Me.GV_Rules_Companies.OptionsView.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowForFocusedRow
        Me.GV_Rules_Companies.OptionsView.ShowColumnHeaders = False
        Me.GV_Rules_Companies.OptionsView.ShowGroupPanel = False
        Me.GV_Rules_Companies.OptionsView.ShowIndicator = False
        '
        'GCO_Companies_CompanyName
        '
        Me.GCO_Companies_CompanyName.Caption = "Associated Companies"
        Me.GCO_Companies_CompanyName.FieldName = "clientName"
        Me.GCO_Companies_CompanyName.Name = "GCO_Companies_CompanyName"
        Me.GCO_Companies_CompanyName.OptionsColumn.AllowEdit = False
        Me.GCO_Companies_CompanyName.OptionsColumn.AllowFocus = False
        Me.GCO_Companies_CompanyName.OptionsColumn.ReadOnly = True
        Me.GCO_Companies_CompanyName.Visible = True
        Me.GCO_Companies_CompanyName.VisibleIndex = 0
        '
        'GC_Rules_EDR
        '
        Me.GC_Rules_EDR.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GridLevelNode1.LevelTemplate = Me.GV_Rules_Companies
        GridLevelNode1.RelationName = "RuleMappings"
        Me.GC_Rules_EDR.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.GC_Rules_EDR.Location = New System.Drawing.Point(5, 32)
        Me.GC_Rules_EDR.LookAndFeel.SkinName = "Office 2013"
        Me.GC_Rules_EDR.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_Rules_EDR.MainView = Me.GV_Rules_EDR
        Me.GC_Rules_EDR.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_Rules_EDR.Name = "GC_Rules_EDR"
        Me.GC_Rules_EDR.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.riCheckbox})
        Me.GC_Rules_EDR.Size = New System.Drawing.Size(1077, 613)
        Me.GC_Rules_EDR.TabIndex = 15
        Me.GC_Rules_EDR.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_Rules_EDR, Me.GV_Rules_Companies})
        '
        'GV_Rules_EDR
        '
        Me.GV_Rules_EDR.Appearance.Empty.BackColor = System.Drawing.Color.Transparent
        Me.GV_Rules_EDR.Appearance.Empty.Options.UseBackColor = True
        Me.GV_Rules_EDR.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_Rules_EDR.Appearance.FocusedCell.BackColor = System.Drawing.Color.Transparent
        Me.GV_Rules_EDR.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GV_Rules_EDR.Appearance.FocusedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_Rules_EDR.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GV_Rules_EDR.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_Rules_EDR.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_Rules_EDR.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_Rules_EDR.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GCO_Rule_ID, Me.GCO_Rule_Name, Me.GCO_Rule_Status, Me.GCO_Rule_LastModified})
        Me.GV_Rules_EDR.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GV_Rules_EDR.GridControl = Me.GC_Rules_EDR
        Me.GV_Rules_EDR.GroupFormat = "[#image]{1} {2}"
        Me.GV_Rules_EDR.Name = "GV_Rules_EDR"
        Me.GV_Rules_EDR.OptionsBehavior.AutoExpandAllGroups = True
        Me.GV_Rules_EDR.OptionsBehavior.Editable = False
        Me.GV_Rules_EDR.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.Click
        Me.GV_Rules_EDR.OptionsDetail.AllowOnlyOneMasterRowExpanded = True
        Me.GV_Rules_EDR.OptionsDetail.DetailMode = DevExpress.XtraGrid.Views.Grid.DetailMode.Embedded
        Me.GV_Rules_EDR.OptionsDetail.ShowDetailTabs = False
        Me.GV_Rules_EDR.OptionsDetail.SmartDetailHeight = True
        Me.GV_Rules_EDR.OptionsMenu.EnableColumnMenu = False
        Me.GV_Rules_EDR.OptionsMenu.EnableFooterMenu = False
        Me.GV_Rules_EDR.OptionsMenu.EnableGroupPanelMenu = False
        Me.GV_Rules_EDR.OptionsMenu.ShowAutoFilterRowItem = False
        Me.GV_Rules_EDR.OptionsSelection.CheckBoxSelectorColumnWidth = 35
        Me.GV_Rules_EDR.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_Rules_EDR.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_Rules_EDR.OptionsSelection.EnableAppearanceHideSelection = False
        Me.GV_Rules_EDR.OptionsSelection.MultiSelect = True
        Me.GV_Rules_EDR.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GV_Rules_EDR.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_Rules_EDR.OptionsSelection.ShowCheckBoxSelectorInGroupRow = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_Rules_EDR.OptionsSelection.ShowCheckBoxSelectorInPrintExport = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_Rules_EDR.OptionsSelection.UseIndicatorForSelection = False
        Me.GV_Rules_EDR.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_Rules_EDR.OptionsView.EnableAppearanceOddRow = True
        Me.GV_Rules_EDR.OptionsView.GroupDrawMode = DevExpress.XtraGrid.Views.Grid.GroupDrawMode.Office
        Me.GV_Rules_EDR.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.ShowAlways
        Me.GV_Rules_EDR.OptionsView.ShowGroupedColumns = True
        Me.GV_Rules_EDR.OptionsView.ShowGroupPanel = False
        Me.GV_Rules_EDR.OptionsView.ShowIndicator = False
        Me.GV_Rules_EDR.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_Rules_EDR.OptionsView.WaitAnimationOptions = DevExpress.XtraEditors.WaitAnimationOptions.Panel
        Me.GV_Rules_EDR.RowHeight = 25
        '
        'GCO_Rule_ID
        '
        Me.GCO_Rule_ID.Caption = "Rule ID"
        Me.GCO_Rule_ID.FieldName = "ruleId"
        Me.GCO_Rule_ID.Name = "GCO_Rule_ID"
        Me.GCO_Rule_ID.OptionsColumn.AllowEdit = False
        Me.GCO_Rule_ID.OptionsColumn.AllowShowHide = False
        '
        'GCO_Rule_Name
        '
        Me.GCO_Rule_Name.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_Rule_Name.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_Rule_Name.Caption = "Rule Name"
        Me.GCO_Rule_Name.FieldName = "name"
        Me.GCO_Rule_Name.Name = "GCO_Rule_Name"
        Me.GCO_Rule_Name.OptionsColumn.AllowEdit = False
        Me.GCO_Rule_Name.OptionsColumn.AllowFocus = False
        Me.GCO_Rule_Name.Visible = True
        Me.GCO_Rule_Name.VisibleIndex = 1
        Me.GCO_Rule_Name.Width = 144
        '
        'GCO_Rule_Status
        '
        Me.GCO_Rule_Status.Caption = "Status"
        Me.GCO_Rule_Status.FieldName = "status"
        Me.GCO_Rule_Status.Name = "GCO_Rule_Status"
        Me.GCO_Rule_Status.Visible = True
        Me.GCO_Rule_Status.VisibleIndex = 2
        '
        'GCO_Rule_LastModified
        '
        Me.GCO_Rule_LastModified.Caption = "Last Modified"
        Me.GCO_Rule_LastModified.DisplayFormat.FormatString = "g"
        Me.GCO_Rule_LastModified.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GCO_Rule_LastModified.FieldName = "dateModified"
        Me.GCO_Rule_LastModified.Name = "GCO_Rule_LastModified"
        Me.GCO_Rule_LastModified.Visible = True
        Me.GCO_Rule_LastModified.VisibleIndex = 3
        '
        'riCheckbox
        '
        Me.riCheckbox.AllowFocused = False
        Me.riCheckbox.AutoHeight = False
        Me.riCheckbox.LookAndFeel.SkinName = "Office 2013"
        Me.riCheckbox.LookAndFeel.UseDefaultLookAndFeel = False
        Me.riCheckbox.Name = "riCheckbox"
        Me.riCheckbox.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.riCheckbox.ValueChecked = 1
        Me.riCheckbox.ValueUnchecked = 0
        '
        'rcRuleTypes
        '
        Me.rcRuleTypes.AllowMinimizeRibbon = False
        Me.rcRuleTypes.BackColor = System.Drawing.Color.White
        Me.rcRuleTypes.CommandLayout = DevExpress.XtraBars.Ribbon.CommandLayout.Simplified
        Me.rcRuleTypes.Controller = Me.BDC
        Me.rcRuleTypes.Dock = System.Windows.Forms.DockStyle.None
        Me.rcRuleTypes.DrawGroupCaptions = DevExpress.Utils.DefaultBoolean.[False]
        Me.rcRuleTypes.DrawGroupsBorderMode = DevExpress.Utils.DefaultBoolean.[True]
        Me.rcRuleTypes.ExpandCollapseItem.Id = 0
        Me.rcRuleTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rcRuleTypes.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.rcRuleTypes.ExpandCollapseItem, Me.rcRuleTypes.SearchEditItem})
        Me.rcRuleTypes.Location = New System.Drawing.Point(5, 2)
        Me.rcRuleTypes.MaxItemId = 2
        Me.rcRuleTypes.Name = "rcRuleTypes"
        Me.rcRuleTypes.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.rpDetection, Me.rpExclusion})
        Me.rcRuleTypes.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.MacOffice
        Me.rcRuleTypes.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[True]
        Me.rcRuleTypes.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.[True]
        Me.rcRuleTypes.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.[True]
        Me.rcRuleTypes.ShowMoreCommandsButton = DevExpress.Utils.DefaultBoolean.[True]
        Me.rcRuleTypes.ShowQatLocationSelector = False
        Me.rcRuleTypes.ShowToolbarCustomizeItem = False
        Me.rcRuleTypes.Size = New System.Drawing.Size(310, 51)
        Me.rcRuleTypes.Toolbar.ShowCustomizeItem = False
        Me.rcRuleTypes.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        Me.BDC.LookAndFeel.SkinName = "Office 2019 White"
        Me.BDC.LookAndFeel.UseDefaultLookAndFeel = False
        Me.BDC.PropertiesBar.AllowLinkLighting = False
        '
        'rpDetection
        '
        Me.rpDetection.Name = "rpDetection"
        Me.rpDetection.Text = "Detection"
        '
        'rpExclusion
        '
        Me.rpExclusion.Name = "rpExclusion"
        Me.rpExclusion.Text = "Exclusion"
        '
        'ucRulesEDR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GC_Rules_EDR)
        Me.Controls.Add(Me.rcRuleTypes)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucRulesEDR"
        Me.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.Size = New System.Drawing.Size(1087, 650)
        CType(Me.GV_Rules_Companies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GC_Rules_EDR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_Rules_EDR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riCheckbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcRuleTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GC_Rules_EDR As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_Rules_EDR As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GCO_Rule_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_Rule_Name As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents riCheckbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GCO_Rule_Status As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_Rule_LastModified As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BW As ComponentModel.BackgroundWorker
    Friend WithEvents SSM As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents GV_Rules_Companies As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GCO_Companies_CompanyName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents rcRuleTypes As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents rpDetection As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpExclusion As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents BDC As DevExpress.XtraBars.BarAndDockingController
End Class
