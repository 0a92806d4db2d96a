<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucPackageReviewStep12
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucPackageReviewStep12))
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.lcTitle = New DevExpress.XtraEditors.LabelControl()
        Me.lcTitleDescription = New DevExpress.XtraEditors.LabelControl()
        Me.lcModules = New DevExpress.XtraEditors.LabelControl()
        Me.lcLanguage = New DevExpress.XtraEditors.LabelControl()
        Me.lue_Packages_Language = New DevExpress.XtraEditors.LookUpEdit()
        Me.lcInstallation = New DevExpress.XtraEditors.LabelControl()
        Me.lcSettings = New DevExpress.XtraEditors.LabelControl()
        Me.lcRemoveCompetitors = New DevExpress.XtraEditors.LabelControl()
        Me.layoutModules = New DevExpress.XtraLayout.LayoutControl()
        Me.CE_Package_Role_ExchangeProtection = New SysaNex.ToggleSwitch()
        Me.CE_Package_Module_PatchManagement = New SysaNex.ToggleSwitch()
        Me.CE_Package_Module_PowerUser = New SysaNex.ToggleSwitch()
        Me.CE_Package_Module_NetworkAttackDefense = New SysaNex.ToggleSwitch()
        Me.CE_Package_Module_ContentControl = New SysaNex.ToggleSwitch()
        Me.CE_Package_Module_NetworkProtection = New SysaNex.ToggleSwitch()
        Me.CE_Package_Module_Firewall = New SysaNex.ToggleSwitch()
        Me.CE_Package_Modul_Encryption = New SysaNex.ToggleSwitch()
        Me.CE_Package_Module_EDRSensor = New SysaNex.ToggleSwitch()
        Me.CE_Package_Module_DeviceControl = New SysaNex.ToggleSwitch()
        Me.CE_Package_Module_AdvancedAntiExploit = New SysaNex.ToggleSwitch()
        Me.CE_Package_Module_ATC = New SysaNex.ToggleSwitch()
        Me.CE_Package_Module_AM = New SysaNex.ToggleSwitch()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LCI_PackageModule_AM = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_PackageModule_ATC = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_PackageModule_AE = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_PackageModule_DeviceControl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_PackageModule_EDR = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_PackageModule_Encryption = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_PackageModule_Firewall = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_PackageModule_NetworkProtection = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_PackageModule_PowerUser = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_PackageModule_PatchManagement = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LCI_PackageModule_ContentControl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_PackageModule_NetworkAttackDefense = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_PackageRole_ExchangeProtection = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcPackageStep = New DevExpress.XtraEditors.LabelControl()
        Me.tsRemoveCompetitors = New SysaNex.ToggleSwitch()
        Me.lcEDRInfo = New DevExpress.XtraEditors.LabelControl()
        CType(Me.lue_Packages_Language.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutModules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutModules.SuspendLayout()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PackageModule_AM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PackageModule_ATC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PackageModule_AE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PackageModule_DeviceControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PackageModule_EDR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PackageModule_Encryption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PackageModule_Firewall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PackageModule_NetworkProtection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PackageModule_PowerUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PackageModule_PatchManagement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PackageModule_ContentControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PackageModule_NetworkAttackDefense, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PackageRole_ExchangeProtection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lcTitle
        '
        Me.lcTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcTitle.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitle.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcTitle.LineColor = System.Drawing.Color.DarkGray
        Me.lcTitle.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.lcTitle.LineVisible = True
        Me.lcTitle.Location = New System.Drawing.Point(8, 9)
        Me.lcTitle.LookAndFeel.SkinName = "Office 2013"
        Me.lcTitle.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lcTitle.Name = "lcTitle"
        Me.lcTitle.Size = New System.Drawing.Size(484, 21)
        Me.lcTitle.TabIndex = 70
        Me.lcTitle.Text = "Installation Package"
        '
        'lcTitleDescription
        '
        Me.lcTitleDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcTitleDescription.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitleDescription.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lcTitleDescription.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lcTitleDescription.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcTitleDescription.Location = New System.Drawing.Point(8, 36)
        Me.lcTitleDescription.Name = "lcTitleDescription"
        Me.lcTitleDescription.Size = New System.Drawing.Size(484, 25)
        Me.lcTitleDescription.TabIndex = 71
        Me.lcTitleDescription.Text = "Select which modules to install with the Ixrotix security agent."
        '
        'lcModules
        '
        Me.lcModules.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcModules.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lcModules.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lcModules.Location = New System.Drawing.Point(8, 100)
        Me.lcModules.Name = "lcModules"
        Me.lcModules.Size = New System.Drawing.Size(52, 16)
        Me.lcModules.TabIndex = 96
        Me.lcModules.Tag = "packageModule"
        Me.lcModules.Text = "Modules:"
        '
        'lcLanguage
        '
        Me.lcLanguage.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcLanguage.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lcLanguage.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lcLanguage.Location = New System.Drawing.Point(8, 65)
        Me.lcLanguage.Name = "lcLanguage"
        Me.lcLanguage.Size = New System.Drawing.Size(60, 16)
        Me.lcLanguage.TabIndex = 98
        Me.lcLanguage.Tag = "packageOption"
        Me.lcLanguage.Text = "Language:"
        '
        'lue_Packages_Language
        '
        Me.lue_Packages_Language.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lue_Packages_Language.Location = New System.Drawing.Point(124, 60)
        Me.lue_Packages_Language.Name = "lue_Packages_Language"
        Me.lue_Packages_Language.Properties.AllowFocused = False
        Me.lue_Packages_Language.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lue_Packages_Language.Properties.Appearance.Options.UseFont = True
        Me.lue_Packages_Language.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lue_Packages_Language.Properties.AppearanceDropDown.Options.UseFont = True
        Me.lue_Packages_Language.Properties.AutoHeight = False
        Me.lue_Packages_Language.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lue_Packages_Language.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("LanguageID", "Language ID", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Language", "Language")})
        Me.lue_Packages_Language.Properties.DropDownRows = 15
        Me.lue_Packages_Language.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.lue_Packages_Language.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lue_Packages_Language.Properties.NullText = "No Language Selected"
        Me.lue_Packages_Language.Properties.NullValuePrompt = "No Language Selected"
        Me.lue_Packages_Language.Properties.NullValuePromptShowForEmptyValue = True
        Me.lue_Packages_Language.Properties.PopupSizeable = False
        Me.lue_Packages_Language.Properties.ShowFooter = False
        Me.lue_Packages_Language.Properties.ShowHeader = False
        Me.lue_Packages_Language.Size = New System.Drawing.Size(241, 25)
        Me.lue_Packages_Language.TabIndex = 97
        Me.lue_Packages_Language.Tag = "packageOption"
        '
        'lcInstallation
        '
        Me.lcInstallation.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcInstallation.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lcInstallation.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lcInstallation.Location = New System.Drawing.Point(8, 515)
        Me.lcInstallation.Name = "lcInstallation"
        Me.lcInstallation.Size = New System.Drawing.Size(67, 16)
        Me.lcInstallation.TabIndex = 99
        Me.lcInstallation.Tag = "packageOption"
        Me.lcInstallation.Text = "Installation: "
        '
        'lcSettings
        '
        Me.lcSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcSettings.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lcSettings.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcSettings.LineColor = System.Drawing.Color.DarkGray
        Me.lcSettings.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.lcSettings.LineVisible = True
        Me.lcSettings.Location = New System.Drawing.Point(12, 350)
        Me.lcSettings.LookAndFeel.SkinName = "Office 2013"
        Me.lcSettings.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lcSettings.Name = "lcSettings"
        Me.lcSettings.Size = New System.Drawing.Size(225, 19)
        Me.lcSettings.TabIndex = 107
        Me.lcSettings.Text = "Settings"
        '
        'lcRemoveCompetitors
        '
        Me.lcRemoveCompetitors.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcRemoveCompetitors.Location = New System.Drawing.Point(172, 530)
        Me.lcRemoveCompetitors.Name = "lcRemoveCompetitors"
        Me.lcRemoveCompetitors.Size = New System.Drawing.Size(119, 16)
        Me.lcRemoveCompetitors.TabIndex = 110
        Me.lcRemoveCompetitors.Tag = "packageOption"
        Me.lcRemoveCompetitors.Text = "Remove Competitors"
        '
        'layoutModules
        '
        Me.layoutModules.AllowCustomization = False
        Me.layoutModules.AutoSize = True
        Me.layoutModules.BackColor = System.Drawing.Color.White
        Me.layoutModules.Controls.Add(Me.CE_Package_Role_ExchangeProtection)
        Me.layoutModules.Controls.Add(Me.CE_Package_Module_PatchManagement)
        Me.layoutModules.Controls.Add(Me.CE_Package_Module_PowerUser)
        Me.layoutModules.Controls.Add(Me.CE_Package_Module_NetworkAttackDefense)
        Me.layoutModules.Controls.Add(Me.CE_Package_Module_ContentControl)
        Me.layoutModules.Controls.Add(Me.CE_Package_Module_NetworkProtection)
        Me.layoutModules.Controls.Add(Me.CE_Package_Module_Firewall)
        Me.layoutModules.Controls.Add(Me.CE_Package_Modul_Encryption)
        Me.layoutModules.Controls.Add(Me.CE_Package_Module_EDRSensor)
        Me.layoutModules.Controls.Add(Me.CE_Package_Module_DeviceControl)
        Me.layoutModules.Controls.Add(Me.CE_Package_Module_AdvancedAntiExploit)
        Me.layoutModules.Controls.Add(Me.CE_Package_Module_ATC)
        Me.layoutModules.Controls.Add(Me.CE_Package_Module_AM)
        Me.layoutModules.Location = New System.Drawing.Point(114, 85)
        Me.layoutModules.LookAndFeel.SkinName = "Office 2013"
        Me.layoutModules.LookAndFeel.UseDefaultLookAndFeel = False
        Me.layoutModules.Name = "layoutModules"
        Me.layoutModules.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(705, 334, 776, 527)
        Me.layoutModules.OptionsView.ItemBorderColor = System.Drawing.Color.Transparent
        Me.layoutModules.Root = Me.LayoutControlGroup1
        Me.layoutModules.Size = New System.Drawing.Size(209, 380)
        Me.layoutModules.TabIndex = 111
        Me.layoutModules.Text = "LayoutControl1"
        '
        'CE_Package_Role_ExchangeProtection
        '
        Me.CE_Package_Role_ExchangeProtection.Location = New System.Drawing.Point(12, 348)
        Me.CE_Package_Role_ExchangeProtection.Name = "CE_Package_Role_ExchangeProtection"
        Me.CE_Package_Role_ExchangeProtection.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_Package_Role_ExchangeProtection.Size = New System.Drawing.Size(40, 20)
        Me.CE_Package_Role_ExchangeProtection.TabIndex = 124
        Me.CE_Package_Role_ExchangeProtection.Tag = "packageModule"
        Me.CE_Package_Role_ExchangeProtection.Text = "Exchange Protection"
        Me.CE_Package_Role_ExchangeProtection.UseVisualStyleBackColor = True
        '
        'CE_Package_Module_PatchManagement
        '
        Me.CE_Package_Module_PatchManagement.Location = New System.Drawing.Point(12, 322)
        Me.CE_Package_Module_PatchManagement.Name = "CE_Package_Module_PatchManagement"
        Me.CE_Package_Module_PatchManagement.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_Package_Module_PatchManagement.Size = New System.Drawing.Size(40, 20)
        Me.CE_Package_Module_PatchManagement.TabIndex = 123
        Me.CE_Package_Module_PatchManagement.Tag = "packageModule"
        Me.CE_Package_Module_PatchManagement.Text = "Antimalware"
        Me.CE_Package_Module_PatchManagement.UseVisualStyleBackColor = True
        '
        'CE_Package_Module_PowerUser
        '
        Me.CE_Package_Module_PowerUser.Location = New System.Drawing.Point(12, 294)
        Me.CE_Package_Module_PowerUser.Name = "CE_Package_Module_PowerUser"
        Me.CE_Package_Module_PowerUser.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_Package_Module_PowerUser.Size = New System.Drawing.Size(40, 20)
        Me.CE_Package_Module_PowerUser.TabIndex = 122
        Me.CE_Package_Module_PowerUser.Tag = "packageModule"
        Me.CE_Package_Module_PowerUser.Text = "Antimalware"
        Me.CE_Package_Module_PowerUser.UseVisualStyleBackColor = True
        '
        'CE_Package_Module_NetworkAttackDefense
        '
        Me.CE_Package_Module_NetworkAttackDefense.Location = New System.Drawing.Point(32, 266)
        Me.CE_Package_Module_NetworkAttackDefense.Name = "CE_Package_Module_NetworkAttackDefense"
        Me.CE_Package_Module_NetworkAttackDefense.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_Package_Module_NetworkAttackDefense.Size = New System.Drawing.Size(40, 20)
        Me.CE_Package_Module_NetworkAttackDefense.TabIndex = 121
        Me.CE_Package_Module_NetworkAttackDefense.Tag = "packageModule"
        Me.CE_Package_Module_NetworkAttackDefense.Text = "Antimalware"
        Me.CE_Package_Module_NetworkAttackDefense.UseVisualStyleBackColor = True
        '
        'CE_Package_Module_ContentControl
        '
        Me.CE_Package_Module_ContentControl.Location = New System.Drawing.Point(32, 238)
        Me.CE_Package_Module_ContentControl.Name = "CE_Package_Module_ContentControl"
        Me.CE_Package_Module_ContentControl.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_Package_Module_ContentControl.Size = New System.Drawing.Size(40, 20)
        Me.CE_Package_Module_ContentControl.TabIndex = 120
        Me.CE_Package_Module_ContentControl.Tag = "packageModule"
        Me.CE_Package_Module_ContentControl.Text = "Antimalware"
        Me.CE_Package_Module_ContentControl.UseVisualStyleBackColor = True
        '
        'CE_Package_Module_NetworkProtection
        '
        Me.CE_Package_Module_NetworkProtection.Location = New System.Drawing.Point(12, 210)
        Me.CE_Package_Module_NetworkProtection.Name = "CE_Package_Module_NetworkProtection"
        Me.CE_Package_Module_NetworkProtection.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_Package_Module_NetworkProtection.Size = New System.Drawing.Size(40, 20)
        Me.CE_Package_Module_NetworkProtection.TabIndex = 119
        Me.CE_Package_Module_NetworkProtection.Tag = "packageModule"
        Me.CE_Package_Module_NetworkProtection.Text = "Antimalware"
        Me.CE_Package_Module_NetworkProtection.UseVisualStyleBackColor = True
        '
        'CE_Package_Module_Firewall
        '
        Me.CE_Package_Module_Firewall.Location = New System.Drawing.Point(12, 182)
        Me.CE_Package_Module_Firewall.Name = "CE_Package_Module_Firewall"
        Me.CE_Package_Module_Firewall.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_Package_Module_Firewall.Size = New System.Drawing.Size(40, 20)
        Me.CE_Package_Module_Firewall.TabIndex = 118
        Me.CE_Package_Module_Firewall.Tag = "packageModule"
        Me.CE_Package_Module_Firewall.Text = "Antimalware"
        Me.CE_Package_Module_Firewall.UseVisualStyleBackColor = True
        '
        'CE_Package_Modul_Encryption
        '
        Me.CE_Package_Modul_Encryption.Location = New System.Drawing.Point(12, 154)
        Me.CE_Package_Modul_Encryption.Name = "CE_Package_Modul_Encryption"
        Me.CE_Package_Modul_Encryption.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_Package_Modul_Encryption.Size = New System.Drawing.Size(40, 20)
        Me.CE_Package_Modul_Encryption.TabIndex = 117
        Me.CE_Package_Modul_Encryption.Tag = "packageModule"
        Me.CE_Package_Modul_Encryption.Text = "Antimalware"
        Me.CE_Package_Modul_Encryption.UseVisualStyleBackColor = True
        '
        'CE_Package_Module_EDRSensor
        '
        Me.CE_Package_Module_EDRSensor.Location = New System.Drawing.Point(12, 126)
        Me.CE_Package_Module_EDRSensor.Name = "CE_Package_Module_EDRSensor"
        Me.CE_Package_Module_EDRSensor.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_Package_Module_EDRSensor.Size = New System.Drawing.Size(40, 20)
        Me.CE_Package_Module_EDRSensor.TabIndex = 116
        Me.CE_Package_Module_EDRSensor.Tag = "packageModule"
        Me.CE_Package_Module_EDRSensor.Text = "Antimalware"
        Me.CE_Package_Module_EDRSensor.UseVisualStyleBackColor = True
        '
        'CE_Package_Module_DeviceControl
        '
        Me.CE_Package_Module_DeviceControl.Location = New System.Drawing.Point(12, 98)
        Me.CE_Package_Module_DeviceControl.Name = "CE_Package_Module_DeviceControl"
        Me.CE_Package_Module_DeviceControl.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_Package_Module_DeviceControl.Size = New System.Drawing.Size(40, 20)
        Me.CE_Package_Module_DeviceControl.TabIndex = 115
        Me.CE_Package_Module_DeviceControl.Tag = "packageModule"
        Me.CE_Package_Module_DeviceControl.Text = "Antimalware"
        Me.CE_Package_Module_DeviceControl.UseVisualStyleBackColor = True
        '
        'CE_Package_Module_AdvancedAntiExploit
        '
        Me.CE_Package_Module_AdvancedAntiExploit.Location = New System.Drawing.Point(12, 70)
        Me.CE_Package_Module_AdvancedAntiExploit.Name = "CE_Package_Module_AdvancedAntiExploit"
        Me.CE_Package_Module_AdvancedAntiExploit.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_Package_Module_AdvancedAntiExploit.Size = New System.Drawing.Size(40, 20)
        Me.CE_Package_Module_AdvancedAntiExploit.TabIndex = 114
        Me.CE_Package_Module_AdvancedAntiExploit.Tag = "packageModule"
        Me.CE_Package_Module_AdvancedAntiExploit.Text = "Antimalware"
        Me.CE_Package_Module_AdvancedAntiExploit.UseVisualStyleBackColor = True
        '
        'CE_Package_Module_ATC
        '
        Me.CE_Package_Module_ATC.Location = New System.Drawing.Point(12, 42)
        Me.CE_Package_Module_ATC.Name = "CE_Package_Module_ATC"
        Me.CE_Package_Module_ATC.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_Package_Module_ATC.Size = New System.Drawing.Size(40, 20)
        Me.CE_Package_Module_ATC.TabIndex = 113
        Me.CE_Package_Module_ATC.Tag = "packageModule"
        Me.CE_Package_Module_ATC.Text = "Antimalware"
        Me.CE_Package_Module_ATC.UseVisualStyleBackColor = True
        '
        'CE_Package_Module_AM
        '
        Me.CE_Package_Module_AM.Checked = True
        Me.CE_Package_Module_AM.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CE_Package_Module_AM.Enabled = False
        Me.CE_Package_Module_AM.Location = New System.Drawing.Point(12, 14)
        Me.CE_Package_Module_AM.Name = "CE_Package_Module_AM"
        Me.CE_Package_Module_AM.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_Package_Module_AM.Size = New System.Drawing.Size(40, 20)
        Me.CE_Package_Module_AM.TabIndex = 112
        Me.CE_Package_Module_AM.Tag = ""
        Me.CE_Package_Module_AM.Text = "Antimalware"
        Me.CE_Package_Module_AM.UseVisualStyleBackColor = True
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AllowCustomizeChildren = False
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LCI_PackageModule_AM, Me.LCI_PackageModule_ATC, Me.LCI_PackageModule_AE, Me.LCI_PackageModule_DeviceControl, Me.LCI_PackageModule_EDR, Me.LCI_PackageModule_Encryption, Me.LCI_PackageModule_Firewall, Me.LCI_PackageModule_NetworkProtection, Me.LCI_PackageModule_PowerUser, Me.LCI_PackageModule_PatchManagement, Me.LayoutControlGroup2, Me.LCI_PackageRole_ExchangeProtection})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(209, 380)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LCI_PackageModule_AM
        '
        Me.LCI_PackageModule_AM.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PackageModule_AM.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PackageModule_AM.Control = Me.CE_Package_Module_AM
        Me.LCI_PackageModule_AM.Location = New System.Drawing.Point(0, 0)
        Me.LCI_PackageModule_AM.MaxSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_AM.MinSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_AM.Name = "LCI_PackageModule_AM"
        Me.LCI_PackageModule_AM.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4)
        Me.LCI_PackageModule_AM.Size = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_AM.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PackageModule_AM.Text = "Antimalware"
        Me.LCI_PackageModule_AM.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PackageModule_AM.TextSize = New System.Drawing.Size(142, 16)
        '
        'LCI_PackageModule_ATC
        '
        Me.LCI_PackageModule_ATC.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PackageModule_ATC.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PackageModule_ATC.Control = Me.CE_Package_Module_ATC
        Me.LCI_PackageModule_ATC.Location = New System.Drawing.Point(0, 28)
        Me.LCI_PackageModule_ATC.MaxSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_ATC.MinSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_ATC.Name = "LCI_PackageModule_ATC"
        Me.LCI_PackageModule_ATC.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4)
        Me.LCI_PackageModule_ATC.Size = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_ATC.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PackageModule_ATC.Text = "Advanced Threat Control"
        Me.LCI_PackageModule_ATC.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PackageModule_ATC.TextSize = New System.Drawing.Size(142, 16)
        '
        'LCI_PackageModule_AE
        '
        Me.LCI_PackageModule_AE.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PackageModule_AE.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PackageModule_AE.Control = Me.CE_Package_Module_AdvancedAntiExploit
        Me.LCI_PackageModule_AE.FillControlToClientArea = False
        Me.LCI_PackageModule_AE.Location = New System.Drawing.Point(0, 56)
        Me.LCI_PackageModule_AE.MaxSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_AE.MinSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_AE.Name = "LCI_PackageModule_AE"
        Me.LCI_PackageModule_AE.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4)
        Me.LCI_PackageModule_AE.Size = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_AE.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PackageModule_AE.Text = "Advanced Anti-Exploit"
        Me.LCI_PackageModule_AE.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PackageModule_AE.TextSize = New System.Drawing.Size(142, 16)
        '
        'LCI_PackageModule_DeviceControl
        '
        Me.LCI_PackageModule_DeviceControl.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PackageModule_DeviceControl.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PackageModule_DeviceControl.Control = Me.CE_Package_Module_DeviceControl
        Me.LCI_PackageModule_DeviceControl.Location = New System.Drawing.Point(0, 84)
        Me.LCI_PackageModule_DeviceControl.MaxSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_DeviceControl.MinSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_DeviceControl.Name = "LCI_PackageModule_DeviceControl"
        Me.LCI_PackageModule_DeviceControl.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4)
        Me.LCI_PackageModule_DeviceControl.Size = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_DeviceControl.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PackageModule_DeviceControl.Text = "Device Control"
        Me.LCI_PackageModule_DeviceControl.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PackageModule_DeviceControl.TextSize = New System.Drawing.Size(142, 16)
        '
        'LCI_PackageModule_EDR
        '
        Me.LCI_PackageModule_EDR.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PackageModule_EDR.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PackageModule_EDR.Control = Me.CE_Package_Module_EDRSensor
        Me.LCI_PackageModule_EDR.Location = New System.Drawing.Point(0, 112)
        Me.LCI_PackageModule_EDR.MaxSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_EDR.MinSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_EDR.Name = "LCI_PackageModule_EDR"
        Me.LCI_PackageModule_EDR.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4)
        Me.LCI_PackageModule_EDR.Size = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_EDR.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PackageModule_EDR.Text = "EDR Sensor"
        Me.LCI_PackageModule_EDR.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PackageModule_EDR.TextSize = New System.Drawing.Size(142, 16)
        '
        'LCI_PackageModule_Encryption
        '
        Me.LCI_PackageModule_Encryption.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PackageModule_Encryption.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PackageModule_Encryption.Control = Me.CE_Package_Modul_Encryption
        Me.LCI_PackageModule_Encryption.Location = New System.Drawing.Point(0, 140)
        Me.LCI_PackageModule_Encryption.MaxSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_Encryption.MinSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_Encryption.Name = "LCI_PackageModule_Encryption"
        Me.LCI_PackageModule_Encryption.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4)
        Me.LCI_PackageModule_Encryption.Size = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_Encryption.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PackageModule_Encryption.Text = "Encryption"
        Me.LCI_PackageModule_Encryption.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PackageModule_Encryption.TextSize = New System.Drawing.Size(142, 16)
        '
        'LCI_PackageModule_Firewall
        '
        Me.LCI_PackageModule_Firewall.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PackageModule_Firewall.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PackageModule_Firewall.Control = Me.CE_Package_Module_Firewall
        Me.LCI_PackageModule_Firewall.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LCI_PackageModule_Firewall.Location = New System.Drawing.Point(0, 168)
        Me.LCI_PackageModule_Firewall.MaxSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_Firewall.MinSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_Firewall.Name = "LCI_PackageModule_Firewall"
        Me.LCI_PackageModule_Firewall.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4)
        Me.LCI_PackageModule_Firewall.Size = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_Firewall.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PackageModule_Firewall.Text = "Firewall"
        Me.LCI_PackageModule_Firewall.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PackageModule_Firewall.TextSize = New System.Drawing.Size(142, 16)
        '
        'LCI_PackageModule_NetworkProtection
        '
        Me.LCI_PackageModule_NetworkProtection.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PackageModule_NetworkProtection.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PackageModule_NetworkProtection.Control = Me.CE_Package_Module_NetworkProtection
        Me.LCI_PackageModule_NetworkProtection.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LCI_PackageModule_NetworkProtection.Location = New System.Drawing.Point(0, 196)
        Me.LCI_PackageModule_NetworkProtection.MaxSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_NetworkProtection.MinSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_NetworkProtection.Name = "LCI_PackageModule_NetworkProtection"
        Me.LCI_PackageModule_NetworkProtection.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4)
        Me.LCI_PackageModule_NetworkProtection.Size = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_NetworkProtection.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PackageModule_NetworkProtection.Text = "Network Protection"
        Me.LCI_PackageModule_NetworkProtection.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PackageModule_NetworkProtection.TextSize = New System.Drawing.Size(142, 16)
        '
        'LCI_PackageModule_PowerUser
        '
        Me.LCI_PackageModule_PowerUser.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PackageModule_PowerUser.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PackageModule_PowerUser.Control = Me.CE_Package_Module_PowerUser
        Me.LCI_PackageModule_PowerUser.Location = New System.Drawing.Point(0, 280)
        Me.LCI_PackageModule_PowerUser.MaxSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_PowerUser.MinSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_PowerUser.Name = "LCI_PackageModule_PowerUser"
        Me.LCI_PackageModule_PowerUser.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4)
        Me.LCI_PackageModule_PowerUser.Size = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_PowerUser.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PackageModule_PowerUser.Text = "Power User"
        Me.LCI_PackageModule_PowerUser.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PackageModule_PowerUser.TextSize = New System.Drawing.Size(142, 16)
        '
        'LCI_PackageModule_PatchManagement
        '
        Me.LCI_PackageModule_PatchManagement.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PackageModule_PatchManagement.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PackageModule_PatchManagement.Control = Me.CE_Package_Module_PatchManagement
        Me.LCI_PackageModule_PatchManagement.Location = New System.Drawing.Point(0, 308)
        Me.LCI_PackageModule_PatchManagement.MaxSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_PatchManagement.MinSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_PatchManagement.Name = "LCI_PackageModule_PatchManagement"
        Me.LCI_PackageModule_PatchManagement.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4)
        Me.LCI_PackageModule_PatchManagement.Size = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_PatchManagement.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PackageModule_PatchManagement.Text = "Patch Management"
        Me.LCI_PackageModule_PatchManagement.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PackageModule_PatchManagement.TextSize = New System.Drawing.Size(142, 16)
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LCI_PackageModule_ContentControl, Me.LCI_PackageModule_NetworkAttackDefense})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 224)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(20, -20, 0, 0)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(189, 56)
        Me.LayoutControlGroup2.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        '
        'LCI_PackageModule_ContentControl
        '
        Me.LCI_PackageModule_ContentControl.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PackageModule_ContentControl.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PackageModule_ContentControl.Control = Me.CE_Package_Module_ContentControl
        Me.LCI_PackageModule_ContentControl.Location = New System.Drawing.Point(0, 0)
        Me.LCI_PackageModule_ContentControl.MaxSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_ContentControl.MinSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_ContentControl.Name = "LCI_PackageModule_ContentControl"
        Me.LCI_PackageModule_ContentControl.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4)
        Me.LCI_PackageModule_ContentControl.Size = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_ContentControl.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PackageModule_ContentControl.Text = "Content Control"
        Me.LCI_PackageModule_ContentControl.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PackageModule_ContentControl.TextSize = New System.Drawing.Size(142, 16)
        '
        'LCI_PackageModule_NetworkAttackDefense
        '
        Me.LCI_PackageModule_NetworkAttackDefense.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PackageModule_NetworkAttackDefense.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PackageModule_NetworkAttackDefense.Control = Me.CE_Package_Module_NetworkAttackDefense
        Me.LCI_PackageModule_NetworkAttackDefense.Location = New System.Drawing.Point(0, 28)
        Me.LCI_PackageModule_NetworkAttackDefense.MaxSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_NetworkAttackDefense.MinSize = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_NetworkAttackDefense.Name = "LCI_PackageModule_NetworkAttackDefense"
        Me.LCI_PackageModule_NetworkAttackDefense.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4)
        Me.LCI_PackageModule_NetworkAttackDefense.Size = New System.Drawing.Size(189, 28)
        Me.LCI_PackageModule_NetworkAttackDefense.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PackageModule_NetworkAttackDefense.Text = "Network Attack Defense"
        Me.LCI_PackageModule_NetworkAttackDefense.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PackageModule_NetworkAttackDefense.TextSize = New System.Drawing.Size(142, 16)
        '
        'LCI_PackageRole_ExchangeProtection
        '
        Me.LCI_PackageRole_ExchangeProtection.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PackageRole_ExchangeProtection.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PackageRole_ExchangeProtection.Control = Me.CE_Package_Role_ExchangeProtection
        Me.LCI_PackageRole_ExchangeProtection.Location = New System.Drawing.Point(0, 336)
        Me.LCI_PackageRole_ExchangeProtection.MaxSize = New System.Drawing.Size(0, 24)
        Me.LCI_PackageRole_ExchangeProtection.MinSize = New System.Drawing.Size(24, 24)
        Me.LCI_PackageRole_ExchangeProtection.Name = "LCI_PackageRole_ExchangeProtection"
        Me.LCI_PackageRole_ExchangeProtection.Size = New System.Drawing.Size(189, 24)
        Me.LCI_PackageRole_ExchangeProtection.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PackageRole_ExchangeProtection.Text = "Exchange Protection"
        Me.LCI_PackageRole_ExchangeProtection.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PackageRole_ExchangeProtection.TextSize = New System.Drawing.Size(142, 16)
        '
        'lcPackageStep
        '
        Me.lcPackageStep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcPackageStep.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lcPackageStep.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lcPackageStep.Enabled = False
        Me.lcPackageStep.Location = New System.Drawing.Point(423, 11)
        Me.lcPackageStep.Name = "lcPackageStep"
        Me.lcPackageStep.Size = New System.Drawing.Size(69, 16)
        Me.lcPackageStep.TabIndex = 120
        Me.lcPackageStep.Tag = ""
        Me.lcPackageStep.Text = "Part 5 of 7"
        '
        'tsRemoveCompetitors
        '
        Me.tsRemoveCompetitors.Cursor = System.Windows.Forms.Cursors.Default
        Me.tsRemoveCompetitors.Location = New System.Drawing.Point(126, 514)
        Me.tsRemoveCompetitors.Name = "tsRemoveCompetitors"
        Me.tsRemoveCompetitors.Padding = New System.Windows.Forms.Padding(6)
        Me.tsRemoveCompetitors.Size = New System.Drawing.Size(40, 20)
        Me.tsRemoveCompetitors.TabIndex = 109
        Me.tsRemoveCompetitors.Tag = "packageOption"
        Me.tsRemoveCompetitors.Text = "Remove Competitors"
        Me.tsRemoveCompetitors.UseVisualStyleBackColor = True
        '
        'lcEDRInfo
        '
        Me.lcEDRInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcEDRInfo.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcEDRInfo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lcEDRInfo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lcEDRInfo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcEDRInfo.Location = New System.Drawing.Point(8, 150)
        Me.lcEDRInfo.Name = "lcEDRInfo"
        Me.lcEDRInfo.Size = New System.Drawing.Size(484, 125)
        Me.lcEDRInfo.TabIndex = 121
        Me.lcEDRInfo.Text = resources.GetString("lcEDRInfo.Text")
        Me.lcEDRInfo.Visible = False
        '
        'ucPackageReviewStep12
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lcPackageStep)
        Me.Controls.Add(Me.layoutModules)
        Me.Controls.Add(Me.lcRemoveCompetitors)
        Me.Controls.Add(Me.lcInstallation)
        Me.Controls.Add(Me.lcLanguage)
        Me.Controls.Add(Me.lue_Packages_Language)
        Me.Controls.Add(Me.lcModules)
        Me.Controls.Add(Me.lcTitle)
        Me.Controls.Add(Me.lcTitleDescription)
        Me.Controls.Add(Me.tsRemoveCompetitors)
        Me.Controls.Add(Me.lcEDRInfo)
        Me.Name = "ucPackageReviewStep1"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(500, 560)
        CType(Me.lue_Packages_Language.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutModules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutModules.ResumeLayout(False)
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageModule_AM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageModule_ATC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageModule_AE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageModule_DeviceControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageModule_EDR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageModule_Encryption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageModule_Firewall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageModule_NetworkProtection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageModule_PowerUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageModule_PatchManagement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageModule_ContentControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageModule_NetworkAttackDefense, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PackageRole_ExchangeProtection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lcTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcTitleDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcModules As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcLanguage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lue_Packages_Language As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lcInstallation As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcSettings As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tsRemoveCompetitors As ToggleSwitch
    Friend WithEvents lcRemoveCompetitors As DevExpress.XtraEditors.LabelControl
    Friend WithEvents layoutModules As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents CE_Package_Module_AM As ToggleSwitch
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LCI_PackageModule_AM As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CE_Package_Module_ATC As ToggleSwitch
    Friend WithEvents LCI_PackageModule_ATC As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CE_Package_Module_AdvancedAntiExploit As ToggleSwitch
    Friend WithEvents LCI_PackageModule_AE As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CE_Package_Module_NetworkProtection As ToggleSwitch
    Friend WithEvents CE_Package_Module_Firewall As ToggleSwitch
    Friend WithEvents CE_Package_Modul_Encryption As ToggleSwitch
    Friend WithEvents CE_Package_Module_EDRSensor As ToggleSwitch
    Friend WithEvents CE_Package_Module_DeviceControl As ToggleSwitch
    Friend WithEvents LCI_PackageModule_DeviceControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageModule_EDR As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageModule_Encryption As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageModule_Firewall As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageModule_NetworkProtection As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CE_Package_Module_ContentControl As ToggleSwitch
    Friend WithEvents CE_Package_Module_PatchManagement As ToggleSwitch
    Friend WithEvents CE_Package_Module_PowerUser As ToggleSwitch
    Friend WithEvents CE_Package_Module_NetworkAttackDefense As ToggleSwitch
    Friend WithEvents LCI_PackageModule_PowerUser As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageModule_PatchManagement As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageModule_ContentControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageModule_NetworkAttackDefense As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lcPackageStep As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcEDRInfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CE_Package_Role_ExchangeProtection As ToggleSwitch
    Friend WithEvents LCI_PackageRole_ExchangeProtection As DevExpress.XtraLayout.LayoutControlItem

End Class
