Partial Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()


        Me.PA_InventorySyncOptions.Controls.Add(Me.LabelControl24)
        Me.PA_InventorySyncOptions.Controls.Add(Me.RG_PrefixBasedAssociationMissing)
        Me.PA_InventorySyncOptions.Controls.Add(Me.RG_AssociationMissing)
        Me.PA_InventorySyncOptions.Controls.Add(Me.RG_DestinationDeleted)
        Me.PA_InventorySyncOptions.Controls.Add(Me.RG_DestinationMoved)
        Me.PA_InventorySyncOptions.Controls.Add(Me.LabelControl23)
        Me.PA_InventorySyncOptions.Controls.Add(Me.RG_SyncInventoryLevel)
        Me.PA_InventorySyncOptions.Controls.Add(Me.LabelControl22)
        Me.PA_InventorySyncOptions.Controls.Add(Me.LabelControl21)
        Me.PA_InventorySyncOptions.Location = New System.Drawing.Point(0, 196)
        Me.PA_InventorySyncOptions.Name = "PA_InventorySyncOptions"
        Me.PA_InventorySyncOptions.Size = New System.Drawing.Size(867, 288)
        Me.PA_InventorySyncOptions.TabIndex = 79
        '
        'CE_CreateGroups
        '
        Me.CE_CreateGroups.Location = New System.Drawing.Point(12, 30)
        Me.CE_CreateGroups.MenuManager = Me.BM
        Me.CE_CreateGroups.Name = "CE_CreateGroups"
        Me.CE_CreateGroups.Properties.Caption = "Create BridaTix groups based on locations"
        Me.CE_CreateGroups.Size = New System.Drawing.Size(256, 19)
        Me.CE_CreateGroups.TabIndex = 96
        '
        'RG_UsePrefixForCreationMode
        '
        Me.RG_UsePrefixForCreationMode.Location = New System.Drawing.Point(451, 156)
        Me.RG_UsePrefixForCreationMode.MenuManager = Me.BM
        Me.RG_UsePrefixForCreationMode.Name = "RG_UsePrefixForCreationMode"
        Me.RG_UsePrefixForCreationMode.Properties.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RG_UsePrefixForCreationMode.Properties.Appearance.Options.UseForeColor = True
        Me.RG_UsePrefixForCreationMode.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_UsePrefixForCreationMode.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "Always"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Only if name already exists")})
        Me.RG_UsePrefixForCreationMode.Size = New System.Drawing.Size(169, 48)
        Me.RG_UsePrefixForCreationMode.TabIndex = 95
        '
        'CE_UsePrefixForAssociation
        '
        Me.CE_UsePrefixForAssociation.Location = New System.Drawing.Point(417, 214)
        Me.CE_UsePrefixForAssociation.MenuManager = Me.BM
        Me.CE_UsePrefixForAssociation.Name = "CE_UsePrefixForAssociation"
        Me.CE_UsePrefixForAssociation.Properties.Caption = "Use prefix for association"
        Me.CE_UsePrefixForAssociation.Size = New System.Drawing.Size(154, 19)
        Me.CE_UsePrefixForAssociation.TabIndex = 94
        '
        'CE_UsePrefixForCreation
        '
        Me.CE_UsePrefixForCreation.Location = New System.Drawing.Point(417, 131)
        Me.CE_UsePrefixForCreation.MenuManager = Me.BM
        Me.CE_UsePrefixForCreation.Name = "CE_UsePrefixForCreation"
        Me.CE_UsePrefixForCreation.Properties.Caption = "Use prefix for creation"
        Me.CE_UsePrefixForCreation.Size = New System.Drawing.Size(154, 19)
        Me.CE_UsePrefixForCreation.TabIndex = 93
        '
        'LabelControl30
        '
        Me.LabelControl30.Location = New System.Drawing.Point(451, 100)
        Me.LabelControl30.Name = "LabelControl30"
        Me.LabelControl30.Size = New System.Drawing.Size(254, 13)
        Me.LabelControl30.TabIndex = 92
        Me.LabelControl30.Text = "A whitespace is added automatically after the prefix."
        '
        'LabelControl29
        '
        Me.LabelControl29.Location = New System.Drawing.Point(417, 77)
        Me.LabelControl29.Name = "LabelControl29"
        Me.LabelControl29.Size = New System.Drawing.Size(28, 13)
        Me.LabelControl29.TabIndex = 91
        Me.LabelControl29.Text = "Prefix"
        '
        'TE_Prefix
        '
        Me.TE_Prefix.Location = New System.Drawing.Point(451, 74)
        Me.TE_Prefix.MenuManager = Me.BM
        Me.TE_Prefix.Name = "TE_Prefix"
        Me.TE_Prefix.Size = New System.Drawing.Size(254, 20)
        Me.TE_Prefix.TabIndex = 90
        '
        'LabelControl28
        '
        Me.LabelControl28.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl28.Appearance.Options.UseFont = True
        Me.LabelControl28.Location = New System.Drawing.Point(404, 55)
        Me.LabelControl28.Name = "LabelControl28"
        Me.LabelControl28.Size = New System.Drawing.Size(83, 13)
        Me.LabelControl28.TabIndex = 89
        Me.LabelControl28.Text = "Prefix Settings"
        '
        'LabelControl27
        '
        Me.LabelControl27.Location = New System.Drawing.Point(10, 265)
        Me.LabelControl27.Name = "LabelControl27"
        Me.LabelControl27.Size = New System.Drawing.Size(155, 13)
        Me.LabelControl27.TabIndex = 88
        Me.LabelControl27.Text = "Prefix-based Association Missing"
        '
        'LabelControl26
        '
        Me.LabelControl26.Location = New System.Drawing.Point(12, 241)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(91, 13)
        Me.LabelControl26.TabIndex = 87
        Me.LabelControl26.Text = "Association Missing"
        '
        'LabelControl25
        '
        Me.LabelControl25.Location = New System.Drawing.Point(12, 213)
        Me.LabelControl25.Name = "LabelControl25"
        Me.LabelControl25.Size = New System.Drawing.Size(94, 13)
        Me.LabelControl25.TabIndex = 86
        Me.LabelControl25.Text = "Destination Deleted"
        '
        'LabelControl24
        '
        Me.LabelControl24.Location = New System.Drawing.Point(12, 184)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(89, 13)
        Me.LabelControl24.TabIndex = 85
        Me.LabelControl24.Text = "Destination Moved"
        '
        'RG_PrefixBasedAssociationMissing
        '
        Me.RG_PrefixBasedAssociationMissing.Location = New System.Drawing.Point(169, 262)
        Me.RG_PrefixBasedAssociationMissing.MenuManager = Me.BM
        Me.RG_PrefixBasedAssociationMissing.Name = "RG_PrefixBasedAssociationMissing"
        Me.RG_PrefixBasedAssociationMissing.Properties.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RG_PrefixBasedAssociationMissing.Properties.Appearance.Options.UseForeColor = True
        Me.RG_PrefixBasedAssociationMissing.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_PrefixBasedAssociationMissing.Properties.Columns = 2
        Me.RG_PrefixBasedAssociationMissing.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Automatic"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "Manual")})
        Me.RG_PrefixBasedAssociationMissing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RG_PrefixBasedAssociationMissing.Size = New System.Drawing.Size(200, 20)
        Me.RG_PrefixBasedAssociationMissing.TabIndex = 84
        '
        'RG_AssociationMissing
        '
        Me.RG_AssociationMissing.Location = New System.Drawing.Point(168, 232)
        Me.RG_AssociationMissing.MenuManager = Me.BM
        Me.RG_AssociationMissing.Name = "RG_AssociationMissing"
        Me.RG_AssociationMissing.Properties.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RG_AssociationMissing.Properties.Appearance.Options.UseForeColor = True
        Me.RG_AssociationMissing.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_AssociationMissing.Properties.Columns = 2
        Me.RG_AssociationMissing.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Automatic"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "Manual")})
        Me.RG_AssociationMissing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RG_AssociationMissing.Size = New System.Drawing.Size(200, 26)
        Me.RG_AssociationMissing.TabIndex = 83
        '
        'RG_DestinationDeleted
        '
        Me.RG_DestinationDeleted.Location = New System.Drawing.Point(169, 205)
        Me.RG_DestinationDeleted.MenuManager = Me.BM
        Me.RG_DestinationDeleted.Name = "RG_DestinationDeleted"
        Me.RG_DestinationDeleted.Properties.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RG_DestinationDeleted.Properties.Appearance.Options.UseForeColor = True
        Me.RG_DestinationDeleted.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_DestinationDeleted.Properties.Columns = 2
        Me.RG_DestinationDeleted.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Automatic"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "Manual")})
        Me.RG_DestinationDeleted.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RG_DestinationDeleted.Size = New System.Drawing.Size(200, 26)
        Me.RG_DestinationDeleted.TabIndex = 82
        '
        'RG_DestinationMoved
        '
        Me.RG_DestinationMoved.Location = New System.Drawing.Point(169, 178)
        Me.RG_DestinationMoved.MenuManager = Me.BM
        Me.RG_DestinationMoved.Name = "RG_DestinationMoved"
        Me.RG_DestinationMoved.Properties.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RG_DestinationMoved.Properties.Appearance.Options.UseForeColor = True
        Me.RG_DestinationMoved.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_DestinationMoved.Properties.Columns = 2
        Me.RG_DestinationMoved.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Automatic"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "Manual")})
        Me.RG_DestinationMoved.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RG_DestinationMoved.Size = New System.Drawing.Size(200, 26)
        Me.RG_DestinationMoved.TabIndex = 81
        '
        'LabelControl23
        '
        Me.LabelControl23.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl23.Appearance.Options.UseFont = True
        Me.LabelControl23.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl23.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl23.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LabelControl23.LineOrientation = DevExpress.XtraEditors.LabelLineOrientation.Horizontal
        Me.LabelControl23.LineVisible = True
        Me.LabelControl23.Location = New System.Drawing.Point(4, 156)
        Me.LabelControl23.Name = "LabelControl23"
        Me.LabelControl23.Size = New System.Drawing.Size(189, 24)
        Me.LabelControl23.TabIndex = 80
        Me.LabelControl23.Text = "Synchronization Event Handling"
        '
        'RG_SyncInventoryLevel
        '
        Me.RG_SyncInventoryLevel.Location = New System.Drawing.Point(12, 77)
        Me.RG_SyncInventoryLevel.MenuManager = Me.BM
        Me.RG_SyncInventoryLevel.Name = "RG_SyncInventoryLevel"
        Me.RG_SyncInventoryLevel.Properties.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RG_SyncInventoryLevel.Properties.Appearance.Options.UseForeColor = True
        Me.RG_SyncInventoryLevel.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_SyncInventoryLevel.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "Monitor and report synchronized inventory status"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(2, Short), "Monitor and handle synchronized inventory status"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Automatic inventory synchronization")})
        Me.RG_SyncInventoryLevel.Size = New System.Drawing.Size(357, 73)
        Me.RG_SyncInventoryLevel.TabIndex = 79
        '
        'LabelControl22
        '
        Me.LabelControl22.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl22.Appearance.Options.UseFont = True
        Me.LabelControl22.Location = New System.Drawing.Point(2, 58)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(222, 13)
        Me.LabelControl22.TabIndex = 78
        Me.LabelControl22.Text = "Select Inventory Synchronization Level"
        '
        'LabelControl21
        '
        Me.LabelControl21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl21.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl21.Appearance.Options.UseFont = True
        Me.LabelControl21.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl21.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl21.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LabelControl21.LineVisible = True
        Me.LabelControl21.Location = New System.Drawing.Point(0, 2)
        Me.LabelControl21.LookAndFeel.SkinName = "Office 2013"
        Me.LabelControl21.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(871, 16)
        Me.LabelControl21.TabIndex = 77
        Me.LabelControl21.Text = "Inventory Synchronization Options"
        '
        'TE_API_ACCESSURL
        '
        Me.TE_API_ACCESSURL.EditValue = ""
        Me.TE_API_ACCESSURL.Location = New System.Drawing.Point(64, 30)
        Me.TE_API_ACCESSURL.Name = "TE_API_ACCESSURL"
        Me.TE_API_ACCESSURL.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TE_API_ACCESSURL.Properties.Appearance.Options.UseBackColor = True
        Me.TE_API_ACCESSURL.Properties.HideSelection = False
        Me.TE_API_ACCESSURL.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.TE_API_ACCESSURL.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TE_API_ACCESSURL.Properties.MaskSettings.Set("showPlaceholders", False)
        Me.TE_API_ACCESSURL.Properties.MaskSettings.Set("ignoreMaskBlank", False)
        Me.TE_API_ACCESSURL.Properties.NullText = "BridaTix API Access URL"
        Me.TE_API_ACCESSURL.Properties.NullValuePrompt = "BridaTix API Access URL"
        Me.TE_API_ACCESSURL.Size = New System.Drawing.Size(483, 20)
        Me.TE_API_ACCESSURL.TabIndex = 65
        '
        'lbl_api_accessurl
        '
        Me.lbl_api_accessurl.Location = New System.Drawing.Point(3, 33)
        Me.lbl_api_accessurl.Name = "lbl_api_accessurl"
        Me.lbl_api_accessurl.Size = New System.Drawing.Size(55, 13)
        Me.lbl_api_accessurl.TabIndex = 64
        Me.lbl_api_accessurl.Text = "Access URL"
        '
        'SB_ValidateAPI
        '
        Me.SB_ValidateAPI.AllowFocus = False
        Me.SB_ValidateAPI.Appearance.BackColor = System.Drawing.Color.White
        Me.SB_ValidateAPI.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.SB_ValidateAPI.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SB_ValidateAPI.Appearance.Options.UseBackColor = True
        Me.SB_ValidateAPI.Appearance.Options.UseFont = True
        Me.SB_ValidateAPI.Appearance.Options.UseForeColor = True
        Me.SB_ValidateAPI.Location = New System.Drawing.Point(556, 53)
        Me.SB_ValidateAPI.LookAndFeel.SkinName = "Office 2013"
        Me.SB_ValidateAPI.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.SB_ValidateAPI.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SB_ValidateAPI.Name = "SB_ValidateAPI"
        Me.SB_ValidateAPI.Size = New System.Drawing.Size(70, 25)
        Me.SB_ValidateAPI.TabIndex = 60
        Me.SB_ValidateAPI.Text = "Validate"
        '
        'lbl_API_Validation
        '
        Me.lbl_API_Validation.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_API_Validation.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lbl_API_Validation.Appearance.Options.UseFont = True
        Me.lbl_API_Validation.Appearance.Options.UseForeColor = True
        Me.lbl_API_Validation.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_API_Validation.Location = New System.Drawing.Point(64, 84)
        Me.lbl_API_Validation.LookAndFeel.SkinName = "Office 2013"
        Me.lbl_API_Validation.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lbl_API_Validation.Name = "lbl_API_Validation"
        Me.lbl_API_Validation.Size = New System.Drawing.Size(483, 13)
        Me.lbl_API_Validation.TabIndex = 61
        Me.lbl_API_Validation.Text = "Details have not been validated"
        Me.lbl_API_Validation.Visible = False
        '
        'LabelControl3
        '
        Me.LabelControl3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl3.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl3.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LabelControl3.LineVisible = True
        Me.LabelControl3.Location = New System.Drawing.Point(3, 6)
        Me.LabelControl3.LookAndFeel.SkinName = "Office 2013"
        Me.LabelControl3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(876, 21)
        Me.LabelControl3.TabIndex = 62
        Me.LabelControl3.Text = "API Options"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(3, 59)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(38, 13)
        Me.LabelControl2.TabIndex = 58
        Me.LabelControl2.Text = "API Key"
        '
        'TE_API_KEY
        '
        Me.TE_API_KEY.EditValue = ""
        Me.TE_API_KEY.Location = New System.Drawing.Point(64, 56)
        Me.TE_API_KEY.Name = "TE_API_KEY"
        Me.TE_API_KEY.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TE_API_KEY.Properties.Appearance.Options.UseBackColor = True
        Me.TE_API_KEY.Properties.HideSelection = False
        Me.TE_API_KEY.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.TE_API_KEY.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TE_API_KEY.Properties.NullText = "API Key"
        Me.TE_API_KEY.Properties.NullValuePrompt = "API Key"
        Me.TE_API_KEY.Properties.UseSystemPasswordChar = True
        Me.TE_API_KEY.Size = New System.Drawing.Size(483, 20)
        Me.TE_API_KEY.TabIndex = 56
        '
        'XTP_PackageDefaults
        '
        Me.XTP_PackageDefaults.Controls.Add(Me.LC_PackageDefaults)
        Me.XTP_PackageDefaults.Controls.Add(Me.LabelControl7)
        Me.XTP_PackageDefaults.Controls.Add(Me.TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM)
        Me.XTP_PackageDefaults.Controls.Add(Me.LabelControl19)
        Me.XTP_PackageDefaults.Controls.Add(Me.TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD)
        Me.XTP_PackageDefaults.Controls.Add(Me.LabelControl18)
        Me.XTP_PackageDefaults.Controls.Add(Me.LabelControl6)
        Me.XTP_PackageDefaults.Controls.Add(Me.LabelControl5)
        Me.XTP_PackageDefaults.Controls.Add(Me.LabelControl17)
        Me.XTP_PackageDefaults.Controls.Add(Me.CE_Package_Settings_UninstallPassword)
        Me.XTP_PackageDefaults.Controls.Add(Me.LabelControl14)
        Me.XTP_PackageDefaults.Controls.Add(Me.lue_Packages_Language)
        Me.XTP_PackageDefaults.Controls.Add(Me.LabelControl4)
        Me.XTP_PackageDefaults.Controls.Add(Me.LabelControl1)
        Me.XTP_PackageDefaults.Controls.Add(Me.CE_Package_Settings_RemoveCompetitors)
        Me.XTP_PackageDefaults.Name = "XTP_PackageDefaults"
        Me.XTP_PackageDefaults.Padding = New System.Windows.Forms.Padding(5)
        Me.XTP_PackageDefaults.Size = New System.Drawing.Size(886, 552)
        Me.XTP_PackageDefaults.Tag = "Package Defaults"
        Me.XTP_PackageDefaults.Text = "Package Defaults"
        '
        'LC_PackageDefaults
        '
        Me.LC_PackageDefaults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LC_PackageDefaults.BackColor = System.Drawing.Color.White
        Me.LC_PackageDefaults.Controls.Add(Me.CE_Package_Role_ExchangeProtection)
        Me.LC_PackageDefaults.Controls.Add(Me.CE_Package_Module_EDRSensor)
        Me.LC_PackageDefaults.Controls.Add(Me.CE_Package_Modul_Encryption)
        Me.LC_PackageDefaults.Controls.Add(Me.CE_Package_Module_PatchManagement)
        Me.LC_PackageDefaults.Controls.Add(Me.CE_Package_Module_NetworkAttackDefense)
        Me.LC_PackageDefaults.Controls.Add(Me.CE_Package_Module_AM)
        Me.LC_PackageDefaults.Controls.Add(Me.CE_Package_Module_NetworkProtection)
        Me.LC_PackageDefaults.Controls.Add(Me.CE_Package_Module_ATC)
        Me.LC_PackageDefaults.Controls.Add(Me.CE_Package_Module_AdvancedAntiExploit)
        Me.LC_PackageDefaults.Controls.Add(Me.CE_Package_Module_Firewall)
        Me.LC_PackageDefaults.Controls.Add(Me.CE_Package_Module_ContentControl)
        Me.LC_PackageDefaults.Controls.Add(Me.CE_Package_Module_DeviceControl)
        Me.LC_PackageDefaults.Controls.Add(Me.CE_Package_Module_PowerUser)
        Me.LC_PackageDefaults.HiddenItems.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.TabbedControlGroup1})
        Me.LC_PackageDefaults.Location = New System.Drawing.Point(113, 109)
        Me.LC_PackageDefaults.LookAndFeel.SkinName = "Office 2013"
        Me.LC_PackageDefaults.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LC_PackageDefaults.Name = "LC_PackageDefaults"
        Me.LC_PackageDefaults.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(1163, 272, 1005, 581))
        Me.LC_PackageDefaults.Root = Me.LayoutControlGroup1
        Me.LC_PackageDefaults.Size = New System.Drawing.Size(355, 154)
        Me.LC_PackageDefaults.TabIndex = 94
        Me.LC_PackageDefaults.Text = "LayoutControl1"
        '
        'CE_Package_Role_ExchangeProtection
        '
        Me.CE_Package_Role_ExchangeProtection.Location = New System.Drawing.Point(178, 105)
        Me.CE_Package_Role_ExchangeProtection.MenuManager = Me.BM
        Me.CE_Package_Role_ExchangeProtection.Name = "CE_Package_Role_ExchangeProtection"
        Me.CE_Package_Role_ExchangeProtection.Properties.AllowFocused = False
        Me.CE_Package_Role_ExchangeProtection.Properties.Caption = "Exchange Protection"
        Me.CE_Package_Role_ExchangeProtection.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Package_Role_ExchangeProtection.Properties.ValueChecked = 1
        Me.CE_Package_Role_ExchangeProtection.Properties.ValueUnchecked = 0
        Me.CE_Package_Role_ExchangeProtection.Size = New System.Drawing.Size(167, 19)
        Me.CE_Package_Role_ExchangeProtection.StyleController = Me.LC_PackageDefaults
        Me.CE_Package_Role_ExchangeProtection.TabIndex = 94
        '
        'CE_Package_Module_EDRSensor
        '
        Me.CE_Package_Module_EDRSensor.Location = New System.Drawing.Point(178, 86)
        Me.CE_Package_Module_EDRSensor.MenuManager = Me.BM
        Me.CE_Package_Module_EDRSensor.Name = "CE_Package_Module_EDRSensor"
        Me.CE_Package_Module_EDRSensor.Properties.AllowFocused = False
        Me.CE_Package_Module_EDRSensor.Properties.Caption = "EDR Sensor"
        Me.CE_Package_Module_EDRSensor.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Package_Module_EDRSensor.Properties.ValueChecked = 1
        Me.CE_Package_Module_EDRSensor.Properties.ValueUnchecked = 0
        Me.CE_Package_Module_EDRSensor.Size = New System.Drawing.Size(167, 19)
        Me.CE_Package_Module_EDRSensor.StyleController = Me.LC_PackageDefaults
        Me.CE_Package_Module_EDRSensor.TabIndex = 93
        '
        'CE_Package_Modul_Encryption
        '
        Me.CE_Package_Modul_Encryption.Location = New System.Drawing.Point(178, 48)
        Me.CE_Package_Modul_Encryption.MenuManager = Me.BM
        Me.CE_Package_Modul_Encryption.Name = "CE_Package_Modul_Encryption"
        Me.CE_Package_Modul_Encryption.Properties.AllowFocused = False
        Me.CE_Package_Modul_Encryption.Properties.Caption = "Encryption"
        Me.CE_Package_Modul_Encryption.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Package_Modul_Encryption.Properties.ValueChecked = 1
        Me.CE_Package_Modul_Encryption.Properties.ValueUnchecked = 0
        Me.CE_Package_Modul_Encryption.Size = New System.Drawing.Size(167, 19)
        Me.CE_Package_Modul_Encryption.StyleController = Me.LC_PackageDefaults
        Me.CE_Package_Modul_Encryption.TabIndex = 91
        '
        'CE_Package_Module_PatchManagement
        '
        Me.CE_Package_Module_PatchManagement.Location = New System.Drawing.Point(178, 67)
        Me.CE_Package_Module_PatchManagement.MenuManager = Me.BM
        Me.CE_Package_Module_PatchManagement.Name = "CE_Package_Module_PatchManagement"
        Me.CE_Package_Module_PatchManagement.Properties.AllowFocused = False
        Me.CE_Package_Module_PatchManagement.Properties.Caption = "Patch Management"
        Me.CE_Package_Module_PatchManagement.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Package_Module_PatchManagement.Properties.ValueChecked = 1
        Me.CE_Package_Module_PatchManagement.Properties.ValueUnchecked = 0
        Me.CE_Package_Module_PatchManagement.Size = New System.Drawing.Size(167, 19)
        Me.CE_Package_Module_PatchManagement.StyleController = Me.LC_PackageDefaults
        Me.CE_Package_Module_PatchManagement.TabIndex = 92
        '
        'CE_Package_Module_NetworkAttackDefense
        '
        Me.CE_Package_Module_NetworkAttackDefense.Location = New System.Drawing.Point(28, 124)
        Me.CE_Package_Module_NetworkAttackDefense.MenuManager = Me.BM
        Me.CE_Package_Module_NetworkAttackDefense.Name = "CE_Package_Module_NetworkAttackDefense"
        Me.CE_Package_Module_NetworkAttackDefense.Properties.AllowFocused = False
        Me.CE_Package_Module_NetworkAttackDefense.Properties.Caption = "Network Attack Defense"
        Me.CE_Package_Module_NetworkAttackDefense.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Package_Module_NetworkAttackDefense.Properties.ValueChecked = 1
        Me.CE_Package_Module_NetworkAttackDefense.Properties.ValueUnchecked = 0
        Me.CE_Package_Module_NetworkAttackDefense.Size = New System.Drawing.Size(150, 19)
        Me.CE_Package_Module_NetworkAttackDefense.StyleController = Me.LC_PackageDefaults
        Me.CE_Package_Module_NetworkAttackDefense.TabIndex = 90
        '
        'CE_Package_Module_AM
        '
        Me.CE_Package_Module_AM.Enabled = False
        Me.CE_Package_Module_AM.Location = New System.Drawing.Point(10, 10)
        Me.CE_Package_Module_AM.MenuManager = Me.BM
        Me.CE_Package_Module_AM.Name = "CE_Package_Module_AM"
        Me.CE_Package_Module_AM.Properties.AllowFocused = False
        Me.CE_Package_Module_AM.Properties.Caption = "Antimalware"
        Me.CE_Package_Module_AM.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Package_Module_AM.Properties.ValueChecked = 1
        Me.CE_Package_Module_AM.Properties.ValueUnchecked = 0
        Me.CE_Package_Module_AM.Size = New System.Drawing.Size(168, 19)
        Me.CE_Package_Module_AM.StyleController = Me.LC_PackageDefaults
        Me.CE_Package_Module_AM.TabIndex = 10
        '
        'CE_Package_Module_NetworkProtection
        '
        Me.CE_Package_Module_NetworkProtection.Location = New System.Drawing.Point(10, 86)
        Me.CE_Package_Module_NetworkProtection.MenuManager = Me.BM
        Me.CE_Package_Module_NetworkProtection.Name = "CE_Package_Module_NetworkProtection"
        Me.CE_Package_Module_NetworkProtection.Properties.AllowFocused = False
        Me.CE_Package_Module_NetworkProtection.Properties.Caption = "Network Protection"
        Me.CE_Package_Module_NetworkProtection.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Package_Module_NetworkProtection.Properties.ValueChecked = 1
        Me.CE_Package_Module_NetworkProtection.Properties.ValueUnchecked = 0
        Me.CE_Package_Module_NetworkProtection.Size = New System.Drawing.Size(168, 19)
        Me.CE_Package_Module_NetworkProtection.StyleController = Me.LC_PackageDefaults
        Me.CE_Package_Module_NetworkProtection.TabIndex = 89
        '
        'CE_Package_Module_ATC
        '
        Me.CE_Package_Module_ATC.Location = New System.Drawing.Point(10, 29)
        Me.CE_Package_Module_ATC.MenuManager = Me.BM
        Me.CE_Package_Module_ATC.Name = "CE_Package_Module_ATC"
        Me.CE_Package_Module_ATC.Properties.AllowFocused = False
        Me.CE_Package_Module_ATC.Properties.Caption = "Advanced Threat Control"
        Me.CE_Package_Module_ATC.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Package_Module_ATC.Properties.ValueChecked = 1
        Me.CE_Package_Module_ATC.Properties.ValueUnchecked = 0
        Me.CE_Package_Module_ATC.Size = New System.Drawing.Size(168, 19)
        Me.CE_Package_Module_ATC.StyleController = Me.LC_PackageDefaults
        Me.CE_Package_Module_ATC.TabIndex = 69
        '
        'CE_Package_Module_AdvancedAntiExploit
        '
        Me.CE_Package_Module_AdvancedAntiExploit.Location = New System.Drawing.Point(10, 48)
        Me.CE_Package_Module_AdvancedAntiExploit.MenuManager = Me.BM
        Me.CE_Package_Module_AdvancedAntiExploit.Name = "CE_Package_Module_AdvancedAntiExploit"
        Me.CE_Package_Module_AdvancedAntiExploit.Properties.AllowFocused = False
        Me.CE_Package_Module_AdvancedAntiExploit.Properties.Caption = "Advanced Anti-Exploit"
        Me.CE_Package_Module_AdvancedAntiExploit.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Package_Module_AdvancedAntiExploit.Properties.ValueChecked = 1
        Me.CE_Package_Module_AdvancedAntiExploit.Properties.ValueUnchecked = 0
        Me.CE_Package_Module_AdvancedAntiExploit.Size = New System.Drawing.Size(168, 19)
        Me.CE_Package_Module_AdvancedAntiExploit.StyleController = Me.LC_PackageDefaults
        Me.CE_Package_Module_AdvancedAntiExploit.TabIndex = 88
        '
        'CE_Package_Module_Firewall
        '
        Me.CE_Package_Module_Firewall.Location = New System.Drawing.Point(10, 67)
        Me.CE_Package_Module_Firewall.MenuManager = Me.BM
        Me.CE_Package_Module_Firewall.Name = "CE_Package_Module_Firewall"
        Me.CE_Package_Module_Firewall.Properties.AllowFocused = False
        Me.CE_Package_Module_Firewall.Properties.Caption = "Firewall"
        Me.CE_Package_Module_Firewall.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Package_Module_Firewall.Properties.ValueChecked = 1
        Me.CE_Package_Module_Firewall.Properties.ValueUnchecked = 0
        Me.CE_Package_Module_Firewall.Size = New System.Drawing.Size(168, 19)
        Me.CE_Package_Module_Firewall.StyleController = Me.LC_PackageDefaults
        Me.CE_Package_Module_Firewall.TabIndex = 70
        '
        'CE_Package_Module_ContentControl
        '
        Me.CE_Package_Module_ContentControl.Location = New System.Drawing.Point(28, 105)
        Me.CE_Package_Module_ContentControl.MenuManager = Me.BM
        Me.CE_Package_Module_ContentControl.Name = "CE_Package_Module_ContentControl"
        Me.CE_Package_Module_ContentControl.Properties.AllowFocused = False
        Me.CE_Package_Module_ContentControl.Properties.Caption = "Content Control"
        Me.CE_Package_Module_ContentControl.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Package_Module_ContentControl.Properties.ValueChecked = 1
        Me.CE_Package_Module_ContentControl.Properties.ValueUnchecked = 0
        Me.CE_Package_Module_ContentControl.Size = New System.Drawing.Size(150, 19)
        Me.CE_Package_Module_ContentControl.StyleController = Me.LC_PackageDefaults
        Me.CE_Package_Module_ContentControl.TabIndex = 71
        '
        'CE_Package_Module_DeviceControl
        '
        Me.CE_Package_Module_DeviceControl.Location = New System.Drawing.Point(178, 10)
        Me.CE_Package_Module_DeviceControl.MenuManager = Me.BM
        Me.CE_Package_Module_DeviceControl.Name = "CE_Package_Module_DeviceControl"
        Me.CE_Package_Module_DeviceControl.Properties.AllowFocused = False
        Me.CE_Package_Module_DeviceControl.Properties.Caption = "Device Control"
        Me.CE_Package_Module_DeviceControl.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Package_Module_DeviceControl.Properties.ValueChecked = 1
        Me.CE_Package_Module_DeviceControl.Properties.ValueUnchecked = 0
        Me.CE_Package_Module_DeviceControl.Size = New System.Drawing.Size(167, 19)
        Me.CE_Package_Module_DeviceControl.StyleController = Me.LC_PackageDefaults
        Me.CE_Package_Module_DeviceControl.TabIndex = 72
        '
        'CE_Package_Module_PowerUser
        '
        Me.CE_Package_Module_PowerUser.Location = New System.Drawing.Point(178, 29)
        Me.CE_Package_Module_PowerUser.MenuManager = Me.BM
        Me.CE_Package_Module_PowerUser.Name = "CE_Package_Module_PowerUser"
        Me.CE_Package_Module_PowerUser.Properties.AllowFocused = False
        Me.CE_Package_Module_PowerUser.Properties.Caption = "Power User"
        Me.CE_Package_Module_PowerUser.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Package_Module_PowerUser.Properties.ValueChecked = 1
        Me.CE_Package_Module_PowerUser.Properties.ValueUnchecked = 0
        Me.CE_Package_Module_PowerUser.Size = New System.Drawing.Size(167, 19)
        Me.CE_Package_Module_PowerUser.StyleController = Me.LC_PackageDefaults
        Me.CE_Package_Module_PowerUser.TabIndex = 73
        '
        'TabbedControlGroup1
        '
        Me.TabbedControlGroup1.Location = New System.Drawing.Point(0, 24)
        Me.TabbedControlGroup1.Name = "TabbedControlGroup1"
        Me.TabbedControlGroup1.SelectedTabPage = Me.LayoutControlGroup2
        Me.TabbedControlGroup1.Size = New System.Drawing.Size(279, 90)
        Me.TabbedControlGroup1.TabPages.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(255, 43)
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup4, Me.LayoutControlGroup5})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(355, 154)
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.CustomizationFormText = "layoutControlGroup2"
        Me.LayoutControlGroup4.GroupBordersVisible = False
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LCI_PackageDefaults_AntiMalware, Me.LCI_PackageDefaults_ATC, Me.LCI_PackageDefaults_AdvancedAntiExploit, Me.LCI_PackageDefaults_Firewall, Me.LCI_PackageDefaults_NetworkProtection, Me.LCI_PackageDefaults_ContentControl, Me.LCI_PackageDefaults_NetworkDefense})
        Me.LayoutControlGroup4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(168, 134)
        Me.LayoutControlGroup4.Text = "layoutControlGroup2"
        '
        'LCI_PackageDefaults_AntiMalware
        '
        Me.LCI_PackageDefaults_AntiMalware.Control = Me.CE_Package_Module_AM
        Me.LCI_PackageDefaults_AntiMalware.Location = New System.Drawing.Point(0, 0)
        Me.LCI_PackageDefaults_AntiMalware.Name = "LCI_PackageDefaults_AntiMalware"
        Me.LCI_PackageDefaults_AntiMalware.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LCI_PackageDefaults_AntiMalware.Size = New System.Drawing.Size(168, 19)
        Me.LCI_PackageDefaults_AntiMalware.TextSize = New System.Drawing.Size(0, 0)
        Me.LCI_PackageDefaults_AntiMalware.TextVisible = False
        '
        'LCI_PackageDefaults_ATC
        '
        Me.LCI_PackageDefaults_ATC.Control = Me.CE_Package_Module_ATC
        Me.LCI_PackageDefaults_ATC.Location = New System.Drawing.Point(0, 19)
        Me.LCI_PackageDefaults_ATC.Name = "LCI_PackageDefaults_ATC"
        Me.LCI_PackageDefaults_ATC.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LCI_PackageDefaults_ATC.Size = New System.Drawing.Size(168, 19)
        Me.LCI_PackageDefaults_ATC.TextSize = New System.Drawing.Size(0, 0)
        Me.LCI_PackageDefaults_ATC.TextVisible = False
        '
        'LCI_PackageDefaults_AdvancedAntiExploit
        '
        Me.LCI_PackageDefaults_AdvancedAntiExploit.Control = Me.CE_Package_Module_AdvancedAntiExploit
        Me.LCI_PackageDefaults_AdvancedAntiExploit.Location = New System.Drawing.Point(0, 38)
        Me.LCI_PackageDefaults_AdvancedAntiExploit.Name = "LCI_PackageDefaults_AdvancedAntiExploit"
        Me.LCI_PackageDefaults_AdvancedAntiExploit.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LCI_PackageDefaults_AdvancedAntiExploit.Size = New System.Drawing.Size(168, 19)
        Me.LCI_PackageDefaults_AdvancedAntiExploit.TextSize = New System.Drawing.Size(0, 0)
        Me.LCI_PackageDefaults_AdvancedAntiExploit.TextVisible = False
        '
        'LCI_PackageDefaults_Firewall
        '
        Me.LCI_PackageDefaults_Firewall.Control = Me.CE_Package_Module_Firewall
        Me.LCI_PackageDefaults_Firewall.Location = New System.Drawing.Point(0, 57)
        Me.LCI_PackageDefaults_Firewall.Name = "LCI_PackageDefaults_Firewall"
        Me.LCI_PackageDefaults_Firewall.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LCI_PackageDefaults_Firewall.Size = New System.Drawing.Size(168, 19)
        Me.LCI_PackageDefaults_Firewall.TextSize = New System.Drawing.Size(0, 0)
        Me.LCI_PackageDefaults_Firewall.TextVisible = False
        '
        'LCI_PackageDefaults_NetworkProtection
        '
        Me.LCI_PackageDefaults_NetworkProtection.Control = Me.CE_Package_Module_NetworkProtection
        Me.LCI_PackageDefaults_NetworkProtection.Location = New System.Drawing.Point(0, 76)
        Me.LCI_PackageDefaults_NetworkProtection.Name = "LCI_PackageDefaults_NetworkProtection"
        Me.LCI_PackageDefaults_NetworkProtection.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LCI_PackageDefaults_NetworkProtection.Size = New System.Drawing.Size(168, 19)
        Me.LCI_PackageDefaults_NetworkProtection.TextSize = New System.Drawing.Size(0, 0)
        Me.LCI_PackageDefaults_NetworkProtection.TextVisible = False
        '
        'LCI_PackageDefaults_ContentControl
        '
        Me.LCI_PackageDefaults_ContentControl.Control = Me.CE_Package_Module_ContentControl
        Me.LCI_PackageDefaults_ContentControl.Location = New System.Drawing.Point(0, 95)
        Me.LCI_PackageDefaults_ContentControl.Name = "LCI_PackageDefaults_ContentControl"
        Me.LCI_PackageDefaults_ContentControl.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LCI_PackageDefaults_ContentControl.Size = New System.Drawing.Size(168, 19)
        Me.LCI_PackageDefaults_ContentControl.Spacing = New DevExpress.XtraLayout.Utils.Padding(18, 0, 0, 0)
        Me.LCI_PackageDefaults_ContentControl.TextSize = New System.Drawing.Size(0, 0)
        Me.LCI_PackageDefaults_ContentControl.TextVisible = False
        '
        'LCI_PackageDefaults_NetworkDefense
        '
        Me.LCI_PackageDefaults_NetworkDefense.Control = Me.CE_Package_Module_NetworkAttackDefense
        Me.LCI_PackageDefaults_NetworkDefense.Location = New System.Drawing.Point(0, 114)
        Me.LCI_PackageDefaults_NetworkDefense.Name = "LCI_PackageDefaults_NetworkDefense"
        Me.LCI_PackageDefaults_NetworkDefense.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LCI_PackageDefaults_NetworkDefense.Size = New System.Drawing.Size(168, 20)
        Me.LCI_PackageDefaults_NetworkDefense.Spacing = New DevExpress.XtraLayout.Utils.Padding(18, 0, 0, 0)
        Me.LCI_PackageDefaults_NetworkDefense.TextSize = New System.Drawing.Size(0, 0)
        '
    End Sub

End Class
