<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAddonSelect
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
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LC_Addons = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.CE_AddonAdvancedThreatSecurity = New SysaNex.ToggleSwitch()
        Me.CE_AddonEmailSecurity = New SysaNex.ToggleSwitch()
        Me.CE_AddonFullDiskEncryption = New SysaNex.ToggleSwitch()
        Me.CE_AddonPatchManagement = New SysaNex.ToggleSwitch()
        Me.CE_AddonHyperDetect = New SysaNex.ToggleSwitch()
        Me.CE_AddonEventCorrelator = New SysaNex.ToggleSwitch()
        Me.CE_AddonSandboxAnalyzer = New SysaNex.ToggleSwitch()
        Me.CE_AddonExchange = New SysaNex.ToggleSwitch()
        Me.CE_AddonRemoteEnginesScanning = New SysaNex.ToggleSwitch()
        Me.LCI_SecurityForExchange = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_RemoteEnginesScanning = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_PatchManagement = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_EventCorrelator = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_EmailSecurity = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_FullDiskEncryption = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_AdvancedThreatSecurity = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_HyperDetect = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCI_SandboxAnalyzer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcPackageAddOnStep = New DevExpress.XtraEditors.LabelControl()
        CType(Me.LC_Addons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LC_Addons.SuspendLayout()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_SecurityForExchange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_RemoteEnginesScanning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_PatchManagement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_EventCorrelator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_EmailSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_FullDiskEncryption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_AdvancedThreatSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_HyperDetect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCI_SandboxAnalyzer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl2
        '
        Me.LabelControl2.AllowHtmlString = True
        Me.LabelControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl2.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl2.Location = New System.Drawing.Point(8, 36)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(484, 80)
        Me.LabelControl2.TabIndex = 67
        Me.LabelControl2.Text = "The following Ixrotix add-ons will be enabled for the previously selected prod" &
    "uct type." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can" &
    " manage these add-ons at any time in the Ixrotix BridaTix section, under <" &
    "b>Client Subscriptions</b>."
        '
        'LabelControl3
        '
        Me.LabelControl3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl3.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl3.LineLocation = DevExpress.XtraEditors.LineLocation.Near
        Me.LabelControl3.LineVisible = True
        Me.LabelControl3.Location = New System.Drawing.Point(8, 9)
        Me.LabelControl3.LookAndFeel.SkinName = "Office 2013"
        Me.LabelControl3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(300, 21)
        Me.LabelControl3.TabIndex = 68
        Me.LabelControl3.Text = "Add-on Management"
        '
        'lcPackageAddOnStep
        '
        Me.lcPackageAddOnStep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcPackageAddOnStep.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lcPackageAddOnStep.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lcPackageAddOnStep.Enabled = False
        Me.lcPackageAddOnStep.Location = New System.Drawing.Point(423, 11)
        Me.lcPackageAddOnStep.Name = "lcPackageAddOnStep"
        Me.lcPackageAddOnStep.Size = New System.Drawing.Size(69, 16)
        Me.lcPackageAddOnStep.TabIndex = 120
        Me.lcPackageAddOnStep.Tag = ""
        Me.lcPackageAddOnStep.Text = "Part 1 of 4"
        '
        'LC_Addons
        '
        Me.LC_Addons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LC_Addons.BackColor = System.Drawing.Color.White
        Me.LC_Addons.Controls.Add(Me.CE_AddonAdvancedThreatSecurity)
        Me.LC_Addons.Controls.Add(Me.CE_AddonEmailSecurity)
        Me.LC_Addons.Controls.Add(Me.CE_AddonFullDiskEncryption)
        Me.LC_Addons.Controls.Add(Me.CE_AddonPatchManagement)
        Me.LC_Addons.Controls.Add(Me.CE_AddonHyperDetect)
        Me.LC_Addons.Controls.Add(Me.CE_AddonEventCorrelator)
        Me.LC_Addons.Controls.Add(Me.CE_AddonSandboxAnalyzer)
        Me.LC_Addons.Controls.Add(Me.CE_AddonExchange)
        Me.LC_Addons.Controls.Add(Me.CE_AddonRemoteEnginesScanning)
        Me.LC_Addons.Location = New System.Drawing.Point(0, 150)
        Me.LC_Addons.LookAndFeel.SkinName = "Office 2013"
        Me.LC_Addons.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LC_Addons.Name = "LC_Addons"
        Me.LC_Addons.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(583, 160, 1005, 581)
        Me.LC_Addons.Root = Me.LayoutControlGroup1
        Me.LC_Addons.Size = New System.Drawing.Size(324, 249)
        Me.LC_Addons.TabIndex = 69
        Me.LC_Addons.Text = "LayoutControl1"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LCI_SecurityForExchange, Me.LCI_RemoteEnginesScanning, Me.LCI_PatchManagement, Me.LCI_EventCorrelator, Me.LCI_EmailSecurity, Me.LCI_FullDiskEncryption, Me.LCI_AdvancedThreatSecurity, Me.LayoutControlGroup3})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(324, 249)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LCI_HyperDetect, Me.LCI_SandboxAnalyzer})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 120)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(20, -20, 0, 0)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(304, 48)
        Me.LayoutControlGroup3.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        '
        'CE_AddonAdvancedThreatSecurity
        '
        Me.CE_AddonAdvancedThreatSecurity.Location = New System.Drawing.Point(12, 108)
        Me.CE_AddonAdvancedThreatSecurity.Name = "CE_AddonAdvancedThreatSecurity"
        Me.CE_AddonAdvancedThreatSecurity.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_AddonAdvancedThreatSecurity.Size = New System.Drawing.Size(40, 20)
        Me.CE_AddonAdvancedThreatSecurity.TabIndex = 70
        '
        'CE_AddonEmailSecurity
        '
        Me.CE_AddonEmailSecurity.Location = New System.Drawing.Point(12, 204)
        Me.CE_AddonEmailSecurity.Name = "CE_AddonEmailSecurity"
        Me.CE_AddonEmailSecurity.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_AddonEmailSecurity.Size = New System.Drawing.Size(40, 20)
        Me.CE_AddonEmailSecurity.TabIndex = 44
        '
        'CE_AddonFullDiskEncryption
        '
        Me.CE_AddonFullDiskEncryption.Location = New System.Drawing.Point(12, 36)
        Me.CE_AddonFullDiskEncryption.Name = "CE_AddonFullDiskEncryption"
        Me.CE_AddonFullDiskEncryption.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_AddonFullDiskEncryption.Size = New System.Drawing.Size(40, 20)
        Me.CE_AddonFullDiskEncryption.TabIndex = 3
        '
        'CE_AddonPatchManagement
        '
        Me.CE_AddonPatchManagement.Location = New System.Drawing.Point(12, 84)
        Me.CE_AddonPatchManagement.Name = "CE_AddonPatchManagement"
        Me.CE_AddonPatchManagement.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_AddonPatchManagement.Size = New System.Drawing.Size(40, 20)
        Me.CE_AddonPatchManagement.TabIndex = 30
        '
        'CE_AddonHyperDetect
        '
        Me.CE_AddonHyperDetect.Location = New System.Drawing.Point(32, 132)
        Me.CE_AddonHyperDetect.Name = "CE_AddonHyperDetect"
        Me.CE_AddonHyperDetect.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_AddonHyperDetect.Size = New System.Drawing.Size(40, 20)
        Me.CE_AddonHyperDetect.TabIndex = 23
        '
        'CE_AddonEventCorrelator
        '
        Me.CE_AddonEventCorrelator.Location = New System.Drawing.Point(12, 180)
        Me.CE_AddonEventCorrelator.Name = "CE_AddonEventCorrelator"
        Me.CE_AddonEventCorrelator.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_AddonEventCorrelator.Size = New System.Drawing.Size(40, 20)
        Me.CE_AddonEventCorrelator.TabIndex = 31
        '
        'CE_AddonSandboxAnalyzer
        '
        Me.CE_AddonSandboxAnalyzer.Location = New System.Drawing.Point(32, 156)
        Me.CE_AddonSandboxAnalyzer.Name = "CE_AddonSandboxAnalyzer"
        Me.CE_AddonSandboxAnalyzer.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_AddonSandboxAnalyzer.Size = New System.Drawing.Size(40, 20)
        Me.CE_AddonSandboxAnalyzer.TabIndex = 29
        '
        'CE_AddonExchange
        '
        Me.CE_AddonExchange.Location = New System.Drawing.Point(12, 12)
        Me.CE_AddonExchange.Name = "CE_AddonExchange"
        Me.CE_AddonExchange.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_AddonExchange.Size = New System.Drawing.Size(40, 20)
        Me.CE_AddonExchange.TabIndex = 2
        '
        'CE_AddonRemoteEnginesScanning
        '
        Me.CE_AddonRemoteEnginesScanning.Location = New System.Drawing.Point(12, 60)
        Me.CE_AddonRemoteEnginesScanning.Name = "CE_AddonRemoteEnginesScanning"
        Me.CE_AddonRemoteEnginesScanning.Padding = New System.Windows.Forms.Padding(6)
        Me.CE_AddonRemoteEnginesScanning.Size = New System.Drawing.Size(40, 20)
        Me.CE_AddonRemoteEnginesScanning.TabIndex = 17
        '
        'LCI_SecurityForExchange
        '
        Me.LCI_SecurityForExchange.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_SecurityForExchange.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_SecurityForExchange.Control = Me.CE_AddonExchange
        Me.LCI_SecurityForExchange.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LCI_SecurityForExchange.Location = New System.Drawing.Point(0, 0)
        Me.LCI_SecurityForExchange.MaxSize = New System.Drawing.Size(258, 24)
        Me.LCI_SecurityForExchange.MinSize = New System.Drawing.Size(258, 24)
        Me.LCI_SecurityForExchange.Name = "LCI_SecurityForExchange"
        Me.LCI_SecurityForExchange.Size = New System.Drawing.Size(304, 24)
        Me.LCI_SecurityForExchange.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_SecurityForExchange.Text = "Security for Exchange"
        Me.LCI_SecurityForExchange.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_SecurityForExchange.TextSize = New System.Drawing.Size(211, 16)
        '
        'LCI_RemoteEnginesScanning
        '
        Me.LCI_RemoteEnginesScanning.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_RemoteEnginesScanning.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_RemoteEnginesScanning.Control = Me.CE_AddonRemoteEnginesScanning
        Me.LCI_RemoteEnginesScanning.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LCI_RemoteEnginesScanning.Location = New System.Drawing.Point(0, 48)
        Me.LCI_RemoteEnginesScanning.MaxSize = New System.Drawing.Size(258, 24)
        Me.LCI_RemoteEnginesScanning.MinSize = New System.Drawing.Size(258, 24)
        Me.LCI_RemoteEnginesScanning.Name = "LCI_RemoteEnginesScanning"
        Me.LCI_RemoteEnginesScanning.Size = New System.Drawing.Size(304, 24)
        Me.LCI_RemoteEnginesScanning.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_RemoteEnginesScanning.Text = "Security for Virtualized Environments"
        Me.LCI_RemoteEnginesScanning.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_RemoteEnginesScanning.TextSize = New System.Drawing.Size(211, 16)
        '
        'LCI_PatchManagement
        '
        Me.LCI_PatchManagement.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_PatchManagement.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_PatchManagement.Control = Me.CE_AddonPatchManagement
        Me.LCI_PatchManagement.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LCI_PatchManagement.Location = New System.Drawing.Point(0, 72)
        Me.LCI_PatchManagement.MaxSize = New System.Drawing.Size(258, 24)
        Me.LCI_PatchManagement.MinSize = New System.Drawing.Size(258, 24)
        Me.LCI_PatchManagement.Name = "LCI_PatchManagement"
        Me.LCI_PatchManagement.Size = New System.Drawing.Size(304, 24)
        Me.LCI_PatchManagement.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_PatchManagement.Text = "Patch Management"
        Me.LCI_PatchManagement.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_PatchManagement.TextSize = New System.Drawing.Size(211, 16)
        '
        'LCI_EventCorrelator
        '
        Me.LCI_EventCorrelator.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_EventCorrelator.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_EventCorrelator.Control = Me.CE_AddonEventCorrelator
        Me.LCI_EventCorrelator.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LCI_EventCorrelator.Location = New System.Drawing.Point(0, 168)
        Me.LCI_EventCorrelator.MaxSize = New System.Drawing.Size(258, 24)
        Me.LCI_EventCorrelator.MinSize = New System.Drawing.Size(258, 24)
        Me.LCI_EventCorrelator.Name = "LCI_EventCorrelator"
        Me.LCI_EventCorrelator.Size = New System.Drawing.Size(304, 24)
        Me.LCI_EventCorrelator.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_EventCorrelator.Text = "Endpoint Detection and Response"
        Me.LCI_EventCorrelator.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_EventCorrelator.TextSize = New System.Drawing.Size(211, 16)
        '
        'LCI_EmailSecurity
        '
        Me.LCI_EmailSecurity.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_EmailSecurity.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_EmailSecurity.Control = Me.CE_AddonEmailSecurity
        Me.LCI_EmailSecurity.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LCI_EmailSecurity.Location = New System.Drawing.Point(0, 192)
        Me.LCI_EmailSecurity.MaxSize = New System.Drawing.Size(258, 24)
        Me.LCI_EmailSecurity.MinSize = New System.Drawing.Size(258, 24)
        Me.LCI_EmailSecurity.Name = "LCI_EmailSecurity"
        Me.LCI_EmailSecurity.Size = New System.Drawing.Size(304, 37)
        Me.LCI_EmailSecurity.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_EmailSecurity.Text = "Email Security"
        Me.LCI_EmailSecurity.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_EmailSecurity.TextSize = New System.Drawing.Size(211, 16)
        '
        'LCI_FullDiskEncryption
        '
        Me.LCI_FullDiskEncryption.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_FullDiskEncryption.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_FullDiskEncryption.Control = Me.CE_AddonFullDiskEncryption
        Me.LCI_FullDiskEncryption.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LCI_FullDiskEncryption.Location = New System.Drawing.Point(0, 24)
        Me.LCI_FullDiskEncryption.MaxSize = New System.Drawing.Size(258, 24)
        Me.LCI_FullDiskEncryption.MinSize = New System.Drawing.Size(258, 24)
        Me.LCI_FullDiskEncryption.Name = "LCI_FullDiskEncryption"
        Me.LCI_FullDiskEncryption.Size = New System.Drawing.Size(304, 24)
        Me.LCI_FullDiskEncryption.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_FullDiskEncryption.Text = "Full Disk Encryption"
        Me.LCI_FullDiskEncryption.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_FullDiskEncryption.TextSize = New System.Drawing.Size(211, 16)
        '
        'LCI_AdvancedThreatSecurity
        '
        Me.LCI_AdvancedThreatSecurity.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_AdvancedThreatSecurity.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_AdvancedThreatSecurity.Control = Me.CE_AddonAdvancedThreatSecurity
        Me.LCI_AdvancedThreatSecurity.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LCI_AdvancedThreatSecurity.Location = New System.Drawing.Point(0, 96)
        Me.LCI_AdvancedThreatSecurity.MaxSize = New System.Drawing.Size(258, 24)
        Me.LCI_AdvancedThreatSecurity.MinSize = New System.Drawing.Size(258, 24)
        Me.LCI_AdvancedThreatSecurity.Name = "LCI_AdvancedThreatSecurity"
        Me.LCI_AdvancedThreatSecurity.Size = New System.Drawing.Size(304, 24)
        Me.LCI_AdvancedThreatSecurity.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_AdvancedThreatSecurity.Text = "Advanced Threat Security"
        Me.LCI_AdvancedThreatSecurity.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_AdvancedThreatSecurity.TextSize = New System.Drawing.Size(211, 16)
        '
        'LCI_HyperDetect
        '
        Me.LCI_HyperDetect.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_HyperDetect.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_HyperDetect.Control = Me.CE_AddonHyperDetect
        Me.LCI_HyperDetect.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LCI_HyperDetect.Location = New System.Drawing.Point(0, 0)
        Me.LCI_HyperDetect.MaxSize = New System.Drawing.Size(258, 24)
        Me.LCI_HyperDetect.MinSize = New System.Drawing.Size(258, 24)
        Me.LCI_HyperDetect.Name = "LCI_HyperDetect"
        Me.LCI_HyperDetect.Size = New System.Drawing.Size(304, 24)
        Me.LCI_HyperDetect.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_HyperDetect.Text = "HyperDetect"
        Me.LCI_HyperDetect.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_HyperDetect.TextSize = New System.Drawing.Size(211, 16)
        '
        'LCI_SandboxAnalyzer
        '
        Me.LCI_SandboxAnalyzer.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LCI_SandboxAnalyzer.AppearanceItemCaption.Options.UseFont = True
        Me.LCI_SandboxAnalyzer.Control = Me.CE_AddonSandboxAnalyzer
        Me.LCI_SandboxAnalyzer.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LCI_SandboxAnalyzer.Location = New System.Drawing.Point(0, 24)
        Me.LCI_SandboxAnalyzer.MaxSize = New System.Drawing.Size(258, 24)
        Me.LCI_SandboxAnalyzer.MinSize = New System.Drawing.Size(258, 24)
        Me.LCI_SandboxAnalyzer.Name = "LCI_SandboxAnalyzer"
        Me.LCI_SandboxAnalyzer.Size = New System.Drawing.Size(304, 24)
        Me.LCI_SandboxAnalyzer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCI_SandboxAnalyzer.Text = "Sandbox Analyzer"
        Me.LCI_SandboxAnalyzer.TextLocation = DevExpress.Utils.Locations.Right
        Me.LCI_SandboxAnalyzer.TextSize = New System.Drawing.Size(211, 16)
        '
        'ucAddonSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.LC_Addons)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.lcPackageAddOnStep)
        Me.Name = "ucAddonSelect"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(500, 400)
        CType(Me.LC_Addons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LC_Addons.ResumeLayout(False)
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_SecurityForExchange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_RemoteEnginesScanning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_PatchManagement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_EventCorrelator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_EmailSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_FullDiskEncryption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_AdvancedThreatSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_HyperDetect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCI_SandboxAnalyzer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LC_Addons As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents CE_AddonAdvancedThreatSecurity As ToggleSwitch
    Friend WithEvents CE_AddonEmailSecurity As ToggleSwitch
    Friend WithEvents CE_AddonFullDiskEncryption As ToggleSwitch
    Friend WithEvents CE_AddonPatchManagement As ToggleSwitch
    Friend WithEvents CE_AddonHyperDetect As ToggleSwitch
    Friend WithEvents CE_AddonEventCorrelator As ToggleSwitch
    Friend WithEvents CE_AddonSandboxAnalyzer As ToggleSwitch
    Friend WithEvents CE_AddonExchange As ToggleSwitch
    Friend WithEvents CE_AddonRemoteEnginesScanning As ToggleSwitch
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LCI_SecurityForExchange As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_RemoteEnginesScanning As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PatchManagement As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_HyperDetect As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_SandboxAnalyzer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_EventCorrelator As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_EmailSecurity As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_FullDiskEncryption As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_AdvancedThreatSecurity As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lcPackageAddOnStep As DevExpress.XtraEditors.LabelControl
End Class
