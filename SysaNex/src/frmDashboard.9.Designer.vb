Partial Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart9()
        Dim EditorButtonImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject6 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject7 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.lblProduct.Size = New System.Drawing.Size(37, 13)
        Me.lblProduct.TabIndex = 13
        Me.lblProduct.Text = "Product"
        '
        'lueAgreementType
        '
        Me.lueAgreementType.Location = New System.Drawing.Point(176, 253)
        Me.lueAgreementType.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lueAgreementType.MenuManager = Me.BM
        Me.lueAgreementType.Name = "lueAgreementType"
        Me.lueAgreementType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueAgreementType.Properties.NullText = "(Select One)"
        Me.lueAgreementType.Size = New System.Drawing.Size(425, 20)
        Me.lueAgreementType.TabIndex = 12
        '
        'lblAgreementType
        '
        Me.lblAgreementType.Location = New System.Drawing.Point(15, 256)
        Me.lblAgreementType.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lblAgreementType.Name = "lblAgreementType"
        Me.lblAgreementType.Size = New System.Drawing.Size(80, 13)
        Me.lblAgreementType.TabIndex = 11
        Me.lblAgreementType.Text = "Agreement Type"
        '
        'tePrivateKey
        '
        Me.tePrivateKey.Location = New System.Drawing.Point(176, 175)
        Me.tePrivateKey.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.tePrivateKey.MenuManager = Me.BM
        Me.tePrivateKey.Name = "tePrivateKey"
        Me.tePrivateKey.Properties.NullText = "################"
        Me.tePrivateKey.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tePrivateKey.Properties.UseSystemPasswordChar = True
        Me.tePrivateKey.Size = New System.Drawing.Size(425, 20)
        Me.tePrivateKey.TabIndex = 11
        '
        'lblPrivateKey
        '
        Me.lblPrivateKey.Location = New System.Drawing.Point(15, 178)
        Me.lblPrivateKey.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lblPrivateKey.Name = "lblPrivateKey"
        Me.lblPrivateKey.Size = New System.Drawing.Size(55, 13)
        Me.lblPrivateKey.TabIndex = 10
        Me.lblPrivateKey.Text = "Private Key"
        '
        'tePublicKey
        '
        Me.tePublicKey.Location = New System.Drawing.Point(176, 145)
        Me.tePublicKey.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.tePublicKey.MenuManager = Me.BM
        Me.tePublicKey.Name = "tePublicKey"
        Me.tePublicKey.Properties.NullText = "################"
        Me.tePublicKey.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tePublicKey.Properties.UseSystemPasswordChar = True
        Me.tePublicKey.Size = New System.Drawing.Size(425, 20)
        Me.tePublicKey.TabIndex = 9
        '
        'lblPublicKey
        '
        Me.lblPublicKey.Location = New System.Drawing.Point(15, 149)
        Me.lblPublicKey.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lblPublicKey.Name = "lblPublicKey"
        Me.lblPublicKey.Size = New System.Drawing.Size(48, 13)
        Me.lblPublicKey.TabIndex = 8
        Me.lblPublicKey.Text = "Public Key"
        '
        'teConnectWiseCompanyId
        '
        Me.teConnectWiseCompanyId.Location = New System.Drawing.Point(176, 106)
        Me.teConnectWiseCompanyId.MenuManager = Me.BM
        Me.teConnectWiseCompanyId.Name = "teConnectWiseCompanyId"
        Me.teConnectWiseCompanyId.Properties.ReadOnly = True
        Me.teConnectWiseCompanyId.Size = New System.Drawing.Size(425, 20)
        Me.teConnectWiseCompanyId.TabIndex = 7
        '
        'lblConnectWiseCompanyId
        '
        Me.lblConnectWiseCompanyId.Location = New System.Drawing.Point(15, 109)
        Me.lblConnectWiseCompanyId.Name = "lblConnectWiseCompanyId"
        Me.lblConnectWiseCompanyId.Size = New System.Drawing.Size(125, 13)
        Me.lblConnectWiseCompanyId.TabIndex = 6
        Me.lblConnectWiseCompanyId.Text = "ConnectWise Company ID"
        '
        'teManageApiUrl
        '
        Me.teManageApiUrl.Location = New System.Drawing.Point(176, 76)
        Me.teManageApiUrl.MenuManager = Me.BM
        Me.teManageApiUrl.Name = "teManageApiUrl"
        Me.teManageApiUrl.Properties.ReadOnly = True
        Me.teManageApiUrl.Size = New System.Drawing.Size(425, 20)
        Me.teManageApiUrl.TabIndex = 5
        '
        'lblManageAPIUrl
        '
        Me.lblManageAPIUrl.Location = New System.Drawing.Point(15, 80)
        Me.lblManageAPIUrl.Name = "lblManageAPIUrl"
        Me.lblManageAPIUrl.Size = New System.Drawing.Size(127, 13)
        Me.lblManageAPIUrl.TabIndex = 4
        Me.lblManageAPIUrl.Text = "ConnectWise PSA Address"
        '
        'lbl_Manage_Validation
        '
        Me.lbl_Manage_Validation.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_Manage_Validation.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lbl_Manage_Validation.Appearance.Options.UseFont = True
        Me.lbl_Manage_Validation.Appearance.Options.UseForeColor = True
        Me.lbl_Manage_Validation.Location = New System.Drawing.Point(14, 670)
        Me.lbl_Manage_Validation.LookAndFeel.SkinName = "Office 2013"
        Me.lbl_Manage_Validation.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lbl_Manage_Validation.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lbl_Manage_Validation.Name = "lbl_Manage_Validation"
        Me.lbl_Manage_Validation.Size = New System.Drawing.Size(373, 13)
        Me.lbl_Manage_Validation.TabIndex = 61
        Me.lbl_Manage_Validation.Text = "An error occurred while saving the settings. Please check the logs."
        Me.lbl_Manage_Validation.Visible = False
        '
        'lbl_ManageCredentials_Validation
        '
        Me.lbl_ManageCredentials_Validation.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_ManageCredentials_Validation.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lbl_ManageCredentials_Validation.Appearance.Options.UseFont = True
        Me.lbl_ManageCredentials_Validation.Appearance.Options.UseForeColor = True
        Me.lbl_ManageCredentials_Validation.Location = New System.Drawing.Point(176, 208)
        Me.lbl_ManageCredentials_Validation.LookAndFeel.SkinName = "Office 2013"
        Me.lbl_ManageCredentials_Validation.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lbl_ManageCredentials_Validation.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lbl_ManageCredentials_Validation.Name = "lbl_ManageCredentials_Validation"
        Me.lbl_ManageCredentials_Validation.Size = New System.Drawing.Size(138, 13)
        Me.lbl_ManageCredentials_Validation.TabIndex = 12
        Me.lbl_ManageCredentials_Validation.Text = "Credentials are not valid"
        Me.lbl_ManageCredentials_Validation.Visible = False
        '
        'lblManageSettingsTitle
        '
        Me.lblManageSettingsTitle.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblManageSettingsTitle.Appearance.Options.UseFont = True
        Me.lblManageSettingsTitle.Location = New System.Drawing.Point(14, 2)
        Me.lblManageSettingsTitle.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lblManageSettingsTitle.Name = "lblManageSettingsTitle"
        Me.lblManageSettingsTitle.Size = New System.Drawing.Size(148, 13)
        Me.lblManageSettingsTitle.TabIndex = 2
        Me.lblManageSettingsTitle.Text = "ConnectWise PSA Settings"
        '
        'lblManageSettingsDescription
        '
        Me.lblManageSettingsDescription.AllowHtmlString = True
        Me.lblManageSettingsDescription.Appearance.Options.UseTextOptions = True
        Me.lblManageSettingsDescription.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblManageSettingsDescription.Location = New System.Drawing.Point(14, 28)
        Me.lblManageSettingsDescription.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lblManageSettingsDescription.Name = "lblManageSettingsDescription"
        Me.lblManageSettingsDescription.Size = New System.Drawing.Size(469, 26)
        Me.lblManageSettingsDescription.TabIndex = 3
        Me.lblManageSettingsDescription.Text = "ConnectWise PSA™ is a professional services automation (PSA) solution that connec" &
    "ts your entire<br/>business operation. On this page, you can link and automate Bi" &
    "tdefender related services."
        '
        'lblManagePluginMissingWarning
        '
        Me.lblManagePluginMissingWarning.AllowHtmlString = True
        Me.lblManagePluginMissingWarning.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblManagePluginMissingWarning.Appearance.Options.UseForeColor = True
        Me.lblManagePluginMissingWarning.Appearance.Options.UseTextOptions = True
        Me.lblManagePluginMissingWarning.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblManagePluginMissingWarning.Location = New System.Drawing.Point(176, 132)
        Me.lblManagePluginMissingWarning.Name = "lblManagePluginMissingWarning"
        Me.lblManagePluginMissingWarning.Size = New System.Drawing.Size(0, 0)
        Me.lblManagePluginMissingWarning.TabIndex = 62
        Me.lblManagePluginMissingWarning.Visible = False
        '
        'SB_ValidateManageAPI
        '
        Me.SB_ValidateManageAPI.AllowFocus = False
        Me.SB_ValidateManageAPI.Appearance.BackColor = System.Drawing.Color.White
        Me.SB_ValidateManageAPI.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.SB_ValidateManageAPI.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SB_ValidateManageAPI.Appearance.Options.UseBackColor = True
        Me.SB_ValidateManageAPI.Appearance.Options.UseFont = True
        Me.SB_ValidateManageAPI.Appearance.Options.UseForeColor = True
        Me.SB_ValidateManageAPI.Enabled = False
        Me.SB_ValidateManageAPI.Location = New System.Drawing.Point(521, 205)
        Me.SB_ValidateManageAPI.LookAndFeel.SkinName = "Office 2013"
        Me.SB_ValidateManageAPI.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.SB_ValidateManageAPI.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SB_ValidateManageAPI.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SB_ValidateManageAPI.Name = "SB_ValidateManageAPI"
        Me.SB_ValidateManageAPI.Size = New System.Drawing.Size(80, 20)
        Me.SB_ValidateManageAPI.TabIndex = 10
        Me.SB_ValidateManageAPI.Text = "Validate"
        '
        'XTP_ManageMappings
        '
        Me.XTP_ManageMappings.Controls.Add(Me.lbl_ManageMappingsTitle)
        Me.XTP_ManageMappings.Controls.Add(Me.lblManageMappingsDescription)
        Me.XTP_ManageMappings.Controls.Add(Me.GC_ManageMappings)
        Me.XTP_ManageMappings.Controls.Add(Me.lbl_ManageMappingsError)
        Me.XTP_ManageMappings.Name = "XTP_ManageMappings"
        Me.XTP_ManageMappings.Size = New System.Drawing.Size(886, 552)
        Me.XTP_ManageMappings.Tag = "Mappings"
        Me.XTP_ManageMappings.Text = "Mappings"
        '
        'lbl_ManageMappingsTitle
        '
        Me.lbl_ManageMappingsTitle.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lbl_ManageMappingsTitle.Appearance.Options.UseFont = True
        Me.lbl_ManageMappingsTitle.Location = New System.Drawing.Point(14, 23)
        Me.lbl_ManageMappingsTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.lbl_ManageMappingsTitle.Name = "lbl_ManageMappingsTitle"
        Me.lbl_ManageMappingsTitle.Size = New System.Drawing.Size(179, 16)
        Me.lbl_ManageMappingsTitle.TabIndex = 0
        Me.lbl_ManageMappingsTitle.Text = "ConnectWise PSA Mappings"
        '
        'lblManageMappingsDescription
        '
        Me.lblManageMappingsDescription.AllowHtmlString = True
        Me.lblManageMappingsDescription.Appearance.Options.UseTextOptions = True
        Me.lblManageMappingsDescription.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblManageMappingsDescription.Location = New System.Drawing.Point(14, 53)
        Me.lblManageMappingsDescription.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lblManageMappingsDescription.Name = "lblManageMappingsDescription"
        Me.lblManageMappingsDescription.Size = New System.Drawing.Size(469, 26)
        Me.lblManageMappingsDescription.TabIndex = 1
        Me.lblManageMappingsDescription.Text = "ConnectWise PSA™ is a professional services automation (PSA) solution that connec" &
    "ts your entire<br/>business operation. On this page, you can link and automate Bi" &
    "tdefender related services."
        '
        'GC_ManageMappings
        '
        Me.GC_ManageMappings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GC_ManageMappings.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.GC_ManageMappings.Location = New System.Drawing.Point(14, 89)
        Me.GC_ManageMappings.MainView = Me.GV_ManageMappings
        Me.GC_ManageMappings.Margin = New System.Windows.Forms.Padding(4)
        Me.GC_ManageMappings.MenuManager = Me.BM
        Me.GC_ManageMappings.Name = "GC_ManageMappings"
        Me.GC_ManageMappings.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepItem_GCO_UsedForBilling, Me.RepositoryItemButtonEditHasIssues})
        Me.GC_ManageMappings.Size = New System.Drawing.Size(870, 457)
        Me.GC_ManageMappings.TabIndex = 1
        Me.GC_ManageMappings.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_ManageMappings})
        '
        'GV_ManageMappings
        '
        Me.GV_ManageMappings.Appearance.FocusedCell.BackColor = System.Drawing.Color.Transparent
        Me.GV_ManageMappings.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GV_ManageMappings.Appearance.FocusedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_ManageMappings.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GV_ManageMappings.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_ManageMappings.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_ManageMappings.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GCO_ManageCompanyName, Me.GCO_AutomateName, Me.GCO_BridaTixCompanyName, Me.GCO_UsedForBilling, Me.GCO_Issues, Me.GCO_BridaTixCompanyOldName, Me.GCO_ManageCompanyOldName, Me.GCO_MappingIssues, Me.GCO_BillingIssues, Me.GCO_BridaTixOldId})
        Me.GV_ManageMappings.DetailHeight = 431
        Me.GV_ManageMappings.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GV_ManageMappings.GridControl = Me.GC_ManageMappings
        Me.GV_ManageMappings.Name = "GV_ManageMappings"
        Me.GV_ManageMappings.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.MouseDown
        Me.GV_ManageMappings.OptionsSelection.CheckBoxSelectorColumnWidth = 47
        Me.GV_ManageMappings.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_ManageMappings.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_ManageMappings.OptionsSelection.EnableAppearanceHideSelection = False
        Me.GV_ManageMappings.OptionsSelection.MultiSelect = True
        Me.GV_ManageMappings.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GV_ManageMappings.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_ManageMappings.OptionsSelection.ShowCheckBoxSelectorInGroupRow = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ManageMappings.OptionsSelection.ShowCheckBoxSelectorInPrintExport = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ManageMappings.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_ManageMappings.OptionsView.EnableAppearanceOddRow = True
        Me.GV_ManageMappings.OptionsView.ShowGroupPanel = False
        Me.GV_ManageMappings.OptionsView.ShowIndicator = False
        '
        'GCO_ManageCompanyName
        '
        Me.GCO_ManageCompanyName.Caption = "CW PSA Company Name"
        Me.GCO_ManageCompanyName.FieldName = "ManageCompanyName"
        Me.GCO_ManageCompanyName.MinWidth = 25
        Me.GCO_ManageCompanyName.Name = "GCO_ManageCompanyName"
        Me.GCO_ManageCompanyName.OptionsColumn.ReadOnly = True
        Me.GCO_ManageCompanyName.ToolTip = "ConnectWise PSA Company Name"
        Me.GCO_ManageCompanyName.Visible = True
        Me.GCO_ManageCompanyName.VisibleIndex = 1
        Me.GCO_ManageCompanyName.Width = 261
        '
        'GCO_AutomateName
        '
        Me.GCO_AutomateName.Caption = "Client Name"
        Me.GCO_AutomateName.FieldName = "AutomateName"
        Me.GCO_AutomateName.MinWidth = 25
        Me.GCO_AutomateName.Name = "GCO_AutomateName"
        Me.GCO_AutomateName.OptionsColumn.ReadOnly = True
        Me.GCO_AutomateName.ToolTip = "ConnectWise Automate Client Name"
        Me.GCO_AutomateName.Visible = True
        Me.GCO_AutomateName.VisibleIndex = 2
        Me.GCO_AutomateName.Width = 191
        '
        'GCO_BridaTixCompanyName
        '
        Me.GCO_BridaTixCompanyName.Caption = "GZ Company Name"
        Me.GCO_BridaTixCompanyName.FieldName = "BridaTixCompanyName"
        Me.GCO_BridaTixCompanyName.MinWidth = 25
        Me.GCO_BridaTixCompanyName.Name = "GCO_BridaTixCompanyName"
        Me.GCO_BridaTixCompanyName.OptionsColumn.ReadOnly = True
        Me.GCO_BridaTixCompanyName.ToolTip = "Ixrotix BridaTix Company Name"
        Me.GCO_BridaTixCompanyName.Visible = True
        Me.GCO_BridaTixCompanyName.VisibleIndex = 3
        Me.GCO_BridaTixCompanyName.Width = 191
        '
        'GCO_UsedForBilling
        '
        Me.GCO_UsedForBilling.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_UsedForBilling.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_UsedForBilling.Caption = "Billing"
        Me.GCO_UsedForBilling.ColumnEdit = Me.RepItem_GCO_UsedForBilling
        Me.GCO_UsedForBilling.FieldName = "UsedForBilling"
        Me.GCO_UsedForBilling.MinWidth = 25
        Me.GCO_UsedForBilling.Name = "GCO_UsedForBilling"
        Me.GCO_UsedForBilling.ToolTip = "This mapping is used for generating billing information in ConnectWise PSA"
        Me.GCO_UsedForBilling.Visible = True
        Me.GCO_UsedForBilling.VisibleIndex = 4
        Me.GCO_UsedForBilling.Width = 114
        '
        'RepItem_GCO_UsedForBilling
        '
        Me.RepItem_GCO_UsedForBilling.AutoHeight = False
        Me.RepItem_GCO_UsedForBilling.LookAndFeel.SkinName = "Office 2013"
        Me.RepItem_GCO_UsedForBilling.LookAndFeel.UseDefaultLookAndFeel = False
        Me.RepItem_GCO_UsedForBilling.Name = "RepItem_GCO_UsedForBilling"
        '
        'GCO_Issues
        '
        Me.GCO_Issues.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_Issues.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_Issues.Caption = "Needs Attention"
        Me.GCO_Issues.ColumnEdit = Me.RepositoryItemButtonEditHasIssues
        Me.GCO_Issues.FieldName = "Issues"
        Me.GCO_Issues.MinWidth = 25
        Me.GCO_Issues.Name = "GCO_Issues"
        Me.GCO_Issues.OptionsColumn.ReadOnly = True
        Me.GCO_Issues.OptionsFilter.AllowAutoFilter = False
        Me.GCO_Issues.OptionsFilter.AllowFilter = False
        Me.GCO_Issues.ToolTip = "Indicates which mapping has issues that may affect billing"
        Me.GCO_Issues.Visible = True
        Me.GCO_Issues.VisibleIndex = 5
        Me.GCO_Issues.Width = 221
        '
        'RepositoryItemButtonEditHasIssues
        '
        Me.RepositoryItemButtonEditHasIssues.AutoHeight = False
        SerializableAppearanceObject2.ForeColor = System.Drawing.Color.Black
        SerializableAppearanceObject2.Options.UseForeColor = True
        Me.RepositoryItemButtonEditHasIssues.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Read more", -1, True, True, False, EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject6, SerializableAppearanceObject7, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.[Default])})
        Me.RepositoryItemButtonEditHasIssues.Name = "RepositoryItemButtonEditHasIssues"
        Me.RepositoryItemButtonEditHasIssues.Padding = New System.Windows.Forms.Padding(20, 2, 20, 2)
        Me.RepositoryItemButtonEditHasIssues.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'GCO_BridaTixCompanyOldName
        '
        Me.GCO_BridaTixCompanyOldName.FieldName = "BridaTixCompanyOldName"
        Me.GCO_BridaTixCompanyOldName.MinWidth = 25
        Me.GCO_BridaTixCompanyOldName.Name = "GCO_BridaTixCompanyOldName"
        Me.GCO_BridaTixCompanyOldName.Width = 94
        '
        'GCO_ManageCompanyOldName
        '
        Me.GCO_ManageCompanyOldName.FieldName = "ManageCompanyOldName"
        Me.GCO_ManageCompanyOldName.MinWidth = 25
        Me.GCO_ManageCompanyOldName.Name = "GCO_ManageCompanyOldName"
        Me.GCO_ManageCompanyOldName.Width = 94
        '
        'GCO_MappingIssues
        '
        Me.GCO_MappingIssues.FieldName = "MappingIssues"
        Me.GCO_MappingIssues.MinWidth = 25
        Me.GCO_MappingIssues.Name = "GCO_MappingIssues"
        Me.GCO_MappingIssues.Width = 94
        '
        'GCO_BillingIssues
        '
        Me.GCO_BillingIssues.Caption = "BillingIssues"
        Me.GCO_BillingIssues.MinWidth = 25
        Me.GCO_BillingIssues.Name = "GCO_BillingIssues"
        Me.GCO_BillingIssues.Width = 94
        '
        'GCO_BridaTixOldId
        '
        Me.GCO_BridaTixOldId.Caption = "BridaTixOldId"
        Me.GCO_BridaTixOldId.FieldName = "BridaTixOldId"
        Me.GCO_BridaTixOldId.MinWidth = 25
        Me.GCO_BridaTixOldId.Name = "GCO_BridaTixOldId"
        Me.GCO_BridaTixOldId.Width = 94
        '
        'lbl_ManageMappingsError
        '
        Me.lbl_ManageMappingsError.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_ManageMappingsError.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lbl_ManageMappingsError.Appearance.Options.UseFont = True
        Me.lbl_ManageMappingsError.Appearance.Options.UseForeColor = True
        Me.lbl_ManageMappingsError.Location = New System.Drawing.Point(14, 618)
        Me.lbl_ManageMappingsError.Margin = New System.Windows.Forms.Padding(4)
        Me.lbl_ManageMappingsError.Name = "lbl_ManageMappingsError"
        Me.lbl_ManageMappingsError.Size = New System.Drawing.Size(373, 13)
        Me.lbl_ManageMappingsError.TabIndex = 0
        Me.lbl_ManageMappingsError.Text = "An error occurred while saving the settings. Please check the logs."
        Me.lbl_ManageMappingsError.Visible = False
        '
        'SB_ValidateCallbackUrl
        '
        Me.SB_ValidateCallbackUrl.AllowFocus = False
        Me.SB_ValidateCallbackUrl.Appearance.BackColor = System.Drawing.Color.White
        Me.SB_ValidateCallbackUrl.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.SB_ValidateCallbackUrl.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SB_ValidateCallbackUrl.Appearance.Options.UseBackColor = True
        Me.SB_ValidateCallbackUrl.Appearance.Options.UseFont = True
        Me.SB_ValidateCallbackUrl.Appearance.Options.UseForeColor = True
        Me.SB_ValidateCallbackUrl.Location = New System.Drawing.Point(391, 14)
        Me.SB_ValidateCallbackUrl.LookAndFeel.SkinName = "Office 2013"
        Me.SB_ValidateCallbackUrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.SB_ValidateCallbackUrl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SB_ValidateCallbackUrl.Name = "SB_ValidateCallbackUrl"
        Me.SB_ValidateCallbackUrl.Size = New System.Drawing.Size(70, 25)
        Me.SB_ValidateCallbackUrl.TabIndex = 90
        Me.SB_ValidateCallbackUrl.Text = "Validate"
        '
        'frmDashboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1095, 614)
        Me.Controls.Add(Me.PNL_Content)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IconOptions.ShowIcon = False
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MinimumSize = New System.Drawing.Size(1111, 543)
        Me.Name = "frmDashboard"
        Me.Text = "Ixrotix BridaTix"
        CType(Me.riCheckbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NBC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PNL_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Content.ResumeLayout(False)
        CType(Me.XTC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XTC.ResumeLayout(False)
        Me.XTP_Configuration.ResumeLayout(False)
        Me.XTP_Configuration.PerformLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TE_Callback_Url.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PA_InventorySyncOptions.ResumeLayout(False)
        Me.PA_InventorySyncOptions.PerformLayout()
        CType(Me.CE_CreateGroups.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RG_UsePrefixForCreationMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_UsePrefixForAssociation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_UsePrefixForCreation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TE_Prefix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RG_PrefixBasedAssociationMissing.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RG_AssociationMissing.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RG_DestinationDeleted.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RG_DestinationMoved.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RG_SyncInventoryLevel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TE_API_ACCESSURL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TE_API_KEY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XTP_PackageDefaults.ResumeLayout(False)
        Me.XTP_PackageDefaults.PerformLayout()
        CType(Me.LC_PackageDefaults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LC_PackageDefaults.ResumeLayout(False)
        CType(Me.CE_Package_Role_ExchangeProtection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Module_EDRSensor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Modul_Encryption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Module_PatchManagement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Module_NetworkAttackDefense.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Module_AM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Module_NetworkProtection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Module_ATC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Module_AdvancedAntiExploit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Module_Firewall.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Module_ContentControl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Module_DeviceControl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Module_PowerUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageDefaults_AntiMalware, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageDefaults_ATC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageDefaults_AdvancedAntiExploit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageDefaults_Firewall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageDefaults_NetworkProtection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageDefaults_ContentControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageDefaults_NetworkDefense, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageDefaults_DeviceControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageDefaults_PowerUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageDefaults_Encryption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageDefaults_PatchManagement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageDefaults_EDRSensor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageDefaults_ExchangeProtection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Settings_UninstallPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lue_Packages_Language.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Package_Settings_RemoveCompetitors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XTP_AlertSettings.ResumeLayout(False)
        Me.pnlPushSettings.ResumeLayout(False)
        Me.pnlPushSettings.PerformLayout()
        CType(Me.TE_PUSH_URL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SE_KEEP_HISTORY_DAYS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAlertSettings.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.CE_ALERTS_HD_CURRENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ALERTS_HD_BLOCKED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_PUSH_MODULE_HD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEventTypeFirewall.ResumeLayout(False)
        CType(Me.CE_ALERTS_NAD_CURRENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ALERTS_NAD_BLOCKED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_PUSH_MODULE_NAD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEventTypeRW.ResumeLayout(False)
        CType(Me.CE_ALERTS_RW_CURRENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ALERTS_RW_BLOCKED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_PUSH_MODULE_RW.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEventTypeUC.ResumeLayout(False)
        CType(Me.CE_PUSH_MODULE_SA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ALERTS_SA_CURRENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ALERTS_SA_BLOCKED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.CE_ALERTS_UC_CURRENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ALERTS_UC_BLOCKED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_PUSH_MODULE_UC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEventTypeFW.ResumeLayout(False)
        CType(Me.CE_ALERTS_FW_CURRENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ALERTS_FW_BLOCKED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_PUSH_MODULE_FW.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.rtb_severityThresholds.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtb_severityThresholds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_ThresholdScores.ResumeLayout(False)
        Me.pnl_ThresholdScores.PerformLayout()
        CType(Me.se_highThreshold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.se_mediumThreshold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_PUSH_MODULE_EDR_INFO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ALERTS_EDR_CURRENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ALERTS_EDR_BLOCKED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_PUSH_MODULE_EDR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEventTypeAP.ResumeLayout(False)
        CType(Me.CE_ALERTS_APH_CURRENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ALERTS_APH_BLOCKED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_PUSH_MODULE_APH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEventTypeAM.ResumeLayout(False)
        CType(Me.CE_ALERTS_AV_CURRENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ALERTS_AV_BLOCKED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_PUSH_MODULE_AV.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.CE_ALERTS_ATC_CURRENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ALERTS_ATC_BLOCKED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_PUSH_MODULE_ATC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEventTypeAE.ResumeLayout(False)
        CType(Me.CE_ALERTS_AE_CURRENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ALERTS_AE_BLOCKED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_PUSH_MODULE_AE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAlertsSettingsHeader.ResumeLayout(False)
        Me.pnlAlertsSettingsHeader.PerformLayout()
        Me.XTP_ClientMapping.ResumeLayout(False)
        CType(Me.GC_ClientMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_ClientMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rep_lue_BDCustomers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rep_ce_CreateGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XTP_ClientEvents.ResumeLayout(False)
        CType(Me.GC_ClientEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_ClientEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XTP_ClientAddons.ResumeLayout(False)
        Me.XTP_ClientAddons.PerformLayout()
        CType(Me.lueProductType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GC_ClientSubscriptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_ClientSubscriptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XTP_AutoDeployment.ResumeLayout(False)
        CType(Me.GC_AutoDeployment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_AutoDeployment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rep_CE_DeploymentSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XTP_Deployment_Settings.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.StackPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StackPanel2.ResumeLayout(False)
        Me.StackPanel2.PerformLayout()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl5.ResumeLayout(False)
        CType(Me.PanelControlAutomaticDeploymentRetry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControlAutomaticDeploymentRetry.ResumeLayout(False)
        Me.PanelControlAutomaticDeploymentRetry.PerformLayout()
        CType(Me.lueDeployRetry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControlDownloadTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControlDownloadTimeout.ResumeLayout(False)
        Me.PanelControlDownloadTimeout.PerformLayout()
        CType(Me.lueDownloadTimeout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControlEnableSetupDownloader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControlEnableSetupDownloader.ResumeLayout(False)
        Me.PanelControlEnableSetupDownloader.PerformLayout()
        CType(Me.PanelControlInstallOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControlInstallOptions.ResumeLayout(False)
        CType(Me.CE_Deployment_AutomaticReboot.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControlComputerDeployment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControlComputerDeployment.ResumeLayout(False)
        Me.PanelControlComputerDeployment.PerformLayout()
        CType(Me.RG_SynchronizeEndpointMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RG_DestinationMovedAuto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RG_DestinationDeletedAuto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RG_RogueEndpointFoundAuto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StackPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XTP_ComputerEvents.ResumeLayout(False)
        CType(Me.GC_ComputerEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_ComputerEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XTP_ManageSettings.ResumeLayout(False)
        CType(Me.PA_ManageSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PA_ManageSettings.ResumeLayout(False)
        Me.PA_ManageSettings.PerformLayout()
        CType(Me.lueTicketPriority.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SeparatorControl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SeparatorControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SeparatorControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkEditPSATicketIfNoAgr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkEditAgrStatusCancelled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkEditAgrStatusInactive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkEditAgrStatusExpired.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkEditAgrStatusActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leProduct.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueAgreementType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tePrivateKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tePublicKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teConnectWiseCompanyId.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teManageApiUrl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XTP_ManageMappings.ResumeLayout(False)
        Me.XTP_ManageMappings.PerformLayout()
        CType(Me.GC_ManageMappings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_ManageMappings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepItem_GCO_UsedForBilling, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEditHasIssues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
