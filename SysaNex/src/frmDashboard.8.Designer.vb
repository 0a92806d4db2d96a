Partial Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart8()
        Me.LabelControl35.Appearance.Options.UseFont = True
        Me.LabelControl35.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl35.LineLocation = DevExpress.XtraEditors.LineLocation.Center
        Me.LabelControl35.LineOrientation = DevExpress.XtraEditors.LabelLineOrientation.Horizontal
        Me.LabelControl35.LineVisible = True
        Me.LabelControl35.Location = New System.Drawing.Point(4, -3)
        Me.LabelControl35.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl35.Name = "LabelControl35"
        Me.LabelControl35.Size = New System.Drawing.Size(818, 27)
        Me.LabelControl35.TabIndex = 91
        Me.LabelControl35.Text = "Deployment Options"
        '
        'PanelControlAutomaticDeploymentRetry
        '
        Me.PanelControlAutomaticDeploymentRetry.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelControlAutomaticDeploymentRetry.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControlAutomaticDeploymentRetry.Controls.Add(Me.lblDeployRetry)
        Me.PanelControlAutomaticDeploymentRetry.Controls.Add(Me.lueDeployRetry)
        Me.PanelControlAutomaticDeploymentRetry.Location = New System.Drawing.Point(4, 35)
        Me.PanelControlAutomaticDeploymentRetry.Name = "PanelControlAutomaticDeploymentRetry"
        Me.PanelControlAutomaticDeploymentRetry.Size = New System.Drawing.Size(825, 31)
        Me.PanelControlAutomaticDeploymentRetry.TabIndex = 103
        '
        'lblDeployRetry
        '
        Me.lblDeployRetry.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lblDeployRetry.Appearance.Options.UseFont = True
        Me.lblDeployRetry.Appearance.Options.UseTextOptions = True
        Me.lblDeployRetry.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblDeployRetry.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblDeployRetry.Location = New System.Drawing.Point(11, 3)
        Me.lblDeployRetry.Name = "lblDeployRetry"
        Me.lblDeployRetry.Size = New System.Drawing.Size(167, 16)
        Me.lblDeployRetry.TabIndex = 85
        Me.lblDeployRetry.Text = "Automatic Deployment Retry:"
        '
        'lueDeployRetry
        '
        Me.lueDeployRetry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lueDeployRetry.Location = New System.Drawing.Point(184, 3)
        Me.lueDeployRetry.Name = "lueDeployRetry"
        Me.lueDeployRetry.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueDeployRetry.Properties.Appearance.Options.UseFont = True
        Me.lueDeployRetry.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueDeployRetry.Properties.AppearanceDropDown.Options.UseFont = True
        Me.lueDeployRetry.Properties.AutoHeight = False
        Me.lueDeployRetry.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueDeployRetry.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("retryMinutes", "Minutes", 20, DevExpress.Utils.FormatType.Numeric, "", False, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("description", "Retry")})
        Me.lueDeployRetry.Properties.DropDownRows = 15
        Me.lueDeployRetry.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.lueDeployRetry.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lueDeployRetry.Properties.NullText = "Not Specified"
        Me.lueDeployRetry.Properties.NullValuePrompt = "Not Specified"
        Me.lueDeployRetry.Properties.PopupSizeable = False
        Me.lueDeployRetry.Properties.ShowFooter = False
        Me.lueDeployRetry.Properties.ShowHeader = False
        Me.lueDeployRetry.Size = New System.Drawing.Size(300, 25)
        Me.lueDeployRetry.TabIndex = 84
        Me.lueDeployRetry.Tag = "EDIT"
        '
        'PanelControlDownloadTimeout
        '
        Me.PanelControlDownloadTimeout.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelControlDownloadTimeout.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControlDownloadTimeout.Controls.Add(Me.LabelControl39)
        Me.PanelControlDownloadTimeout.Controls.Add(Me.lueDownloadTimeout)
        Me.PanelControlDownloadTimeout.Location = New System.Drawing.Point(4, 72)
        Me.PanelControlDownloadTimeout.Name = "PanelControlDownloadTimeout"
        Me.PanelControlDownloadTimeout.Size = New System.Drawing.Size(825, 31)
        Me.PanelControlDownloadTimeout.TabIndex = 100
        '
        'LabelControl39
        '
        Me.LabelControl39.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LabelControl39.Appearance.Options.UseFont = True
        Me.LabelControl39.Appearance.Options.UseTextOptions = True
        Me.LabelControl39.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl39.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl39.Location = New System.Drawing.Point(11, 6)
        Me.LabelControl39.Name = "LabelControl39"
        Me.LabelControl39.Size = New System.Drawing.Size(112, 16)
        Me.LabelControl39.TabIndex = 94
        Me.LabelControl39.Text = "Download Timeout:"
        '
        'lueDownloadTimeout
        '
        Me.lueDownloadTimeout.Location = New System.Drawing.Point(184, 3)
        Me.lueDownloadTimeout.Name = "lueDownloadTimeout"
        Me.lueDownloadTimeout.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueDownloadTimeout.Properties.Appearance.Options.UseFont = True
        Me.lueDownloadTimeout.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueDownloadTimeout.Properties.AppearanceDropDown.Options.UseFont = True
        Me.lueDownloadTimeout.Properties.AutoHeight = False
        Me.lueDownloadTimeout.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueDownloadTimeout.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Timeout MS", "Milliseconds", 20, DevExpress.Utils.FormatType.Numeric, "", False, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("description", "Timeout")})
        Me.lueDownloadTimeout.Properties.DropDownRows = 15
        Me.lueDownloadTimeout.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.lueDownloadTimeout.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lueDownloadTimeout.Properties.NullText = "Not Specified"
        Me.lueDownloadTimeout.Properties.NullValuePrompt = "Not Specified"
        Me.lueDownloadTimeout.Properties.PopupSizeable = False
        Me.lueDownloadTimeout.Properties.ShowFooter = False
        Me.lueDownloadTimeout.Properties.ShowHeader = False
        Me.lueDownloadTimeout.Size = New System.Drawing.Size(296, 25)
        Me.lueDownloadTimeout.TabIndex = 95
        Me.lueDownloadTimeout.Tag = "EDIT"
        '
        'PanelControlEnableSetupDownloader
        '
        Me.PanelControlEnableSetupDownloader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelControlEnableSetupDownloader.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControlEnableSetupDownloader.Controls.Add(Me.tsUseSetupDownloader)
        Me.PanelControlEnableSetupDownloader.Controls.Add(Me.LabelControl42)
        Me.PanelControlEnableSetupDownloader.Location = New System.Drawing.Point(4, 109)
        Me.PanelControlEnableSetupDownloader.Name = "PanelControlEnableSetupDownloader"
        Me.PanelControlEnableSetupDownloader.Size = New System.Drawing.Size(825, 26)
        Me.PanelControlEnableSetupDownloader.TabIndex = 106
        '
        'tsUseSetupDownloader
        '
        Me.tsUseSetupDownloader.Location = New System.Drawing.Point(181, 5)
        Me.tsUseSetupDownloader.Name = "tsUseSetupDownloader"
        Me.tsUseSetupDownloader.Padding = New System.Windows.Forms.Padding(6)
        Me.tsUseSetupDownloader.Size = New System.Drawing.Size(40, 20)
        Me.tsUseSetupDownloader.TabIndex = 94
        Me.tsUseSetupDownloader.UseVisualStyleBackColor = True
        '
        'LabelControl42
        '
        Me.LabelControl42.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LabelControl42.Appearance.Options.UseFont = True
        Me.LabelControl42.Appearance.Options.UseTextOptions = True
        Me.LabelControl42.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl42.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl42.Location = New System.Drawing.Point(10, 5)
        Me.LabelControl42.Name = "LabelControl42"
        Me.LabelControl42.Size = New System.Drawing.Size(152, 16)
        Me.LabelControl42.TabIndex = 93
        Me.LabelControl42.Text = "Enable Setup Downloader:"
        '
        'PanelControlInstallOptions
        '
        Me.PanelControlInstallOptions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelControlInstallOptions.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControlInstallOptions.Controls.Add(Me.LabelControl48)
        Me.PanelControlInstallOptions.Controls.Add(Me.CE_Deployment_AutomaticReboot)
        Me.PanelControlInstallOptions.Controls.Add(Me.LabelControl44)
        Me.PanelControlInstallOptions.Location = New System.Drawing.Point(4, 141)
        Me.PanelControlInstallOptions.Name = "PanelControlInstallOptions"
        Me.PanelControlInstallOptions.Size = New System.Drawing.Size(825, 82)
        Me.PanelControlInstallOptions.TabIndex = 105
        '
        'LabelControl48
        '
        Me.LabelControl48.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl48.Appearance.ForeColor = System.Drawing.Color.DarkOrange
        Me.LabelControl48.Appearance.Options.UseFont = True
        Me.LabelControl48.Appearance.Options.UseForeColor = True
        Me.LabelControl48.Appearance.Options.UseTextOptions = True
        Me.LabelControl48.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl48.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl48.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl48.Enabled = False
        Me.LabelControl48.Location = New System.Drawing.Point(11, 53)
        Me.LabelControl48.Name = "LabelControl48"
        Me.LabelControl48.Size = New System.Drawing.Size(645, 16)
        Me.LabelControl48.TabIndex = 100
        Me.LabelControl48.Tag = ""
        Me.LabelControl48.Text = "When the automatic reboot option is disabled, the endpoint will remain unprotected until the next manual reboot."
        '
        'CE_Deployment_AutomaticReboot
        '
        Me.CE_Deployment_AutomaticReboot.Location = New System.Drawing.Point(3, 28)
        Me.CE_Deployment_AutomaticReboot.MenuManager = Me.BM
        Me.CE_Deployment_AutomaticReboot.Name = "CE_Deployment_AutomaticReboot"
        Me.CE_Deployment_AutomaticReboot.Properties.AllowFocused = False
        Me.CE_Deployment_AutomaticReboot.Properties.Caption = "Automatically reboot if needed"
        Me.CE_Deployment_AutomaticReboot.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.CE_Deployment_AutomaticReboot.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CE_Deployment_AutomaticReboot.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
        Me.CE_Deployment_AutomaticReboot.Properties.NullText = "0"
        Me.CE_Deployment_AutomaticReboot.Properties.ValueChecked = CType(1, Short)
        Me.CE_Deployment_AutomaticReboot.Properties.ValueGrayed = 0
        Me.CE_Deployment_AutomaticReboot.Properties.ValueUnchecked = CType(0, Short)
        Me.CE_Deployment_AutomaticReboot.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CE_Deployment_AutomaticReboot.Size = New System.Drawing.Size(182, 19)
        Me.CE_Deployment_AutomaticReboot.TabIndex = 99
        '
        'LabelControl44
        '
        Me.LabelControl44.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl44.Appearance.Options.UseFont = True
        Me.LabelControl44.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl44.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl44.LineLocation = DevExpress.XtraEditors.LineLocation.Center
        Me.LabelControl44.Location = New System.Drawing.Point(11, 3)
        Me.LabelControl44.LookAndFeel.SkinName = "Office 2013"
        Me.LabelControl44.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelControl44.Name = "LabelControl44"
        Me.LabelControl44.Size = New System.Drawing.Size(136, 19)
        Me.LabelControl44.TabIndex = 98
        Me.LabelControl44.Text = "Installation Options"
        '
        'PanelControlComputerDeployment
        '
        Me.PanelControlComputerDeployment.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelControlComputerDeployment.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControlComputerDeployment.Controls.Add(Me.LabelControl34)
        Me.PanelControlComputerDeployment.Controls.Add(Me.LabelControl41)
        Me.PanelControlComputerDeployment.Controls.Add(Me.RG_SynchronizeEndpointMode)
        Me.PanelControlComputerDeployment.Controls.Add(Me.LabelControl33)
        Me.PanelControlComputerDeployment.Controls.Add(Me.LabelControl40)
        Me.PanelControlComputerDeployment.Controls.Add(Me.LabelControl36)
        Me.PanelControlComputerDeployment.Controls.Add(Me.RG_DestinationMovedAuto)
        Me.PanelControlComputerDeployment.Controls.Add(Me.LabelControl37)
        Me.PanelControlComputerDeployment.Controls.Add(Me.RG_DestinationDeletedAuto)
        Me.PanelControlComputerDeployment.Controls.Add(Me.LabelControl38)
        Me.PanelControlComputerDeployment.Controls.Add(Me.RG_RogueEndpointFoundAuto)
        Me.PanelControlComputerDeployment.Location = New System.Drawing.Point(4, 229)
        Me.PanelControlComputerDeployment.Name = "PanelControlComputerDeployment"
        Me.PanelControlComputerDeployment.Size = New System.Drawing.Size(825, 321)
        Me.PanelControlComputerDeployment.TabIndex = 101
        '
        'LabelControl34
        '
        Me.LabelControl34.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl34.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl34.Appearance.Options.UseFont = True
        Me.LabelControl34.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl34.LineLocation = DevExpress.XtraEditors.LineLocation.Center
        Me.LabelControl34.LineOrientation = DevExpress.XtraEditors.LabelLineOrientation.Horizontal
        Me.LabelControl34.LineVisible = True
        Me.LabelControl34.Location = New System.Drawing.Point(5, -1)
        Me.LabelControl34.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl34.Name = "LabelControl34"
        Me.LabelControl34.Size = New System.Drawing.Size(817, 27)
        Me.LabelControl34.TabIndex = 90
        Me.LabelControl34.Text = "Computer Synchronization Options"
        '
        'LabelControl41
        '
        Me.LabelControl41.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl41.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl41.Appearance.Options.UseFont = True
        Me.LabelControl41.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl41.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl41.LineLocation = DevExpress.XtraEditors.LineLocation.Center
        Me.LabelControl41.LineOrientation = DevExpress.XtraEditors.LabelLineOrientation.Horizontal
        Me.LabelControl41.Location = New System.Drawing.Point(12, 62)
        Me.LabelControl41.Name = "LabelControl41"
        Me.LabelControl41.Size = New System.Drawing.Size(746, 22)
        Me.LabelControl41.TabIndex = 78
        Me.LabelControl41.Text = "Select Computer Synchronization Level"
        '
        'RG_SynchronizeEndpointMode
        '
        Me.RG_SynchronizeEndpointMode.Location = New System.Drawing.Point(12, 90)
        Me.RG_SynchronizeEndpointMode.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RG_SynchronizeEndpointMode.MenuManager = Me.BM
        Me.RG_SynchronizeEndpointMode.Name = "RG_SynchronizeEndpointMode"
        Me.RG_SynchronizeEndpointMode.Properties.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RG_SynchronizeEndpointMode.Properties.Appearance.Options.UseForeColor = True
        Me.RG_SynchronizeEndpointMode.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_SynchronizeEndpointMode.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "Monitor and report synchronized computer status"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(2, Short), "Monitor and handle synchronized computer status"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Automatic computer synchronization")})
        Me.RG_SynchronizeEndpointMode.Size = New System.Drawing.Size(307, 86)
        Me.RG_SynchronizeEndpointMode.TabIndex = 79
        '
        'LabelControl33
        '
        Me.LabelControl33.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl33.Appearance.Options.UseFont = True
        Me.LabelControl33.Location = New System.Drawing.Point(12, 41)
        Me.LabelControl33.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl33.Name = "LabelControl33"
        Me.LabelControl33.Size = New System.Drawing.Size(615, 13)
        Me.LabelControl33.TabIndex = 89
        Me.LabelControl33.Text = "Configure the following sections to deploy the Ixrotix agent on computer in your synchronized inventory"
        '
        'LabelControl40
        '
        Me.LabelControl40.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl40.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl40.Appearance.Options.UseFont = True
        Me.LabelControl40.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl40.LineLocation = DevExpress.XtraEditors.LineLocation.Center
        Me.LabelControl40.LineOrientation = DevExpress.XtraEditors.LabelLineOrientation.Horizontal
        Me.LabelControl40.Location = New System.Drawing.Point(12, 186)
        Me.LabelControl40.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl40.Name = "LabelControl40"
        Me.LabelControl40.Size = New System.Drawing.Size(576, 24)
        Me.LabelControl40.TabIndex = 80
        Me.LabelControl40.Text = "Synchronization Event Handling"
        '
        'LabelControl36
        '
        Me.LabelControl36.Location = New System.Drawing.Point(23, 220)
        Me.LabelControl36.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl36.Name = "LabelControl36"
        Me.LabelControl36.Size = New System.Drawing.Size(89, 13)
        Me.LabelControl36.TabIndex = 88
        Me.LabelControl36.Text = "Destination Moved"
        '
        'RG_DestinationMovedAuto
        '
        Me.RG_DestinationMovedAuto.Location = New System.Drawing.Point(124, 213)
        Me.RG_DestinationMovedAuto.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RG_DestinationMovedAuto.MenuManager = Me.BM
        Me.RG_DestinationMovedAuto.Name = "RG_DestinationMovedAuto"
        Me.RG_DestinationMovedAuto.Properties.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RG_DestinationMovedAuto.Properties.Appearance.Options.UseForeColor = True
        Me.RG_DestinationMovedAuto.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_DestinationMovedAuto.Properties.Columns = 2
        Me.RG_DestinationMovedAuto.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Automatic"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "Manual")})
        Me.RG_DestinationMovedAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RG_DestinationMovedAuto.Size = New System.Drawing.Size(174, 28)
        Me.RG_DestinationMovedAuto.TabIndex = 82
        '
        'LabelControl37
        '
        Me.LabelControl37.Location = New System.Drawing.Point(23, 280)
        Me.LabelControl37.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl37.Name = "LabelControl37"
        Me.LabelControl37.Size = New System.Drawing.Size(76, 13)
        Me.LabelControl37.TabIndex = 87
        Me.LabelControl37.Text = "Rogue Endpoint"
        '
        'RG_DestinationDeletedAuto
        '
        Me.RG_DestinationDeletedAuto.Location = New System.Drawing.Point(124, 244)
        Me.RG_DestinationDeletedAuto.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RG_DestinationDeletedAuto.MenuManager = Me.BM
        Me.RG_DestinationDeletedAuto.Name = "RG_DestinationDeletedAuto"
        Me.RG_DestinationDeletedAuto.Properties.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RG_DestinationDeletedAuto.Properties.Appearance.Options.UseForeColor = True
        Me.RG_DestinationDeletedAuto.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_DestinationDeletedAuto.Properties.Columns = 2
        Me.RG_DestinationDeletedAuto.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Automatic"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "Manual")})
        Me.RG_DestinationDeletedAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RG_DestinationDeletedAuto.Size = New System.Drawing.Size(174, 25)
        Me.RG_DestinationDeletedAuto.TabIndex = 83
        '
        'LabelControl38
        '
        Me.LabelControl38.Location = New System.Drawing.Point(23, 250)
        Me.LabelControl38.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl38.Name = "LabelControl38"
        Me.LabelControl38.Size = New System.Drawing.Size(94, 13)
        Me.LabelControl38.TabIndex = 86
        Me.LabelControl38.Text = "Destination Deleted"
        '
        'RG_RogueEndpointFoundAuto
        '
        Me.RG_RogueEndpointFoundAuto.Location = New System.Drawing.Point(124, 270)
        Me.RG_RogueEndpointFoundAuto.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RG_RogueEndpointFoundAuto.MenuManager = Me.BM
        Me.RG_RogueEndpointFoundAuto.Name = "RG_RogueEndpointFoundAuto"
        Me.RG_RogueEndpointFoundAuto.Properties.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RG_RogueEndpointFoundAuto.Properties.Appearance.Options.UseForeColor = True
        Me.RG_RogueEndpointFoundAuto.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_RogueEndpointFoundAuto.Properties.Columns = 2
        Me.RG_RogueEndpointFoundAuto.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Short), "Automatic"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(0, Short), "Manual")})
        Me.RG_RogueEndpointFoundAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RG_RogueEndpointFoundAuto.Size = New System.Drawing.Size(174, 34)
        Me.RG_RogueEndpointFoundAuto.TabIndex = 84
        '
        'StackPanel1
        '
        Me.StackPanel1.AutoSize = True
        Me.StackPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.StackPanel1.LayoutDirection = DevExpress.Utils.Layout.StackPanelLayoutDirection.TopDown
        Me.StackPanel1.Location = New System.Drawing.Point(20, 6)
        Me.StackPanel1.Name = "StackPanel1"
        Me.StackPanel1.Size = New System.Drawing.Size(0, 0)
        Me.StackPanel1.TabIndex = 102
        '
        'XTP_ComputerEvents
        '
        Me.XTP_ComputerEvents.Controls.Add(Me.GC_ComputerEvents)
        Me.XTP_ComputerEvents.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.XTP_ComputerEvents.Name = "XTP_ComputerEvents"
        Me.XTP_ComputerEvents.Size = New System.Drawing.Size(886, 552)
        Me.XTP_ComputerEvents.Tag = "Computer Events"
        Me.XTP_ComputerEvents.Text = "Computer Events"
        '
        'GC_ComputerEvents
        '
        Me.GC_ComputerEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_ComputerEvents.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GC_ComputerEvents.Location = New System.Drawing.Point(0, 0)
        Me.GC_ComputerEvents.MainView = Me.GV_ComputerEvents
        Me.GC_ComputerEvents.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GC_ComputerEvents.MenuManager = Me.BM
        Me.GC_ComputerEvents.Name = "GC_ComputerEvents"
        Me.GC_ComputerEvents.Size = New System.Drawing.Size(886, 552)
        Me.GC_ComputerEvents.TabIndex = 1
        Me.GC_ComputerEvents.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_ComputerEvents})
        '
        'GV_ComputerEvents
        '
        Me.GV_ComputerEvents.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn6})
        Me.GV_ComputerEvents.DetailHeight = 153
        Me.GV_ComputerEvents.GridControl = Me.GC_ComputerEvents
        Me.GV_ComputerEvents.Name = "GV_ComputerEvents"
        Me.GV_ComputerEvents.OptionsSelection.CheckBoxSelectorColumnWidth = 29
        Me.GV_ComputerEvents.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_ComputerEvents.OptionsSelection.EnableAppearanceHideSelection = False
        Me.GV_ComputerEvents.OptionsSelection.MultiSelect = True
        Me.GV_ComputerEvents.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GV_ComputerEvents.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ComputerEvents.OptionsSelection.ShowCheckBoxSelectorInGroupRow = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ComputerEvents.OptionsSelection.ShowCheckBoxSelectorInPrintExport = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ComputerEvents.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_ComputerEvents.OptionsView.EnableAppearanceOddRow = True
        Me.GV_ComputerEvents.OptionsView.ShowGroupPanel = False
        Me.GV_ComputerEvents.OptionsView.ShowIndicator = False
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "EventId"
        Me.GridColumn1.FieldName = "EventId"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridColumn1.OptionsColumn.ReadOnly = True
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Event Type"
        Me.GridColumn2.FieldName = "EventType"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 1
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Computer Name"
        Me.GridColumn3.FieldName = "ComputerName"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 2
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Client Name"
        Me.GridColumn4.FieldName = "ClientName"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.AllowEdit = False
        Me.GridColumn4.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 3
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "Location Name"
        Me.GridColumn5.FieldName = "LocationName"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.OptionsColumn.AllowEdit = False
        Me.GridColumn5.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 4
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "Generated At"
        Me.GridColumn6.FieldName = "GeneratedAt"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.OptionsColumn.AllowEdit = False
        Me.GridColumn6.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridColumn6.UnboundDataType = GetType(Date)
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 5
        '
        'XTP_ManageSettings
        '
        Me.XTP_ManageSettings.Controls.Add(Me.PA_ManageSettings)
        Me.XTP_ManageSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.XTP_ManageSettings.Name = "XTP_ManageSettings"
        Me.XTP_ManageSettings.Size = New System.Drawing.Size(886, 552)
        Me.XTP_ManageSettings.Tag = "Settings"
        Me.XTP_ManageSettings.Text = "Settings"
        '
        'PA_ManageSettings
        '
        Me.PA_ManageSettings.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PA_ManageSettings.Controls.Add(Me.lblTicketPriorityFailover)
        Me.PA_ManageSettings.Controls.Add(Me.lueTicketPriority)
        Me.PA_ManageSettings.Controls.Add(Me.lblTicketPriority)
        Me.PA_ManageSettings.Controls.Add(Me.SeparatorControl3)
        Me.PA_ManageSettings.Controls.Add(Me.LabelControl47)
        Me.PA_ManageSettings.Controls.Add(Me.SeparatorControl2)
        Me.PA_ManageSettings.Controls.Add(Me.LabelControl46)
        Me.PA_ManageSettings.Controls.Add(Me.SeparatorControl1)
        Me.PA_ManageSettings.Controls.Add(Me.LabelControl45)
        Me.PA_ManageSettings.Controls.Add(Me.checkEditPSATicketIfNoAgr)
        Me.PA_ManageSettings.Controls.Add(Me.checkEditAgrStatusCancelled)
        Me.PA_ManageSettings.Controls.Add(Me.checkEditAgrStatusInactive)
        Me.PA_ManageSettings.Controls.Add(Me.checkEditAgrStatusExpired)
        Me.PA_ManageSettings.Controls.Add(Me.checkEditAgrStatusActive)
        Me.PA_ManageSettings.Controls.Add(Me.LabelControl43)
        Me.PA_ManageSettings.Controls.Add(Me.leProduct)
        Me.PA_ManageSettings.Controls.Add(Me.lblProduct)
        Me.PA_ManageSettings.Controls.Add(Me.lueAgreementType)
        Me.PA_ManageSettings.Controls.Add(Me.lblAgreementType)
        Me.PA_ManageSettings.Controls.Add(Me.tePrivateKey)
        Me.PA_ManageSettings.Controls.Add(Me.lblPrivateKey)
        Me.PA_ManageSettings.Controls.Add(Me.tePublicKey)
        Me.PA_ManageSettings.Controls.Add(Me.lblPublicKey)
        Me.PA_ManageSettings.Controls.Add(Me.teConnectWiseCompanyId)
        Me.PA_ManageSettings.Controls.Add(Me.lblConnectWiseCompanyId)
        Me.PA_ManageSettings.Controls.Add(Me.teManageApiUrl)
        Me.PA_ManageSettings.Controls.Add(Me.lblManageAPIUrl)
        Me.PA_ManageSettings.Controls.Add(Me.lbl_Manage_Validation)
        Me.PA_ManageSettings.Controls.Add(Me.lbl_ManageCredentials_Validation)
        Me.PA_ManageSettings.Controls.Add(Me.lblManageSettingsTitle)
        Me.PA_ManageSettings.Controls.Add(Me.lblManageSettingsDescription)
        Me.PA_ManageSettings.Controls.Add(Me.lblManagePluginMissingWarning)
        Me.PA_ManageSettings.Controls.Add(Me.SB_ValidateManageAPI)
        Me.PA_ManageSettings.Location = New System.Drawing.Point(14, 7)
        Me.PA_ManageSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.PA_ManageSettings.Name = "PA_ManageSettings"
        Me.PA_ManageSettings.Size = New System.Drawing.Size(697, 739)
        Me.PA_ManageSettings.TabIndex = 0
        '
        'lblTicketPriorityFailover
        '
        Me.lblTicketPriorityFailover.Location = New System.Drawing.Point(375, 490)
        Me.lblTicketPriorityFailover.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lblTicketPriorityFailover.Name = "lblTicketPriorityFailover"
        Me.lblTicketPriorityFailover.Size = New System.Drawing.Size(42, 13)
        Me.lblTicketPriorityFailover.TabIndex = 78
        Me.lblTicketPriorityFailover.Text = "Fallback:"
        Me.lblTicketPriorityFailover.Visible = False
        '
        'lueTicketPriority
        '
        Me.lueTicketPriority.Location = New System.Drawing.Point(172, 485)
        Me.lueTicketPriority.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lueTicketPriority.MenuManager = Me.BM
        Me.lueTicketPriority.Name = "lueTicketPriority"
        Me.lueTicketPriority.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueTicketPriority.Properties.NullText = "(Select One)"
        Me.lueTicketPriority.Size = New System.Drawing.Size(195, 20)
        Me.lueTicketPriority.TabIndex = 77
        '
        'lblTicketPriority
        '
        Me.lblTicketPriority.Location = New System.Drawing.Point(33, 488)
        Me.lblTicketPriority.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lblTicketPriority.Name = "lblTicketPriority"
        Me.lblTicketPriority.Size = New System.Drawing.Size(66, 13)
        Me.lblTicketPriority.TabIndex = 76
        Me.lblTicketPriority.Text = "Select priority"
        '
        'SeparatorControl3
        '
        Me.SeparatorControl3.BackColor = System.Drawing.Color.Transparent
        Me.SeparatorControl3.LineColor = System.Drawing.Color.Black
        Me.SeparatorControl3.Location = New System.Drawing.Point(5, 452)
        Me.SeparatorControl3.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.SeparatorControl3.Name = "SeparatorControl3"
        Me.SeparatorControl3.Padding = New System.Windows.Forms.Padding(9, 0, 9, 9)
        Me.SeparatorControl3.Size = New System.Drawing.Size(603, 12)
        Me.SeparatorControl3.TabIndex = 75
        '
        'LabelControl47
        '
        Me.LabelControl47.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl47.Appearance.Options.UseFont = True
        Me.LabelControl47.Location = New System.Drawing.Point(14, 431)
        Me.LabelControl47.Name = "LabelControl47"
        Me.LabelControl47.Size = New System.Drawing.Size(119, 13)
        Me.LabelControl47.TabIndex = 74
        Me.LabelControl47.Text = "Service Desk Options"
        '
        'SeparatorControl2
        '
        Me.SeparatorControl2.BackColor = System.Drawing.Color.Transparent
        Me.SeparatorControl2.LineColor = System.Drawing.Color.Black
        Me.SeparatorControl2.Location = New System.Drawing.Point(5, 382)
        Me.SeparatorControl2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.SeparatorControl2.Name = "SeparatorControl2"
        Me.SeparatorControl2.Padding = New System.Windows.Forms.Padding(9, 0, 9, 9)
        Me.SeparatorControl2.Size = New System.Drawing.Size(603, 13)
        Me.SeparatorControl2.TabIndex = 73
        '
        'LabelControl46
        '
        Me.LabelControl46.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl46.Appearance.Options.UseFont = True
        Me.LabelControl46.Location = New System.Drawing.Point(15, 366)
        Me.LabelControl46.Name = "LabelControl46"
        Me.LabelControl46.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl46.TabIndex = 72
        Me.LabelControl46.Text = "Products"
        '
        'SeparatorControl1
        '
        Me.SeparatorControl1.BackColor = System.Drawing.Color.Transparent
        Me.SeparatorControl1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SeparatorControl1.LineColor = System.Drawing.Color.Black
        Me.SeparatorControl1.Location = New System.Drawing.Point(5, 234)
        Me.SeparatorControl1.Name = "SeparatorControl1"
        Me.SeparatorControl1.Padding = New System.Windows.Forms.Padding(9, 0, 9, 9)
        Me.SeparatorControl1.Size = New System.Drawing.Size(603, 17)
        Me.SeparatorControl1.TabIndex = 71
        '
        'LabelControl45
        '
        Me.LabelControl45.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl45.Appearance.Options.UseFont = True
        Me.LabelControl45.Location = New System.Drawing.Point(15, 223)
        Me.LabelControl45.Name = "LabelControl45"
        Me.LabelControl45.Size = New System.Drawing.Size(43, 13)
        Me.LabelControl45.TabIndex = 70
        Me.LabelControl45.Text = "Finance"
        '
        'checkEditPSATicketIfNoAgr
        '
        Me.checkEditPSATicketIfNoAgr.Location = New System.Drawing.Point(15, 466)
        Me.checkEditPSATicketIfNoAgr.MenuManager = Me.BM
        Me.checkEditPSATicketIfNoAgr.Name = "checkEditPSATicketIfNoAgr"
        Me.checkEditPSATicketIfNoAgr.Properties.Caption = "Create PSA service ticket if no active agreement is available"
        Me.checkEditPSATicketIfNoAgr.Size = New System.Drawing.Size(374, 19)
        Me.checkEditPSATicketIfNoAgr.TabIndex = 68
        '
        'checkEditAgrStatusCancelled
        '
        Me.checkEditAgrStatusCancelled.Location = New System.Drawing.Point(176, 345)
        Me.checkEditAgrStatusCancelled.MenuManager = Me.BM
        Me.checkEditAgrStatusCancelled.Name = "checkEditAgrStatusCancelled"
        Me.checkEditAgrStatusCancelled.Properties.Caption = "Cancelled"
        Me.checkEditAgrStatusCancelled.Size = New System.Drawing.Size(94, 19)
        Me.checkEditAgrStatusCancelled.TabIndex = 67
        '
        'checkEditAgrStatusInactive
        '
        Me.checkEditAgrStatusInactive.Location = New System.Drawing.Point(176, 327)
        Me.checkEditAgrStatusInactive.MenuManager = Me.BM
        Me.checkEditAgrStatusInactive.Name = "checkEditAgrStatusInactive"
        Me.checkEditAgrStatusInactive.Properties.Caption = "Inactive"
        Me.checkEditAgrStatusInactive.Size = New System.Drawing.Size(94, 19)
        Me.checkEditAgrStatusInactive.TabIndex = 66
        '
        'checkEditAgrStatusExpired
        '
        Me.checkEditAgrStatusExpired.Location = New System.Drawing.Point(176, 310)
        Me.checkEditAgrStatusExpired.MenuManager = Me.BM
        Me.checkEditAgrStatusExpired.Name = "checkEditAgrStatusExpired"
        Me.checkEditAgrStatusExpired.Properties.Caption = "Expired"
        Me.checkEditAgrStatusExpired.Size = New System.Drawing.Size(94, 19)
        Me.checkEditAgrStatusExpired.TabIndex = 65
        '
        'checkEditAgrStatusActive
        '
        Me.checkEditAgrStatusActive.EditValue = True
        Me.checkEditAgrStatusActive.Enabled = False
        Me.checkEditAgrStatusActive.Location = New System.Drawing.Point(176, 292)
        Me.checkEditAgrStatusActive.MenuManager = Me.BM
        Me.checkEditAgrStatusActive.Name = "checkEditAgrStatusActive"
        Me.checkEditAgrStatusActive.Properties.Caption = "Active"
        Me.checkEditAgrStatusActive.Size = New System.Drawing.Size(94, 19)
        Me.checkEditAgrStatusActive.TabIndex = 64
        '
        'LabelControl43
        '
        Me.LabelControl43.Location = New System.Drawing.Point(15, 292)
        Me.LabelControl43.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl43.Name = "LabelControl43"
        Me.LabelControl43.Size = New System.Drawing.Size(102, 13)
        Me.LabelControl43.TabIndex = 63
        Me.LabelControl43.Text = "Covered Agreements"
        '
        'leProduct
        '
        Me.leProduct.Location = New System.Drawing.Point(174, 400)
        Me.leProduct.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.leProduct.MenuManager = Me.BM
        Me.leProduct.Name = "leProduct"
        Me.leProduct.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.leProduct.Properties.NullText = "(Select One)"
        Me.leProduct.Size = New System.Drawing.Size(425, 20)
        Me.leProduct.TabIndex = 14
        '
        'lblProduct
        '
        Me.lblProduct.Location = New System.Drawing.Point(14, 403)
        Me.lblProduct.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lblProduct.Name = "lblProduct"
    End Sub
End Class
