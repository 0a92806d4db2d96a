Partial Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim EditorButtonImageOptions5 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        '
        'CE_PUSH_MODULE_AE
        '
        Me.CE_PUSH_MODULE_AE.Name = "CE_PUSH_MODULE_AE"
        Me.CE_PUSH_MODULE_AE.Properties.AllowFocused = False
        Me.CE_PUSH_MODULE_AE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte), True)
        Me.CE_PUSH_MODULE_AE.Properties.Appearance.Options.UseFont = True
        Me.CE_PUSH_MODULE_AE.Properties.Caption = "Advanced Anti-Exploit"
        Me.CE_PUSH_MODULE_AE.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.CE_PUSH_MODULE_AE.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CE_PUSH_MODULE_AE.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_PUSH_MODULE_AE.Properties.ValueChecked = 1
        Me.CE_PUSH_MODULE_AE.Properties.ValueUnchecked = 0
        Me.CE_PUSH_MODULE_AE.Size = New System.Drawing.Size(219, 21)
        Me.CE_PUSH_MODULE_AE.TabIndex = 72
        Me.CE_PUSH_MODULE_AE.Tag = "PUSHTEST"
        '
        'pnlAlertsSettingsHeader
        '
        Me.pnlAlertsSettingsHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlAlertsSettingsHeader.Controls.Add(Me.LabelControl20)
        Me.pnlAlertsSettingsHeader.Controls.Add(Me.LabelControl13)
        Me.pnlAlertsSettingsHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAlertsSettingsHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlAlertsSettingsHeader.Name = "pnlAlertsSettingsHeader"
        Me.pnlAlertsSettingsHeader.Size = New System.Drawing.Size(876, 40)
        Me.pnlAlertsSettingsHeader.TabIndex = 80
        '
        'LabelControl20
        '
        Me.LabelControl20.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LabelControl20.Appearance.Options.UseFont = True
        Me.LabelControl20.Appearance.Options.UseTextOptions = True
        Me.LabelControl20.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl20.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.LabelControl20.Location = New System.Drawing.Point(727, 12)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(91, 16)
        Me.LabelControl20.TabIndex = 88
        Me.LabelControl20.Text = "Current Threats"
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LabelControl13.Appearance.Options.UseFont = True
        Me.LabelControl13.Appearance.Options.UseTextOptions = True
        Me.LabelControl13.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl13.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.LabelControl13.Location = New System.Drawing.Point(419, 12)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(91, 16)
        Me.LabelControl13.TabIndex = 87
        Me.LabelControl13.Text = "Blocked Threats"
        '
        'LabelControl16
        '
        Me.LabelControl16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl16.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl16.Appearance.Options.UseFont = True
        Me.LabelControl16.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl16.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl16.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LabelControl16.LineVisible = True
        Me.LabelControl16.Location = New System.Drawing.Point(3, 6)
        Me.LabelControl16.LookAndFeel.SkinName = "Office 2013"
        Me.LabelControl16.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(897, 21)
        Me.LabelControl16.TabIndex = 63
        Me.LabelControl16.Text = "Alert Settings"
        '
        'lbl_API_PushAccessError
        '
        Me.lbl_API_PushAccessError.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_API_PushAccessError.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lbl_API_PushAccessError.Appearance.Options.UseFont = True
        Me.lbl_API_PushAccessError.Appearance.Options.UseForeColor = True
        Me.lbl_API_PushAccessError.Appearance.Options.UseTextOptions = True
        Me.lbl_API_PushAccessError.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbl_API_PushAccessError.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lbl_API_PushAccessError.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_API_PushAccessError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_API_PushAccessError.Location = New System.Drawing.Point(0, 0)
        Me.lbl_API_PushAccessError.LookAndFeel.SkinName = "Office 2013"
        Me.lbl_API_PushAccessError.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lbl_API_PushAccessError.Name = "lbl_API_PushAccessError"
        Me.lbl_API_PushAccessError.Size = New System.Drawing.Size(886, 552)
        Me.lbl_API_PushAccessError.TabIndex = 90
        Me.lbl_API_PushAccessError.Text = "The API Key specified does not have access to 'Event Push Service API' please upd" &
    "ate the API Key permissions within BridaTix."
        Me.lbl_API_PushAccessError.Visible = False
        '
        'XTP_ClientMapping
        '
        Me.XTP_ClientMapping.Controls.Add(Me.LabelControl12)
        Me.XTP_ClientMapping.Controls.Add(Me.GC_ClientMapping)
        Me.XTP_ClientMapping.Name = "XTP_ClientMapping"
        Me.XTP_ClientMapping.Padding = New System.Windows.Forms.Padding(5)
        Me.XTP_ClientMapping.Size = New System.Drawing.Size(886, 552)
        Me.XTP_ClientMapping.Tag = "Client Mapping"
        Me.XTP_ClientMapping.Text = "Client Mapping"
        '
        'LabelControl12
        '
        Me.LabelControl12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl12.Appearance.ForeColor = System.Drawing.Color.DarkOrange
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Appearance.Options.UseForeColor = True
        Me.LabelControl12.Appearance.Options.UseTextOptions = True
        Me.LabelControl12.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl12.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.LabelControl12.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl12.Enabled = False
        Me.LabelControl12.Location = New System.Drawing.Point(3, 394)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(890, 28)
        Me.LabelControl12.TabIndex = 79
        Me.LabelControl12.Tag = ""
        Me.LabelControl12.Text = "Company Names in BridaTix are required to be unique and a randomly generated i" &
    "dentifier may be automatically appended to the Company Name within the GravityZo" &
    "ne console."
        '
        'GC_ClientMapping
        '
        Me.GC_ClientMapping.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GridLevelNode1.RelationName = "Level1"
        Me.GC_ClientMapping.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.GC_ClientMapping.Location = New System.Drawing.Point(5, 5)
        Me.GC_ClientMapping.LookAndFeel.SkinName = "Office 2013"
        Me.GC_ClientMapping.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_ClientMapping.MainView = Me.GV_ClientMapping
        Me.GC_ClientMapping.Name = "GC_ClientMapping"
        Me.GC_ClientMapping.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rep_lue_BDCustomers, Me.rep_ce_CreateGroups})
        Me.GC_ClientMapping.Size = New System.Drawing.Size(890, 383)
        Me.GC_ClientMapping.TabIndex = 2
        Me.GC_ClientMapping.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_ClientMapping})
        '
        'GV_ClientMapping
        '
        Me.GV_ClientMapping.Appearance.FocusedCell.BackColor = System.Drawing.Color.Transparent
        Me.GV_ClientMapping.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GV_ClientMapping.Appearance.FocusedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_ClientMapping.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GV_ClientMapping.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_ClientMapping.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.GV_ClientMapping.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_ClientMapping.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_ClientMapping.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.GV_ClientMapping.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GCO_CWAClientID, Me.GCO_CWAClient, Me.GCO_BDCustomer, Me.GCO_CreateLocationGroups})
        Me.GV_ClientMapping.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GV_ClientMapping.GridControl = Me.GC_ClientMapping
        Me.GV_ClientMapping.Name = "GV_ClientMapping"
        Me.GV_ClientMapping.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_ClientMapping.OptionsView.EnableAppearanceOddRow = True
        Me.GV_ClientMapping.OptionsView.ShowGroupPanel = False
        Me.GV_ClientMapping.OptionsView.ShowIndicator = False
        Me.GV_ClientMapping.RowHeight = 25
        Me.GV_ClientMapping.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.GCO_CWAClient, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'GCO_CWAClientID
        '
        Me.GCO_CWAClientID.Caption = "ConnectWise Automate ClientID"
        Me.GCO_CWAClientID.FieldName = "ClientID"
        Me.GCO_CWAClientID.Name = "GCO_CWAClientID"
        Me.GCO_CWAClientID.OptionsColumn.ReadOnly = True
        '
        'GCO_CWAClient
        '
        Me.GCO_CWAClient.Caption = "ConnectWise Automate Client"
        Me.GCO_CWAClient.FieldName = "Name"
        Me.GCO_CWAClient.Name = "GCO_CWAClient"
        Me.GCO_CWAClient.OptionsColumn.AllowEdit = False
        Me.GCO_CWAClient.OptionsColumn.AllowFocus = False
        Me.GCO_CWAClient.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.GCO_CWAClient.OptionsColumn.AllowMove = False
        Me.GCO_CWAClient.OptionsColumn.AllowShowHide = False
        Me.GCO_CWAClient.OptionsColumn.ReadOnly = True
        Me.GCO_CWAClient.OptionsColumn.ShowInCustomizationForm = False
        Me.GCO_CWAClient.OptionsColumn.ShowInExpressionEditor = False
        Me.GCO_CWAClient.Visible = True
        Me.GCO_CWAClient.VisibleIndex = 0
        '
        'GCO_BDCustomer
        '
        Me.GCO_BDCustomer.Caption = "Ixrotix BridaTix Company"
        Me.GCO_BDCustomer.ColumnEdit = Me.rep_lue_BDCustomers
        Me.GCO_BDCustomer.FieldName = "BDCustomerID"
        Me.GCO_BDCustomer.Name = "GCO_BDCustomer"
        Me.GCO_BDCustomer.Visible = True
        Me.GCO_BDCustomer.VisibleIndex = 1
        '
        'rep_lue_BDCustomers
        '
        Me.rep_lue_BDCustomers.AutoHeight = False
        Me.rep_lue_BDCustomers.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.rep_lue_BDCustomers.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("BDCustomerID", "Ixrotix BridaTix CustomerID", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("BDCustomerName", "Ixrotix BridaTix Customer", 20, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.Ascending, DevExpress.Utils.DefaultBoolean.[Default])})
        Me.rep_lue_BDCustomers.HideSelection = False
        Me.rep_lue_BDCustomers.ImmediatePopup = True
        Me.rep_lue_BDCustomers.LookAndFeel.SkinName = "Office 2013"
        Me.rep_lue_BDCustomers.LookAndFeel.UseDefaultLookAndFeel = False
        Me.rep_lue_BDCustomers.Name = "rep_lue_BDCustomers"
        Me.rep_lue_BDCustomers.NullText = "No Companies found in Ixrotix BridaTix"
        Me.rep_lue_BDCustomers.NullValuePrompt = "No Companies found in Ixrotix BridaTix"
        Me.rep_lue_BDCustomers.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup
        Me.rep_lue_BDCustomers.ShowHeader = False
        Me.rep_lue_BDCustomers.ThrowExceptionOnInvalidLookUpEditValueType = True
        '
        'GCO_CreateLocationGroups
        '
        Me.GCO_CreateLocationGroups.Caption = "Create Location based Groups in BridaTix"
        Me.GCO_CreateLocationGroups.ColumnEdit = Me.rep_ce_CreateGroups
        Me.GCO_CreateLocationGroups.FieldName = "createGroups"
        Me.GCO_CreateLocationGroups.Name = "GCO_CreateLocationGroups"
        Me.GCO_CreateLocationGroups.Visible = True
        Me.GCO_CreateLocationGroups.VisibleIndex = 2
        '
        'rep_ce_CreateGroups
        '
        Me.rep_ce_CreateGroups.AutoHeight = False
        Me.rep_ce_CreateGroups.LookAndFeel.SkinName = "Office 2013"
        Me.rep_ce_CreateGroups.LookAndFeel.UseDefaultLookAndFeel = False
        Me.rep_ce_CreateGroups.Name = "rep_ce_CreateGroups"
        Me.rep_ce_CreateGroups.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.rep_ce_CreateGroups.ValueChecked = 1
        Me.rep_ce_CreateGroups.ValueUnchecked = 0
        '
        'XTP_ClientEvents
        '
        Me.XTP_ClientEvents.Controls.Add(Me.GC_ClientEvents)
        Me.XTP_ClientEvents.Name = "XTP_ClientEvents"
        Me.XTP_ClientEvents.Size = New System.Drawing.Size(886, 552)
        Me.XTP_ClientEvents.Tag = "Client Events"
        Me.XTP_ClientEvents.Text = "Client Events"
        '
        'GC_ClientEvents
        '
        Me.GC_ClientEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_ClientEvents.Location = New System.Drawing.Point(0, 0)
        Me.GC_ClientEvents.MainView = Me.GV_ClientEvents
        Me.GC_ClientEvents.MenuManager = Me.BM
        Me.GC_ClientEvents.Name = "GC_ClientEvents"
        Me.GC_ClientEvents.Size = New System.Drawing.Size(886, 552)
        Me.GC_ClientEvents.TabIndex = 0
        Me.GC_ClientEvents.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_ClientEvents})
        '
        'GV_ClientEvents
        '
        Me.GV_ClientEvents.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.EventId, Me.EventType, Me.SourceName, Me.DestinationName, Me.Children, Me.GeneratedAt})
        Me.GV_ClientEvents.GridControl = Me.GC_ClientEvents
        Me.GV_ClientEvents.Name = "GV_ClientEvents"
        Me.GV_ClientEvents.OptionsSelection.CheckBoxSelectorColumnWidth = 40
        Me.GV_ClientEvents.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_ClientEvents.OptionsSelection.EnableAppearanceHideSelection = False
        Me.GV_ClientEvents.OptionsSelection.MultiSelect = True
        Me.GV_ClientEvents.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GV_ClientEvents.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ClientEvents.OptionsSelection.ShowCheckBoxSelectorInGroupRow = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ClientEvents.OptionsSelection.ShowCheckBoxSelectorInPrintExport = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ClientEvents.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_ClientEvents.OptionsView.EnableAppearanceOddRow = True
        Me.GV_ClientEvents.OptionsView.ShowGroupPanel = False
        Me.GV_ClientEvents.OptionsView.ShowIndicator = False
        '
        'EventId
        '
        Me.EventId.Caption = "EventId"
        Me.EventId.FieldName = "EventId"
        Me.EventId.Name = "EventId"
        Me.EventId.OptionsColumn.AllowEdit = False
        Me.EventId.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.EventId.OptionsColumn.ReadOnly = True
        '
        'EventType
        '
        Me.EventType.Caption = "Event Type"
        Me.EventType.FieldName = "EventType"
        Me.EventType.Name = "EventType"
        Me.EventType.OptionsColumn.AllowEdit = False
        Me.EventType.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.EventType.Visible = True
        Me.EventType.VisibleIndex = 1
        '
        'SourceName
        '
        Me.SourceName.Caption = "Source Name"
        Me.SourceName.FieldName = "SourceName"
        Me.SourceName.Name = "SourceName"
        Me.SourceName.OptionsColumn.AllowEdit = False
        Me.SourceName.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.SourceName.Visible = True
        Me.SourceName.VisibleIndex = 2
        '
        'DestinationName
        '
        Me.DestinationName.Caption = "Destination Name"
        Me.DestinationName.FieldName = "DestinationName"
        Me.DestinationName.Name = "DestinationName"
        Me.DestinationName.OptionsColumn.AllowEdit = False
        Me.DestinationName.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.DestinationName.Visible = True
        Me.DestinationName.VisibleIndex = 3
        '
        'Children
        '
        Me.Children.Caption = "Children"
        Me.Children.FieldName = "Children"
        Me.Children.Name = "Children"
        Me.Children.OptionsColumn.AllowEdit = False
        Me.Children.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.Children.Visible = True
        Me.Children.VisibleIndex = 4
        '
        'GeneratedAt
        '
        Me.GeneratedAt.Caption = "Generated At"
        Me.GeneratedAt.FieldName = "GeneratedAt"
        Me.GeneratedAt.Name = "GeneratedAt"
        Me.GeneratedAt.OptionsColumn.AllowEdit = False
        Me.GeneratedAt.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.GeneratedAt.Visible = True
        Me.GeneratedAt.VisibleIndex = 5
        '
        'XTP_ClientAddons
        '
        Me.XTP_ClientAddons.Controls.Add(Me.lcProductHeader)
        Me.XTP_ClientAddons.Controls.Add(Me.lueProductType)
        Me.XTP_ClientAddons.Controls.Add(Me.GC_ClientSubscriptions)
        Me.XTP_ClientAddons.Name = "XTP_ClientAddons"
        Me.XTP_ClientAddons.Padding = New System.Windows.Forms.Padding(0, 5, 5, 5)
        Me.XTP_ClientAddons.Size = New System.Drawing.Size(886, 552)
        Me.XTP_ClientAddons.Tag = "Client Subscriptions"
        Me.XTP_ClientAddons.Text = "Client Subscriptions"
        '
        'lcProductHeader
        '
        Me.lcProductHeader.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcProductHeader.Appearance.Options.UseFont = True
        Me.lcProductHeader.Appearance.Options.UseTextOptions = True
        Me.lcProductHeader.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lcProductHeader.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcProductHeader.Location = New System.Drawing.Point(5, 8)
        Me.lcProductHeader.Name = "lcProductHeader"
        Me.lcProductHeader.Size = New System.Drawing.Size(166, 16)
        Me.lcProductHeader.TabIndex = 83
        Me.lcProductHeader.Text = "View Clients by Product Type"
        '
        'lueProductType
        '
        Me.lueProductType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lueProductType.Location = New System.Drawing.Point(5, 30)
        Me.lueProductType.Name = "lueProductType"
        Me.lueProductType.Properties.AllowFocused = False
        Me.lueProductType.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueProductType.Properties.Appearance.Options.UseFont = True
        Me.lueProductType.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueProductType.Properties.AppearanceDropDown.Options.UseFont = True
        Me.lueProductType.Properties.AutoHeight = False
        Me.lueProductType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueProductType.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("ProductID", "Product ID", 20, DevExpress.Utils.FormatType.Numeric, "", False, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Product", "Product")})
        Me.lueProductType.Properties.DropDownRows = 5
        Me.lueProductType.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.lueProductType.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lueProductType.Properties.NullText = "No Product Selected"
        Me.lueProductType.Properties.NullValuePrompt = "No Product Selected"
        Me.lueProductType.Properties.PopupSizeable = False
        Me.lueProductType.Properties.ShowFooter = False
        Me.lueProductType.Properties.ShowHeader = False
        Me.lueProductType.Size = New System.Drawing.Size(241, 25)
        Me.lueProductType.TabIndex = 82
        Me.lueProductType.Tag = ""
        '
        'GC_ClientSubscriptions
        '
        Me.GC_ClientSubscriptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GC_ClientSubscriptions.Location = New System.Drawing.Point(5, 73)
        Me.GC_ClientSubscriptions.LookAndFeel.SkinName = "Office 2013"
        Me.GC_ClientSubscriptions.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_ClientSubscriptions.MainView = Me.GV_ClientSubscriptions
        Me.GC_ClientSubscriptions.Name = "GC_ClientSubscriptions"
        Me.GC_ClientSubscriptions.Size = New System.Drawing.Size(893, 349)
        Me.GC_ClientSubscriptions.TabIndex = 14
        Me.GC_ClientSubscriptions.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_ClientSubscriptions})
        '
        'GV_ClientSubscriptions
        '
        Me.GV_ClientSubscriptions.Appearance.Empty.BackColor = System.Drawing.Color.Transparent
        Me.GV_ClientSubscriptions.Appearance.Empty.Options.UseBackColor = True
        Me.GV_ClientSubscriptions.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_ClientSubscriptions.Appearance.FocusedCell.BackColor = System.Drawing.Color.Transparent
        Me.GV_ClientSubscriptions.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GV_ClientSubscriptions.Appearance.FocusedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_ClientSubscriptions.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GV_ClientSubscriptions.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_ClientSubscriptions.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_ClientSubscriptions.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_ClientSubscriptions.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GCO_CA_ClientId, Me.GCO_CA_SubscriptionType, Me.GCO_CA_Client, Me.GCO_CA_AssignedProductType, Me.GCO_CA_Exchange, Me.GCO_CA_Encryption, Me.GCO_CA_RemoteEnginesScanning, Me.GCO_CA_HyperDetect, Me.GCO_CA_SandboxAnalyzer, Me.GCO_CA_PatchManagement, Me.GCO_CA_EventCorrelator, Me.GCO_CA_EmailSecurity})
        Me.GV_ClientSubscriptions.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GV_ClientSubscriptions.GridControl = Me.GC_ClientSubscriptions
        Me.GV_ClientSubscriptions.GroupFormat = "[#image]{1} {2}"
        Me.GV_ClientSubscriptions.Name = "GV_ClientSubscriptions"
        Me.GV_ClientSubscriptions.OptionsBehavior.AutoExpandAllGroups = True
        Me.GV_ClientSubscriptions.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.MouseDown
        Me.GV_ClientSubscriptions.OptionsMenu.EnableColumnMenu = False
        Me.GV_ClientSubscriptions.OptionsMenu.EnableFooterMenu = False
        Me.GV_ClientSubscriptions.OptionsMenu.EnableGroupPanelMenu = False
        Me.GV_ClientSubscriptions.OptionsMenu.ShowAutoFilterRowItem = False
        Me.GV_ClientSubscriptions.OptionsSelection.CheckBoxSelectorColumnWidth = 40
        Me.GV_ClientSubscriptions.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_ClientSubscriptions.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_ClientSubscriptions.OptionsSelection.EnableAppearanceHideSelection = False
        Me.GV_ClientSubscriptions.OptionsSelection.MultiSelect = True
        Me.GV_ClientSubscriptions.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GV_ClientSubscriptions.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ClientSubscriptions.OptionsSelection.ShowCheckBoxSelectorInGroupRow = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ClientSubscriptions.OptionsSelection.ShowCheckBoxSelectorInPrintExport = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ClientSubscriptions.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_ClientSubscriptions.OptionsView.EnableAppearanceOddRow = True
        Me.GV_ClientSubscriptions.OptionsView.GroupDrawMode = DevExpress.XtraGrid.Views.Grid.GroupDrawMode.Standard
        Me.GV_ClientSubscriptions.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GV_ClientSubscriptions.OptionsView.ShowGroupedColumns = True
        Me.GV_ClientSubscriptions.OptionsView.ShowGroupPanel = False
        Me.GV_ClientSubscriptions.OptionsView.ShowIndicator = False
        Me.GV_ClientSubscriptions.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_ClientSubscriptions.OptionsView.WaitAnimationOptions = DevExpress.XtraEditors.WaitAnimationOptions.Indicator
        Me.GV_ClientSubscriptions.RowHeight = 25
        '
        'GCO_CA_ClientId
        '
        Me.GCO_CA_ClientId.Caption = "Client ID"
        Me.GCO_CA_ClientId.FieldName = "ClientID"
        Me.GCO_CA_ClientId.Name = "GCO_CA_ClientId"
        Me.GCO_CA_ClientId.OptionsColumn.AllowEdit = False
        Me.GCO_CA_ClientId.OptionsColumn.AllowShowHide = False
        '
        'GCO_CA_SubscriptionType
        '
        Me.GCO_CA_SubscriptionType.Caption = "Subscription Type"
        Me.GCO_CA_SubscriptionType.FieldName = "SubscriptionType"
        Me.GCO_CA_SubscriptionType.Name = "GCO_CA_SubscriptionType"
        Me.GCO_CA_SubscriptionType.OptionsColumn.AllowEdit = False
        Me.GCO_CA_SubscriptionType.OptionsColumn.AllowShowHide = False
        '
        'GCO_CA_Client
        '
        Me.GCO_CA_Client.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_Client.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_Client.Caption = "Client Name"
        Me.GCO_CA_Client.FieldName = "Name"
        Me.GCO_CA_Client.Name = "GCO_CA_Client"
        Me.GCO_CA_Client.OptionsColumn.AllowEdit = False
        Me.GCO_CA_Client.OptionsColumn.AllowFocus = False
        Me.GCO_CA_Client.Visible = True
        Me.GCO_CA_Client.VisibleIndex = 1
        Me.GCO_CA_Client.Width = 144
        '
        'GCO_CA_AssignedProductType
        '
        Me.GCO_CA_AssignedProductType.Caption = "GridColumn1"
        Me.GCO_CA_AssignedProductType.FieldName = "assignedProductType"
        Me.GCO_CA_AssignedProductType.Name = "GCO_CA_AssignedProductType"
        Me.GCO_CA_AssignedProductType.OptionsColumn.AllowEdit = False
        Me.GCO_CA_AssignedProductType.OptionsColumn.AllowFocus = False
        Me.GCO_CA_AssignedProductType.OptionsColumn.ReadOnly = True
        Me.GCO_CA_AssignedProductType.OptionsColumn.ShowInCustomizationForm = False
        '
        'GCO_CA_Exchange
        '
        Me.GCO_CA_Exchange.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_Exchange.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_Exchange.Caption = "Security for Exchange"
        Me.GCO_CA_Exchange.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_Exchange.FieldName = "manageExchange"
        Me.GCO_CA_Exchange.Name = "GCO_CA_Exchange"
        Me.GCO_CA_Exchange.Visible = True
        Me.GCO_CA_Exchange.VisibleIndex = 2
        Me.GCO_CA_Exchange.Width = 133
        '
        'GCO_CA_Encryption
        '
        Me.GCO_CA_Encryption.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_Encryption.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_Encryption.Caption = "Full Disk Encryption"
        Me.GCO_CA_Encryption.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_Encryption.FieldName = "manageEncryption"
        Me.GCO_CA_Encryption.Name = "GCO_CA_Encryption"
        Me.GCO_CA_Encryption.Visible = True
        Me.GCO_CA_Encryption.VisibleIndex = 3
        Me.GCO_CA_Encryption.Width = 102
        '
        'GCO_CA_RemoteEnginesScanning
        '
        Me.GCO_CA_RemoteEnginesScanning.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_RemoteEnginesScanning.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_RemoteEnginesScanning.Caption = "Security for Virtualized Environments"
        Me.GCO_CA_RemoteEnginesScanning.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_RemoteEnginesScanning.FieldName = "manageRemoteEnginesScanning"
        Me.GCO_CA_RemoteEnginesScanning.Name = "GCO_CA_RemoteEnginesScanning"
        Me.GCO_CA_RemoteEnginesScanning.Visible = True
        Me.GCO_CA_RemoteEnginesScanning.VisibleIndex = 4
        Me.GCO_CA_RemoteEnginesScanning.Width = 181
        '
        'GCO_CA_HyperDetect
        '
        Me.GCO_CA_HyperDetect.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_HyperDetect.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_HyperDetect.Caption = "HyperDetect"
        Me.GCO_CA_HyperDetect.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_HyperDetect.FieldName = "manageHyperDetect"
        Me.GCO_CA_HyperDetect.Name = "GCO_CA_HyperDetect"
        Me.GCO_CA_HyperDetect.Visible = True
        Me.GCO_CA_HyperDetect.VisibleIndex = 5
        Me.GCO_CA_HyperDetect.Width = 165
        '
        'GCO_CA_SandboxAnalyzer
        '
        Me.GCO_CA_SandboxAnalyzer.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_SandboxAnalyzer.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_SandboxAnalyzer.Caption = "Sandbox Analyzer"
        Me.GCO_CA_SandboxAnalyzer.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_SandboxAnalyzer.FieldName = "manageSandboxAnalyzer"
        Me.GCO_CA_SandboxAnalyzer.Name = "GCO_CA_SandboxAnalyzer"
        Me.GCO_CA_SandboxAnalyzer.Visible = True
        Me.GCO_CA_SandboxAnalyzer.VisibleIndex = 6
        Me.GCO_CA_SandboxAnalyzer.Width = 108
        '
        'GCO_CA_PatchManagement
        '
        Me.GCO_CA_PatchManagement.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_PatchManagement.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_PatchManagement.Caption = "Patch Management"
        Me.GCO_CA_PatchManagement.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_PatchManagement.FieldName = "managePatchManagement"
        Me.GCO_CA_PatchManagement.Name = "GCO_CA_PatchManagement"
        Me.GCO_CA_PatchManagement.Visible = True
        Me.GCO_CA_PatchManagement.VisibleIndex = 7
        Me.GCO_CA_PatchManagement.Width = 108
        '
        'GCO_CA_EventCorrelator
        '
        Me.GCO_CA_EventCorrelator.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_EventCorrelator.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_EventCorrelator.Caption = "EDR"
        Me.GCO_CA_EventCorrelator.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_EventCorrelator.FieldName = "manageEventCorrelator"
        Me.GCO_CA_EventCorrelator.Name = "GCO_CA_EventCorrelator"
        Me.GCO_CA_EventCorrelator.Visible = True
        Me.GCO_CA_EventCorrelator.VisibleIndex = 8
        Me.GCO_CA_EventCorrelator.Width = 108
        '
        'GCO_CA_EmailSecurity
        '
        Me.GCO_CA_EmailSecurity.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_EmailSecurity.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_EmailSecurity.Caption = "Email Security"
        Me.GCO_CA_EmailSecurity.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_EmailSecurity.FieldName = "manageEmailSecurity"
        Me.GCO_CA_EmailSecurity.Name = "GCO_CA_EmailSecurity"
        Me.GCO_CA_EmailSecurity.Visible = True
        Me.GCO_CA_EmailSecurity.VisibleIndex = 9
        Me.GCO_CA_EmailSecurity.Width = 116
        '
        'XTP_AutoDeployment
        '
        Me.XTP_AutoDeployment.Controls.Add(Me.GC_AutoDeployment)
        Me.XTP_AutoDeployment.Name = "XTP_AutoDeployment"
        Me.XTP_AutoDeployment.Padding = New System.Windows.Forms.Padding(5)
        Me.XTP_AutoDeployment.Size = New System.Drawing.Size(886, 552)
        Me.XTP_AutoDeployment.Tag = "Auto Deployment"
        Me.XTP_AutoDeployment.Text = "Auto Deployment"
        '
        'GC_AutoDeployment
        '
        Me.GC_AutoDeployment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_AutoDeployment.Location = New System.Drawing.Point(5, 5)
        Me.GC_AutoDeployment.LookAndFeel.SkinName = "Office 2013"
        Me.GC_AutoDeployment.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_AutoDeployment.MainView = Me.GV_AutoDeployment
        Me.GC_AutoDeployment.Name = "GC_AutoDeployment"
        Me.GC_AutoDeployment.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rep_CE_DeploymentSettings, Me.RepositoryItemButtonEdit1})
        Me.GC_AutoDeployment.Size = New System.Drawing.Size(876, 542)
        Me.GC_AutoDeployment.TabIndex = 13
        Me.GC_AutoDeployment.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_AutoDeployment})
        '
        'GV_AutoDeployment
        '
        Me.GV_AutoDeployment.Appearance.Empty.BackColor = System.Drawing.Color.Transparent
        Me.GV_AutoDeployment.Appearance.Empty.Options.UseBackColor = True
        Me.GV_AutoDeployment.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_AutoDeployment.Appearance.FocusedCell.BackColor = System.Drawing.Color.Transparent
        Me.GV_AutoDeployment.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GV_AutoDeployment.Appearance.FocusedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_AutoDeployment.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GV_AutoDeployment.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_AutoDeployment.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_AutoDeployment.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_AutoDeployment.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ClientID, Me.LocationID, Me.Client, Me.GCO_Location, Me.AD_Workstations, Me.AD_Servers, Me.AD_MacOS, Me.AD_Linux, Me.GCO_PackageID})
        Me.GV_AutoDeployment.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GV_AutoDeployment.GridControl = Me.GC_AutoDeployment
        Me.GV_AutoDeployment.GroupCount = 1
        Me.GV_AutoDeployment.GroupFormat = "[#image]{1} {2}"
        Me.GV_AutoDeployment.Name = "GV_AutoDeployment"
        Me.GV_AutoDeployment.OptionsBehavior.AutoExpandAllGroups = True
        Me.GV_AutoDeployment.OptionsMenu.EnableColumnMenu = False
        Me.GV_AutoDeployment.OptionsMenu.EnableFooterMenu = False
        Me.GV_AutoDeployment.OptionsMenu.EnableGroupPanelMenu = False
        Me.GV_AutoDeployment.OptionsMenu.ShowAutoFilterRowItem = False
        Me.GV_AutoDeployment.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_AutoDeployment.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_AutoDeployment.OptionsSelection.EnableAppearanceHideSelection = False
        Me.GV_AutoDeployment.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_AutoDeployment.OptionsView.EnableAppearanceOddRow = True
        Me.GV_AutoDeployment.OptionsView.GroupDrawMode = DevExpress.XtraGrid.Views.Grid.GroupDrawMode.Standard
        Me.GV_AutoDeployment.OptionsView.ShowGroupedColumns = True
        Me.GV_AutoDeployment.OptionsView.ShowGroupPanel = False
        Me.GV_AutoDeployment.OptionsView.ShowIndicator = False
        Me.GV_AutoDeployment.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_AutoDeployment.OptionsView.WaitAnimationOptions = DevExpress.XtraEditors.WaitAnimationOptions.Indicator
        Me.GV_AutoDeployment.RowHeight = 25
        Me.GV_AutoDeployment.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.Client, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'ClientID
        '
        Me.ClientID.Caption = "Client ID"
        Me.ClientID.FieldName = "ClientID"
        Me.ClientID.Name = "ClientID"
        Me.ClientID.OptionsColumn.AllowEdit = False
        Me.ClientID.OptionsColumn.AllowShowHide = False
        '
        'LocationID
        '
        Me.LocationID.Caption = "Location ID"
        Me.LocationID.FieldName = "LocationID"
        Me.LocationID.Name = "LocationID"
        Me.LocationID.OptionsColumn.AllowEdit = False
        Me.LocationID.OptionsColumn.AllowShowHide = False
        '
        'Client
        '
        Me.Client.Caption = "Client Name"
        Me.Client.FieldName = "Name"
        Me.Client.Name = "Client"
        Me.Client.OptionsColumn.AllowEdit = False
        Me.Client.OptionsColumn.AllowFocus = False
        Me.Client.Visible = True
        Me.Client.VisibleIndex = 0
        Me.Client.Width = 161
        '
        'GCO_Location
        '
        Me.GCO_Location.Caption = "Location"
        Me.GCO_Location.FieldName = "Location"
        Me.GCO_Location.Name = "GCO_Location"
        Me.GCO_Location.OptionsColumn.AllowEdit = False
        Me.GCO_Location.OptionsColumn.AllowFocus = False
        Me.GCO_Location.Visible = True
        Me.GCO_Location.VisibleIndex = 1
        Me.GCO_Location.Width = 166
        '
        'AD_Workstations
        '
        Me.AD_Workstations.AppearanceHeader.Options.UseTextOptions = True
        Me.AD_Workstations.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.AD_Workstations.Caption = "Windows Workstations"
        Me.AD_Workstations.ColumnEdit = Me.rep_CE_DeploymentSettings
        Me.AD_Workstations.FieldName = "Workstations"
        Me.AD_Workstations.Name = "AD_Workstations"
        Me.AD_Workstations.Visible = True
        Me.AD_Workstations.VisibleIndex = 2
        Me.AD_Workstations.Width = 271
        '
        'rep_CE_DeploymentSettings
        '
        Me.rep_CE_DeploymentSettings.AllowFocused = False
        Me.rep_CE_DeploymentSettings.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rep_CE_DeploymentSettings.Appearance.Options.UseBackColor = True
        Me.rep_CE_DeploymentSettings.AutoHeight = False
        Me.rep_CE_DeploymentSettings.LookAndFeel.SkinName = "Office 2013"
        Me.rep_CE_DeploymentSettings.LookAndFeel.UseDefaultLookAndFeel = False
        Me.rep_CE_DeploymentSettings.Name = "rep_CE_DeploymentSettings"
        Me.rep_CE_DeploymentSettings.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.rep_CE_DeploymentSettings.ValueChecked = 1
        Me.rep_CE_DeploymentSettings.ValueUnchecked = 0
        '
        'AD_Servers
        '
        Me.AD_Servers.AppearanceHeader.Options.UseTextOptions = True
        Me.AD_Servers.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.AD_Servers.Caption = "Windows Servers"
        Me.AD_Servers.ColumnEdit = Me.rep_CE_DeploymentSettings
        Me.AD_Servers.FieldName = "Servers"
        Me.AD_Servers.Name = "AD_Servers"
        Me.AD_Servers.Visible = True
        Me.AD_Servers.VisibleIndex = 3
        Me.AD_Servers.Width = 213
        '
        'AD_MacOS
        '
        Me.AD_MacOS.AppearanceHeader.Options.UseTextOptions = True
        Me.AD_MacOS.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.AD_MacOS.Caption = "Mac OS"
        Me.AD_MacOS.ColumnEdit = Me.rep_CE_DeploymentSettings
        Me.AD_MacOS.FieldName = "MacOS"
        Me.AD_MacOS.Name = "AD_MacOS"
        Me.AD_MacOS.Visible = True
        Me.AD_MacOS.VisibleIndex = 4
        Me.AD_MacOS.Width = 112
        '
        'AD_Linux
        '
        Me.AD_Linux.AppearanceHeader.Options.UseTextOptions = True
        Me.AD_Linux.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.AD_Linux.Caption = "Linux"
        Me.AD_Linux.ColumnEdit = Me.rep_CE_DeploymentSettings
        Me.AD_Linux.FieldName = "Linux"
        Me.AD_Linux.Name = "AD_Linux"
        Me.AD_Linux.Visible = True
        Me.AD_Linux.VisibleIndex = 5
        Me.AD_Linux.Width = 123
        '
        'GCO_PackageID
        '
        Me.GCO_PackageID.Caption = "Deployment Package"
        Me.GCO_PackageID.ColumnEdit = Me.RepositoryItemButtonEdit1
        Me.GCO_PackageID.FieldName = "PackageID"
        Me.GCO_PackageID.Name = "GCO_PackageID"
        Me.GCO_PackageID.OptionsColumn.ReadOnly = True
        Me.GCO_PackageID.Visible = True
        Me.GCO_PackageID.VisibleIndex = 6
        Me.GCO_PackageID.Width = 303
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        ToolTipItem1.Text = "Change Deployment Package"
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Update Package", -1, True, True, False, EditorButtonImageOptions5, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", "changePackage", SuperToolTip1, DevExpress.Utils.ToolTipAnchor.[Default])})
        Me.RepositoryItemButtonEdit1.LookAndFeel.SkinName = "Office 2013"
        Me.RepositoryItemButtonEdit1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        '
        'XTP_Deployment
        '
        Me.XTP_Deployment.Name = "XTP_Deployment"
        Me.XTP_Deployment.Size = New System.Drawing.Size(886, 552)
        Me.XTP_Deployment.Tag = "Deployment Actions"
        Me.XTP_Deployment.Text = "Deployment"
        '
        'XTP_DeploymentExclusions
        '
        Me.XTP_DeploymentExclusions.Name = "XTP_DeploymentExclusions"
        Me.XTP_DeploymentExclusions.Size = New System.Drawing.Size(886, 552)
        Me.XTP_DeploymentExclusions.Tag = "Deployment Exclusions"
        Me.XTP_DeploymentExclusions.Text = "Deployment Exclusions"
        '
        'XTP_DeploymentHistory
        '
        Me.XTP_DeploymentHistory.Name = "XTP_DeploymentHistory"
        Me.XTP_DeploymentHistory.Size = New System.Drawing.Size(886, 552)
        Me.XTP_DeploymentHistory.Tag = "Deployment History"
        Me.XTP_DeploymentHistory.Text = "Deployment History"
        '
        'XTP_PluginStatus
        '
        Me.XTP_PluginStatus.Name = "XTP_PluginStatus"
        Me.XTP_PluginStatus.Size = New System.Drawing.Size(886, 552)
        Me.XTP_PluginStatus.Tag = "Plugin Status"
        Me.XTP_PluginStatus.Text = "Plugin Status"
        '
        'XTP_Rules_EDR
        '
        Me.XTP_Rules_EDR.Name = "XTP_Rules_EDR"
        Me.XTP_Rules_EDR.Size = New System.Drawing.Size(886, 552)
        Me.XTP_Rules_EDR.Tag = "EDR Rules"
        Me.XTP_Rules_EDR.Text = "EDR Rules"
        '
        'XTP_Deployment_Settings
        '
        Me.XTP_Deployment_Settings.Controls.Add(Me.Panel5)
        Me.XTP_Deployment_Settings.Name = "XTP_Deployment_Settings"
        Me.XTP_Deployment_Settings.Size = New System.Drawing.Size(886, 552)
        Me.XTP_Deployment_Settings.Tag = "Deployment Settings"
        Me.XTP_Deployment_Settings.Text = "Deployment Settings"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.StackPanel2)
        Me.Panel5.Controls.Add(Me.StackPanel1)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(886, 552)
        Me.Panel5.TabIndex = 80
        '
        'StackPanel2
        '
        Me.StackPanel2.AutoSize = True
        Me.StackPanel2.Controls.Add(Me.PanelControl5)
        Me.StackPanel2.Controls.Add(Me.PanelControlAutomaticDeploymentRetry)
        Me.StackPanel2.Controls.Add(Me.PanelControlDownloadTimeout)
        Me.StackPanel2.Controls.Add(Me.PanelControlEnableSetupDownloader)
        Me.StackPanel2.Controls.Add(Me.PanelControlInstallOptions)
        Me.StackPanel2.Controls.Add(Me.PanelControlComputerDeployment)
        Me.StackPanel2.LayoutDirection = DevExpress.Utils.Layout.StackPanelLayoutDirection.TopDown
        Me.StackPanel2.Location = New System.Drawing.Point(3, 3)
        Me.StackPanel2.Name = "StackPanel2"
        Me.StackPanel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StackPanel2.Size = New System.Drawing.Size(834, 554)
        Me.StackPanel2.TabIndex = 107
        '
        'PanelControl5
        '
        Me.PanelControl5.AutoSize = True
        Me.PanelControl5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelControl5.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl5.Controls.Add(Me.LabelControl35)
        Me.PanelControl5.Location = New System.Drawing.Point(4, 3)
        Me.PanelControl5.Name = "PanelControl5"
        Me.PanelControl5.Size = New System.Drawing.Size(825, 26)
        Me.PanelControl5.TabIndex = 104
        '
        'LabelControl35
        '
        Me.LabelControl35.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl35.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub
End Class
