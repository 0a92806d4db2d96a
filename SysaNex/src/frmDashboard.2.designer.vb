Partial Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDashboard))
        Me.NBI_ClientAddons.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_ClientAddons.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_ClientAddons.AppearancePressed.FontSizeDelta = 2
        Me.NBI_ClientAddons.AppearancePressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.NBI_ClientAddons.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_ClientAddons.AppearancePressed.Options.UseFont = True
        Me.NBI_ClientAddons.AppearancePressed.Options.UseForeColor = True
        Me.NBI_ClientAddons.CanDrag = False
        Me.NBI_ClientAddons.Caption = "Client Subscriptions"
        Me.NBI_ClientAddons.Name = "NBI_ClientAddons"
        '
        'NBI_EDR_Rules
        '
        Me.NBI_EDR_Rules.Appearance.FontSizeDelta = 2
        Me.NBI_EDR_Rules.Appearance.Options.UseFont = True
        Me.NBI_EDR_Rules.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_EDR_Rules.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_EDR_Rules.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_EDR_Rules.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_EDR_Rules.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_EDR_Rules.AppearancePressed.FontSizeDelta = 2
        Me.NBI_EDR_Rules.AppearancePressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.NBI_EDR_Rules.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_EDR_Rules.AppearancePressed.Options.UseFont = True
        Me.NBI_EDR_Rules.AppearancePressed.Options.UseForeColor = True
        Me.NBI_EDR_Rules.CanDrag = False
        Me.NBI_EDR_Rules.Caption = "EDR Rules"
        Me.NBI_EDR_Rules.Name = "NBI_EDR_Rules"
        '
        'NBG
        '
        Me.NBG.Caption = "Deployment"
        Me.NBG.DragDropFlags = CType(0, DevExpress.XtraNavBar.NavBarDragDrop)
        Me.NBG.Expanded = True
        Me.NBG.GroupCaptionUseImage = DevExpress.XtraNavBar.NavBarImage.Large
        Me.NBG.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_Deployment_Settings), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_ComputerEvents), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_AutoDeployments), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_Deployment), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_DeploymentExclusions), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_DeploymentHistory)})
        Me.NBG.Name = "NBG"
        '
        'NBI_Deployment_Settings
        '
        Me.NBI_Deployment_Settings.Appearance.FontSizeDelta = 2
        Me.NBI_Deployment_Settings.Appearance.Options.UseFont = True
        Me.NBI_Deployment_Settings.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Deployment_Settings.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Deployment_Settings.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_Deployment_Settings.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_Deployment_Settings.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_Deployment_Settings.AppearancePressed.FontSizeDelta = 2
        Me.NBI_Deployment_Settings.AppearancePressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.NBI_Deployment_Settings.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Deployment_Settings.AppearancePressed.Options.UseFont = True
        Me.NBI_Deployment_Settings.AppearancePressed.Options.UseForeColor = True
        Me.NBI_Deployment_Settings.CanDrag = False
        Me.NBI_Deployment_Settings.Caption = "Deployment Settings"
        Me.NBI_Deployment_Settings.Name = "NBI_Deployment_Settings"
        Me.NBI_Deployment_Settings.Tag = ""
        '
        'NBI_ComputerEvents
        '
        Me.NBI_ComputerEvents.Appearance.FontSizeDelta = 2
        Me.NBI_ComputerEvents.Appearance.Options.UseFont = True
        Me.NBI_ComputerEvents.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_ComputerEvents.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_ComputerEvents.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_ComputerEvents.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_ComputerEvents.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_ComputerEvents.AppearancePressed.FontSizeDelta = 2
        Me.NBI_ComputerEvents.AppearancePressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.NBI_ComputerEvents.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_ComputerEvents.AppearancePressed.Options.UseFont = True
        Me.NBI_ComputerEvents.AppearancePressed.Options.UseForeColor = True
        Me.NBI_ComputerEvents.CanDrag = False
        Me.NBI_ComputerEvents.Caption = "Computer Events"
        Me.NBI_ComputerEvents.Name = "NBI_ComputerEvents"
        Me.NBI_ComputerEvents.Tag = ""
        '
        'NBI_AutoDeployments
        '
        Me.NBI_AutoDeployments.Appearance.FontSizeDelta = 2
        Me.NBI_AutoDeployments.Appearance.Options.UseFont = True
        Me.NBI_AutoDeployments.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_AutoDeployments.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_AutoDeployments.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_AutoDeployments.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_AutoDeployments.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_AutoDeployments.AppearancePressed.FontSizeDelta = 2
        Me.NBI_AutoDeployments.AppearancePressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.NBI_AutoDeployments.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_AutoDeployments.AppearancePressed.Options.UseFont = True
        Me.NBI_AutoDeployments.AppearancePressed.Options.UseForeColor = True
        Me.NBI_AutoDeployments.CanDrag = False
        Me.NBI_AutoDeployments.Caption = "Auto Deployment"
        Me.NBI_AutoDeployments.Name = "NBI_AutoDeployments"
        Me.NBI_AutoDeployments.Tag = ""
        '
        'NBI_Deployment
        '
        Me.NBI_Deployment.Appearance.FontSizeDelta = 2
        Me.NBI_Deployment.Appearance.Options.UseFont = True
        Me.NBI_Deployment.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Deployment.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Deployment.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_Deployment.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_Deployment.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_Deployment.AppearancePressed.FontSizeDelta = 2
        Me.NBI_Deployment.AppearancePressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.NBI_Deployment.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Deployment.AppearancePressed.Options.UseFont = True
        Me.NBI_Deployment.AppearancePressed.Options.UseForeColor = True
        Me.NBI_Deployment.CanDrag = False
        Me.NBI_Deployment.Caption = "Deployment Actions"
        Me.NBI_Deployment.Name = "NBI_Deployment"
        '
        'NBI_DeploymentExclusions
        '
        Me.NBI_DeploymentExclusions.Appearance.FontSizeDelta = 2
        Me.NBI_DeploymentExclusions.Appearance.Options.UseFont = True
        Me.NBI_DeploymentExclusions.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_DeploymentExclusions.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_DeploymentExclusions.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_DeploymentExclusions.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_DeploymentExclusions.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_DeploymentExclusions.AppearancePressed.FontSizeDelta = 2
        Me.NBI_DeploymentExclusions.AppearancePressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.NBI_DeploymentExclusions.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_DeploymentExclusions.AppearancePressed.Options.UseFont = True
        Me.NBI_DeploymentExclusions.AppearancePressed.Options.UseForeColor = True
        Me.NBI_DeploymentExclusions.CanDrag = False
        Me.NBI_DeploymentExclusions.Caption = "Deployment Exclusions"
        Me.NBI_DeploymentExclusions.Name = "NBI_DeploymentExclusions"
        '
        'NBI_DeploymentHistory
        '
        Me.NBI_DeploymentHistory.Appearance.FontSizeDelta = 2
        Me.NBI_DeploymentHistory.Appearance.Options.UseFont = True
        Me.NBI_DeploymentHistory.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_DeploymentHistory.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_DeploymentHistory.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_DeploymentHistory.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_DeploymentHistory.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_DeploymentHistory.AppearancePressed.FontSizeDelta = 2
        Me.NBI_DeploymentHistory.AppearancePressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.NBI_DeploymentHistory.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_DeploymentHistory.AppearancePressed.Options.UseFont = True
        Me.NBI_DeploymentHistory.AppearancePressed.Options.UseForeColor = True
        Me.NBI_DeploymentHistory.CanDrag = False
        Me.NBI_DeploymentHistory.Caption = "Deployment History"
        Me.NBI_DeploymentHistory.Name = "NBI_DeploymentHistory"
        '
        'NBG_Manage_Integration
        '
        Me.NBG_Manage_Integration.Caption = "ConnectWise PSA"
        Me.NBG_Manage_Integration.Expanded = True
        Me.NBG_Manage_Integration.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_ManageSettings), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_ManageMappings)})
        Me.NBG_Manage_Integration.Name = "NBG_Manage_Integration"
        '
        'NBI_ManageSettings
        '
        Me.NBI_ManageSettings.Appearance.FontSizeDelta = 2
        Me.NBI_ManageSettings.Appearance.Options.UseFont = True
        Me.NBI_ManageSettings.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_ManageSettings.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_ManageSettings.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_ManageSettings.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_ManageSettings.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_ManageSettings.AppearancePressed.FontSizeDelta = 2
        Me.NBI_ManageSettings.AppearancePressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.NBI_ManageSettings.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_ManageSettings.AppearancePressed.Options.UseFont = True
        Me.NBI_ManageSettings.AppearancePressed.Options.UseForeColor = True
        Me.NBI_ManageSettings.CanDrag = False
        Me.NBI_ManageSettings.Caption = "Settings"
        Me.NBI_ManageSettings.Name = "NBI_ManageSettings"
        '
        'NBI_ManageMappings
        '
        Me.NBI_ManageMappings.Appearance.FontSizeDelta = 2
        Me.NBI_ManageMappings.Appearance.Options.UseFont = True
        Me.NBI_ManageMappings.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_ManageMappings.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_ManageMappings.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_ManageMappings.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_ManageMappings.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_ManageMappings.AppearancePressed.FontSizeDelta = 2
        Me.NBI_ManageMappings.AppearancePressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.NBI_ManageMappings.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_ManageMappings.AppearancePressed.Options.UseFont = True
        Me.NBI_ManageMappings.AppearancePressed.Options.UseForeColor = True
        Me.NBI_ManageMappings.CanDrag = False
        Me.NBI_ManageMappings.Caption = "Mappings"
        Me.NBI_ManageMappings.Name = "NBI_ManageMappings"
        '
        'NBG_Other
        '
        Me.NBG_Other.Caption = "Other"
        Me.NBG_Other.Expanded = True
        Me.NBG_Other.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_PluginStatus)})
        Me.NBG_Other.Name = "NBG_Other"
        '
        'NBI_PluginStatus
        '
        Me.NBI_PluginStatus.Appearance.FontSizeDelta = 2
        Me.NBI_PluginStatus.Appearance.Options.UseFont = True
        Me.NBI_PluginStatus.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_PluginStatus.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_PluginStatus.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_PluginStatus.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_PluginStatus.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_PluginStatus.AppearancePressed.FontSizeDelta = 2
        Me.NBI_PluginStatus.AppearancePressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.NBI_PluginStatus.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_PluginStatus.AppearancePressed.Options.UseFont = True
        Me.NBI_PluginStatus.AppearancePressed.Options.UseForeColor = True
        Me.NBI_PluginStatus.CanDrag = False
        Me.NBI_PluginStatus.Caption = "Plugin Status"
        Me.NBI_PluginStatus.Name = "NBI_PluginStatus"
        '
        'BM
        '
        Me.BM.AllowCustomization = False
        Me.BM.AllowItemAnimatedHighlighting = False
        Me.BM.AllowMoveBarOnToolbar = False
        Me.BM.AllowQuickCustomization = False
        Me.BM.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.BAR_STATUS, Me.BAR_OPTIONS})
        Me.BM.Controller = Me.BDC
        Me.BM.DockControls.Add(Me.barDockControlTop)
        Me.BM.DockControls.Add(Me.barDockControlBottom)
        Me.BM.DockControls.Add(Me.barDockControlLeft)
        Me.BM.DockControls.Add(Me.barDockControlRight)
        Me.BM.DockControls.Add(Me.SBDC_TOP)
        Me.BM.Form = Me
        Me.BM.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BSI_InstalledVersion, Me.BBI_updateAvailable, Me.BBI_InstallGZ, Me.BBI_UninstallGZ, Me.BBI_ExcludeOn, Me.BBI_ExcludeOff, Me.BBI_UpdateManageAllMappings, Me.BBI_UpdateManageSelectedMappings, Me.BBI_SaveSettings, Me.BarStaticItem1, Me.BBI_saveClientMapping, Me.BBI_AutoMap, Me.BBI_RefreshPackageCache, Me.BBI_SyncFeaturesGZ, Me.BBI_Refresh, Me.BBI_AdvancedSettings, Me.BBI_ChangeProduct, Me.BBI_RuleAdd, Me.BBI_RuleEdit, Me.BBI_RuleDelete, Me.BBI_RuleSync, Me.BBI_FixClientEvent, Me.BBI_FixComputerEvent, Me.BBI_SaveDeploymentSettings})
        Me.BM.MaxItemId = 13
        Me.BM.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemImageEdit1, Me.RepositoryItemPictureEdit1})
        '
        'BAR_STATUS
        '
        Me.BAR_STATUS.BarName = "Status bar"
        Me.BAR_STATUS.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.BAR_STATUS.DockCol = 0
        Me.BAR_STATUS.DockRow = 0
        Me.BAR_STATUS.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.BAR_STATUS.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BSI_InstalledVersion), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_updateAvailable)})
        Me.BAR_STATUS.OptionsBar.AllowQuickCustomization = False
        Me.BAR_STATUS.OptionsBar.DrawDragBorder = False
        Me.BAR_STATUS.OptionsBar.UseWholeRow = True
        Me.BAR_STATUS.Text = "Status bar"
        '
        'BSI_InstalledVersion
        '
        Me.BSI_InstalledVersion.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BSI_InstalledVersion.Caption = "Installed Version - 0.0.0.0"
        Me.BSI_InstalledVersion.Id = 0
        Me.BSI_InstalledVersion.Name = "BSI_InstalledVersion"
        '
        'BBI_updateAvailable
        '
        Me.BBI_updateAvailable.Caption = "UPDATE AVAILABLE"
        Me.BBI_updateAvailable.Id = 1
        Me.BBI_updateAvailable.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_updateAvailable.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_updateAvailable.Name = "BBI_updateAvailable"
        Me.BBI_updateAvailable.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BAR_OPTIONS
        '
        Me.BAR_OPTIONS.BarItemHorzIndent = 10
        Me.BAR_OPTIONS.BarName = "Options Bar"
        Me.BAR_OPTIONS.DockCol = 0
        Me.BAR_OPTIONS.DockRow = 0
        Me.BAR_OPTIONS.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.BAR_OPTIONS.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_UpdateManageAllMappings), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_UpdateManageSelectedMappings), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_SaveSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_saveClientMapping), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_FixClientEvent), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_FixComputerEvent), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_SaveDeploymentSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_AutoMap), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_InstallGZ), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_UninstallGZ), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_ExcludeOn), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_ExcludeOff), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_RuleAdd), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_RuleEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_RuleDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_RuleSync), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_ChangeProduct), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_SyncFeaturesGZ), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_Refresh), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_RefreshPackageCache)})
        Me.BAR_OPTIONS.OptionsBar.AllowQuickCustomization = False
        Me.BAR_OPTIONS.OptionsBar.DrawBorder = False
        Me.BAR_OPTIONS.OptionsBar.DrawDragBorder = False
        Me.BAR_OPTIONS.OptionsBar.MinHeight = 35
        Me.BAR_OPTIONS.OptionsBar.UseWholeRow = True
        Me.BAR_OPTIONS.StandaloneBarDockControl = Me.SBDC_TOP
        Me.BAR_OPTIONS.Text = "Menu"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem1.Id = 5
        Me.BarStaticItem1.ImageOptions.Image = My.Resources.Resources.BDLogo
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BBI_UpdateManageAllMappings
        '
        Me.BBI_UpdateManageAllMappings.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_UpdateManageAllMappings.Caption = "Update All"
        Me.BBI_UpdateManageAllMappings.Id = 2
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_UpdateManageAllMappings.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_UpdateManageAllMappings.Name = "BBI_UpdateManageAllMappings"
        Me.BBI_UpdateManageAllMappings.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_UpdateManageAllMappings.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_UpdateManageSelectedMappings
        '
        Me.BBI_UpdateManageSelectedMappings.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_UpdateManageSelectedMappings.Caption = "Update Selected Mappings"
        Me.BBI_UpdateManageSelectedMappings.Id = 2
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_UpdateManageSelectedMappings.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_UpdateManageSelectedMappings.Name = "BBI_UpdateManageSelectedMappings"
        Me.BBI_UpdateManageSelectedMappings.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_UpdateManageSelectedMappings.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_SaveSettings
        '
        Me.BBI_SaveSettings.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_SaveSettings.Caption = "Save Settings"
        Me.BBI_SaveSettings.Id = 2
        Me.BBI_SaveSettings.ImageOptions.Image = CType(resources.GetObject("BBI_SaveSettings.ImageOptions.Image"), System.Drawing.Image)
        Me.BBI_SaveSettings.ImageOptions.LargeImage = CType(resources.GetObject("BBI_SaveSettings.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BBI_SaveSettings.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_SaveSettings.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_SaveSettings.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_SaveSettings.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_SaveSettings.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_SaveSettings.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_SaveSettings.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_SaveSettings.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_SaveSettings.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_SaveSettings.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_SaveSettings.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_SaveSettings.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_SaveSettings.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_SaveSettings.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_SaveSettings.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_SaveSettings.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_SaveSettings.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_SaveSettings.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_SaveSettings.Name = "BBI_SaveSettings"
        Me.BBI_SaveSettings.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_SaveSettings.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_saveClientMapping
        '
        Me.BBI_saveClientMapping.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_saveClientMapping.Caption = "Save Client Mappings"
        Me.BBI_saveClientMapping.Id = 6
        Me.BBI_saveClientMapping.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_saveClientMapping.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_saveClientMapping.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_saveClientMapping.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_saveClientMapping.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_saveClientMapping.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_saveClientMapping.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_saveClientMapping.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_saveClientMapping.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_saveClientMapping.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_saveClientMapping.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_saveClientMapping.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_saveClientMapping.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_saveClientMapping.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_saveClientMapping.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_saveClientMapping.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_saveClientMapping.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_saveClientMapping.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_saveClientMapping.Name = "BBI_saveClientMapping"
        Me.BBI_saveClientMapping.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_FixClientEvent
        '
        Me.BBI_FixClientEvent.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_FixClientEvent.Caption = "Handle event"
        Me.BBI_FixClientEvent.Id = 11
        Me.BBI_FixClientEvent.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_FixClientEvent.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_FixClientEvent.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_FixClientEvent.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_FixClientEvent.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_FixClientEvent.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_FixClientEvent.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_FixClientEvent.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_FixClientEvent.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_FixClientEvent.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_FixClientEvent.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_FixClientEvent.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_FixClientEvent.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_FixClientEvent.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_FixClientEvent.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_FixClientEvent.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_FixClientEvent.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_FixClientEvent.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_FixClientEvent.Name = "BBI_FixClientEvent"
        Me.BBI_FixClientEvent.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_FixClientEvent.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_FixComputerEvent
        '
        Me.BBI_FixComputerEvent.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_FixComputerEvent.Caption = "Handle event"
        Me.BBI_FixComputerEvent.Id = 11
        Me.BBI_FixComputerEvent.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_FixComputerEvent.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_FixComputerEvent.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_FixComputerEvent.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_FixComputerEvent.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_FixComputerEvent.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_FixComputerEvent.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_FixComputerEvent.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_FixComputerEvent.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_FixComputerEvent.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_FixComputerEvent.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_FixComputerEvent.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_FixComputerEvent.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_FixComputerEvent.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_FixComputerEvent.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_FixComputerEvent.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_FixComputerEvent.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_FixComputerEvent.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_FixComputerEvent.Name = "BBI_FixComputerEvent"
        Me.BBI_FixComputerEvent.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_FixComputerEvent.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_SaveDeploymentSettings
        '
        Me.BBI_SaveDeploymentSettings.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_SaveDeploymentSettings.Caption = "Save Settings"
        Me.BBI_SaveDeploymentSettings.Id = 11
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_SaveDeploymentSettings.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_SaveDeploymentSettings.Name = "BBI_SaveDeploymentSettings"
        Me.BBI_SaveDeploymentSettings.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_SaveDeploymentSettings.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_AutoMap
        '
        Me.BBI_AutoMap.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_AutoMap.Caption = "Auto Map"
        Me.BBI_AutoMap.Id = 7
        Me.BBI_AutoMap.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_AutoMap.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_AutoMap.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_AutoMap.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_AutoMap.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_AutoMap.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_AutoMap.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_AutoMap.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_AutoMap.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_AutoMap.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_AutoMap.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_AutoMap.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_AutoMap.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_AutoMap.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_AutoMap.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_AutoMap.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_AutoMap.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_AutoMap.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_AutoMap.Name = "BBI_AutoMap"
        Me.BBI_AutoMap.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_InstallGZ
        '
        Me.BBI_InstallGZ.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_InstallGZ.Caption = "Install BridaTix"
        Me.BBI_InstallGZ.Id = 2
        Me.BBI_InstallGZ.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_InstallGZ.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_InstallGZ.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_InstallGZ.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_InstallGZ.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_InstallGZ.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_InstallGZ.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_InstallGZ.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_InstallGZ.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_InstallGZ.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_InstallGZ.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_InstallGZ.ItemAppearance.Normal.Options.UseForeColor = True
    End Sub

End Class
