Partial Class ucClientLocation
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucClientLocation))
        Me.PNL_Content = New DevExpress.XtraEditors.PanelControl()
        Me.XTC = New DevExpress.XtraTab.XtraTabControl()
        Me.XTP_Overview = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_Deployment = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_DeploymentExclusions = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_DeploymentHistory = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_QuarantinedItems = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_EndpointActions = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_ThreatControl = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_Antiexploit = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_Malware = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_Antiphishing = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_EDR = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_FW = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_HyperDetect = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_Ransomware = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_UserControl = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_SandboxAnalyzer = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_NetworkAttackDefense = New DevExpress.XtraTab.XtraTabPage()
        Me.NBC = New DevExpress.XtraNavBar.NavBarControl()
        Me.NBG_Deployment = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NBI_Deployment = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_DeploymentExclusions = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_DeploymentHistory = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBG = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NBI_Overview = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_ManagedEndpoints = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_Quarantine = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBG_History = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NBI_History_Antiexploit = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_ThreatControl = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_Malware = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_Antiphishing = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_EDR = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_FW = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_HyperDetect = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_NetworkAttackDefense = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_Ransomware = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_SandboxAnalyzer = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_UserControl = New DevExpress.XtraNavBar.NavBarItem()
        Me.SBDC_TOP = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BM = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BAR_STATUS = New DevExpress.XtraBars.Bar()
        Me.BSI_InstalledVersion = New DevExpress.XtraBars.BarStaticItem()
        Me.BAR_OPTIONS = New DevExpress.XtraBars.Bar()
        Me.BSI_BridaTixLogo = New DevExpress.XtraBars.BarStaticItem()
        Me.BBI_SaveSettings = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_InstallGZ = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_UninstallGZ = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_ExcludeOn = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_ExcludeOff = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_DeploymentSettings = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_RemoveQuarantinedItems = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_RestoreQuarantinedItems = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_CreateTask_Scan = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_SyncFeaturesGZ = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_Refresh = New DevExpress.XtraBars.BarButtonItem()
        Me.BDC = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.BSI_Actions = New DevExpress.XtraBars.BarSubItem()
        Me.BW = New System.ComponentModel.BackgroundWorker()
        Me.SSM = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(Global.SysaNex.WaitForm1), True, True, GetType(System.Windows.Forms.UserControl))
        CType(Me.PNL_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XTC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XTC.SuspendLayout()
        CType(Me.NBC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PNL_Content
        '
        Me.PNL_Content.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PNL_Content.Controls.Add(Me.XTC)
        Me.PNL_Content.Controls.Add(Me.NBC)
        Me.PNL_Content.Controls.Add(Me.SBDC_TOP)
        Me.PNL_Content.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_Content.Location = New System.Drawing.Point(0, 0)
        Me.PNL_Content.LookAndFeel.SkinName = "Office 2013"
        Me.PNL_Content.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PNL_Content.Margin = New System.Windows.Forms.Padding(0)
        Me.PNL_Content.Name = "PNL_Content"
        Me.PNL_Content.Size = New System.Drawing.Size(1354, 629)
        Me.PNL_Content.TabIndex = 6
        '
        'XTC
        '
        Me.XTC.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.XTC.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.XTC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XTC.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Left
        Me.XTC.Location = New System.Drawing.Point(202, 38)
        Me.XTC.LookAndFeel.SkinName = "Office 2013"
        Me.XTC.LookAndFeel.UseDefaultLookAndFeel = False
        Me.XTC.Name = "XTC"
        Me.XTC.Padding = New System.Windows.Forms.Padding(0, 8, 0, 8)
        Me.XTC.PaintStyleName = "PropertyView"
        Me.XTC.SelectedTabPage = Me.XTP_Overview
        Me.XTC.Size = New System.Drawing.Size(1152, 591)
        Me.XTC.TabIndex = 0
        Me.XTC.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XTP_Overview, Me.XTP_Deployment, Me.XTP_DeploymentExclusions, Me.XTP_DeploymentHistory, Me.XTP_QuarantinedItems, Me.XTP_EndpointActions, Me.XTP_History_ThreatControl, Me.XTP_History_Antiexploit, Me.XTP_History_Malware, Me.XTP_History_Antiphishing, Me.XTP_History_EDR, Me.XTP_History_FW, Me.XTP_History_HyperDetect, Me.XTP_History_Ransomware, Me.XTP_History_UserControl, Me.XTP_History_SandboxAnalyzer, Me.XTP_History_NetworkAttackDefense})
        '
        'XTP_Overview
        '
        Me.XTP_Overview.Enabled = True
        Me.XTP_Overview.Name = "XTP_Overview"
        Me.XTP_Overview.Size = New System.Drawing.Size(1131, 591)
        Me.XTP_Overview.Tag = "Overview"
        Me.XTP_Overview.Text = "Overview"
        '
        'XTP_Deployment
        '
        Me.XTP_Deployment.Enabled = True
        Me.XTP_Deployment.Name = "XTP_Deployment"
        Me.XTP_Deployment.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_Deployment.Tag = "Deployment Actions"
        Me.XTP_Deployment.Text = "Deploy"
        '
        'XTP_DeploymentExclusions
        '
        Me.XTP_DeploymentExclusions.Enabled = True
        Me.XTP_DeploymentExclusions.Name = "XTP_DeploymentExclusions"
        Me.XTP_DeploymentExclusions.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_DeploymentExclusions.Tag = "Deployment Exclusions"
        Me.XTP_DeploymentExclusions.Text = "DeployExcl"
        '
        'XTP_DeploymentHistory
        '
        Me.XTP_DeploymentHistory.Enabled = True
        Me.XTP_DeploymentHistory.Name = "XTP_DeploymentHistory"
        Me.XTP_DeploymentHistory.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_DeploymentHistory.Tag = "Deployment History"
        Me.XTP_DeploymentHistory.Text = "DeployHistory"
        '
        'XTP_QuarantinedItems
        '
        Me.XTP_QuarantinedItems.Enabled = True
        Me.XTP_QuarantinedItems.Name = "XTP_QuarantinedItems"
        Me.XTP_QuarantinedItems.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_QuarantinedItems.Tag = "Quarantined Items"
        Me.XTP_QuarantinedItems.Text = "Quarantine"
        '
        'XTP_EndpointActions
        '
        Me.XTP_EndpointActions.Enabled = True
        Me.XTP_EndpointActions.Name = "XTP_EndpointActions"
        Me.XTP_EndpointActions.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_EndpointActions.Tag = "Tasks and Actions"
        Me.XTP_EndpointActions.Text = "Actions"
        '
        'XTP_History_ThreatControl
        '
        Me.XTP_History_ThreatControl.Enabled = True
        Me.XTP_History_ThreatControl.Name = "XTP_History_ThreatControl"
        Me.XTP_History_ThreatControl.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_History_ThreatControl.Tag = "Advanced Threat Control"
        Me.XTP_History_ThreatControl.Text = "ATC"
        '
        'XTP_History_Antiexploit
        '
        Me.XTP_History_Antiexploit.Enabled = True
        Me.XTP_History_Antiexploit.Name = "XTP_History_Antiexploit"
        Me.XTP_History_Antiexploit.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_History_Antiexploit.Tag = "Advanced Anti-Exploit"
        Me.XTP_History_Antiexploit.Text = "Antiexploit"
        '
        'XTP_History_Malware
        '
        Me.XTP_History_Malware.Enabled = True
        Me.XTP_History_Malware.Name = "XTP_History_Malware"
        Me.XTP_History_Malware.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_History_Malware.Tag = "Antimalware"
        Me.XTP_History_Malware.Text = "Antimalware"
        '
        'XTP_History_Antiphishing
        '
        Me.XTP_History_Antiphishing.Enabled = True
        Me.XTP_History_Antiphishing.Name = "XTP_History_Antiphishing"
        Me.XTP_History_Antiphishing.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_History_Antiphishing.Tag = "Antiphishing"
        Me.XTP_History_Antiphishing.Text = "APH"
        '
        'XTP_History_EDR
        '
        Me.XTP_History_EDR.Enabled = True
        Me.XTP_History_EDR.Name = "XTP_History_EDR"
        Me.XTP_History_EDR.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_History_EDR.Tag = "EDR Incidents"
        Me.XTP_History_EDR.Text = "EDR"
        '
        'XTP_History_FW
        '
        Me.XTP_History_FW.Enabled = True
        Me.XTP_History_FW.Name = "XTP_History_FW"
        Me.XTP_History_FW.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_History_FW.Tag = "Firewall"
        Me.XTP_History_FW.Text = "Firewall"
        '
        'XTP_History_HyperDetect
        '
        Me.XTP_History_HyperDetect.Enabled = True
        Me.XTP_History_HyperDetect.Name = "XTP_History_HyperDetect"
        Me.XTP_History_HyperDetect.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_History_HyperDetect.Tag = "Hyper Detect"
        Me.XTP_History_HyperDetect.Text = "HD"
        '
        'XTP_History_Ransomware
        '
        Me.XTP_History_Ransomware.Enabled = True
        Me.XTP_History_Ransomware.Name = "XTP_History_Ransomware"
        Me.XTP_History_Ransomware.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_History_Ransomware.Tag = "Ransomware Mitigation"
        Me.XTP_History_Ransomware.Text = "RW"
        '
        'XTP_History_UserControl
        '
        Me.XTP_History_UserControl.Enabled = True
        Me.XTP_History_UserControl.Name = "XTP_History_UserControl"
        Me.XTP_History_UserControl.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_History_UserControl.Tag = "Web Traffic Scan"
        Me.XTP_History_UserControl.Text = "WTS"
        '
        'XTP_History_SandboxAnalyzer
        '
        Me.XTP_History_SandboxAnalyzer.Enabled = True
        Me.XTP_History_SandboxAnalyzer.Name = "XTP_History_SandboxAnalyzer"
        Me.XTP_History_SandboxAnalyzer.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_History_SandboxAnalyzer.Tag = "Sandbox Analyzer"
        Me.XTP_History_SandboxAnalyzer.Text = "SA"
        '
        'XTP_History_NetworkAttackDefense
        '
        Me.XTP_History_NetworkAttackDefense.Enabled = True
        Me.XTP_History_NetworkAttackDefense.Name = "XTP_History_NetworkAttackDefense"
        Me.XTP_History_NetworkAttackDefense.Size = New System.Drawing.Size(1131, 567)
        Me.XTP_History_NetworkAttackDefense.Tag = "Network Attack Defense"
        Me.XTP_History_NetworkAttackDefense.Text = "NAD"
        '
        'NBC
        '
        Me.NBC.ActiveGroup = Me.NBG_Deployment
        Me.NBC.Appearance.ItemActive.BackColor = System.Drawing.Color.White
        Me.NBC.Appearance.ItemActive.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.NBC.Appearance.ItemActive.Options.UseBackColor = True
        Me.NBC.Appearance.ItemActive.Options.UseForeColor = True
        Me.NBC.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NBC.Dock = System.Windows.Forms.DockStyle.Left
        Me.NBC.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NBG_Deployment, Me.NBG, Me.NBG_History})
        Me.NBC.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.NBI_Overview, Me.NBI_Deployment, Me.NBI_DeploymentExclusions, Me.NBI_ManagedEndpoints, Me.NBI_DeploymentHistory, Me.NBI_History_Malware, Me.NBI_Quarantine, Me.NBI_History_ThreatControl, Me.NBI_History_Antiphishing, Me.NBI_History_Antiexploit, Me.NBI_History_Ransomware, Me.NBI_History_NetworkAttackDefense, Me.NBI_History_UserControl, Me.NBI_History_HyperDetect, Me.NBI_History_SandboxAnalyzer, Me.NBI_History_EDR, Me.NBI_History_FW})
        Me.NBC.LinkSelectionMode = DevExpress.XtraNavBar.LinkSelectionModeType.OneInGroup
        Me.NBC.Location = New System.Drawing.Point(0, 38)
        Me.NBC.LookAndFeel.SkinName = "Office 2013"
        Me.NBC.LookAndFeel.UseDefaultLookAndFeel = False
        Me.NBC.Margin = New System.Windows.Forms.Padding(0)
        Me.NBC.Name = "NBC"
        Me.NBC.NavigationPaneMaxVisibleGroups = 0
        Me.NBC.OptionsNavPane.ExpandedWidth = 202
        Me.NBC.OptionsNavPane.ShowExpandButton = False
        Me.NBC.OptionsNavPane.ShowOverflowButton = False
        Me.NBC.OptionsNavPane.ShowOverflowPanel = False
        Me.NBC.OptionsNavPane.ShowSplitter = False
        Me.NBC.PaintStyleKind = DevExpress.XtraNavBar.NavBarViewKind.NavigationPane
        Me.NBC.Size = New System.Drawing.Size(202, 591)
        Me.NBC.TabIndex = 0
        Me.NBC.Text = "Navigation"
        Me.NBC.View = New DevExpress.XtraNavBar.ViewInfo.StandardSkinExplorerBarViewInfoRegistrator("Office 2013")
        '
        'NBG_Deployment
        '
        Me.NBG_Deployment.Caption = "Deployment"
        Me.NBG_Deployment.Expanded = True
        Me.NBG_Deployment.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_Deployment), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_DeploymentExclusions), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_DeploymentHistory)})
        Me.NBG_Deployment.Name = "NBG_Deployment"
        '
        'NBI_Deployment
        '
        Me.NBI_Deployment.Appearance.FontSizeDelta = 2
        Me.NBI_Deployment.Appearance.Options.UseFont = True
        Me.NBI_Deployment.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_Deployment.AppearanceDisabled.Options.UseFont = True
        Me.NBI_Deployment.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Deployment.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Deployment.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_Deployment.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_Deployment.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_Deployment.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_Deployment.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Deployment.AppearancePressed.Options.UseFont = True
        Me.NBI_Deployment.AppearancePressed.Options.UseForeColor = True
        Me.NBI_Deployment.Caption = "Deployment Actions"
        Me.NBI_Deployment.ImageOptions.SmallImage = My.Resources.Resources.FFFFFF
        Me.NBI_Deployment.ImageOptions.SmallImageSize = New System.Drawing.Size(15, 15)
        Me.NBI_Deployment.Name = "NBI_Deployment"
        '
        'NBI_DeploymentExclusions
        '
        Me.NBI_DeploymentExclusions.AllowAutoSelect = False
        Me.NBI_DeploymentExclusions.Appearance.FontSizeDelta = 2
        Me.NBI_DeploymentExclusions.Appearance.Options.UseFont = True
        Me.NBI_DeploymentExclusions.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_DeploymentExclusions.AppearanceDisabled.Options.UseFont = True
        Me.NBI_DeploymentExclusions.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_DeploymentExclusions.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_DeploymentExclusions.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_DeploymentExclusions.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_DeploymentExclusions.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_DeploymentExclusions.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_DeploymentExclusions.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_DeploymentExclusions.AppearancePressed.Options.UseFont = True
        Me.NBI_DeploymentExclusions.AppearancePressed.Options.UseForeColor = True
        Me.NBI_DeploymentExclusions.Caption = "Deployment Exclusions"
        Me.NBI_DeploymentExclusions.ImageOptions.SmallImage = My.Resources.Resources.FFFFFF
        Me.NBI_DeploymentExclusions.ImageOptions.SmallImageSize = New System.Drawing.Size(15, 15)
        Me.NBI_DeploymentExclusions.Name = "NBI_DeploymentExclusions"
        '
        'NBI_DeploymentHistory
        '
        Me.NBI_DeploymentHistory.AllowAutoSelect = False
        Me.NBI_DeploymentHistory.Appearance.FontSizeDelta = 2
        Me.NBI_DeploymentHistory.Appearance.Options.UseFont = True
        Me.NBI_DeploymentHistory.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_DeploymentHistory.AppearanceDisabled.Options.UseFont = True
        Me.NBI_DeploymentHistory.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_DeploymentHistory.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_DeploymentHistory.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_DeploymentHistory.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_DeploymentHistory.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_DeploymentHistory.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_DeploymentHistory.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_DeploymentHistory.AppearancePressed.Options.UseFont = True
        Me.NBI_DeploymentHistory.AppearancePressed.Options.UseForeColor = True
        Me.NBI_DeploymentHistory.Caption = "Deployment History"
        Me.NBI_DeploymentHistory.ImageOptions.SmallImage = My.Resources.Resources.FFFFFF
        Me.NBI_DeploymentHistory.ImageOptions.SmallImageSize = New System.Drawing.Size(15, 15)
        Me.NBI_DeploymentHistory.Name = "NBI_DeploymentHistory"
        '
        'NBG
        '
        Me.NBG.Caption = "Managed Endpoints"
        Me.NBG.DragDropFlags = DevExpress.XtraNavBar.NavBarDragDrop.None
        Me.NBG.Expanded = True
        Me.NBG.GroupCaptionUseImage = DevExpress.XtraNavBar.NavBarImage.Large
        Me.NBG.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_Overview), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_ManagedEndpoints), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_Quarantine)})
        Me.NBG.Name = "NBG"
        '
        'NBI_Overview
        '
        Me.NBI_Overview.AllowAutoSelect = False
        Me.NBI_Overview.Appearance.FontSizeDelta = 2
        Me.NBI_Overview.Appearance.Options.UseFont = True
        Me.NBI_Overview.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_Overview.AppearanceDisabled.Options.UseFont = True
        Me.NBI_Overview.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Overview.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Overview.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_Overview.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_Overview.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_Overview.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_Overview.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Overview.AppearancePressed.Options.UseFont = True
        Me.NBI_Overview.AppearancePressed.Options.UseForeColor = True
        Me.NBI_Overview.Caption = "Overview"
        Me.NBI_Overview.ImageOptions.SmallImageSize = New System.Drawing.Size(15, 15)
        Me.NBI_Overview.Name = "NBI_Overview"
        Me.NBI_Overview.Visible = False
        '
        'NBI_ManagedEndpoints
        '
        Me.NBI_ManagedEndpoints.AllowAutoSelect = False
        Me.NBI_ManagedEndpoints.Appearance.FontSizeDelta = 2
        Me.NBI_ManagedEndpoints.Appearance.Options.UseFont = True
        Me.NBI_ManagedEndpoints.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_ManagedEndpoints.AppearanceDisabled.Options.UseFont = True
        Me.NBI_ManagedEndpoints.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_ManagedEndpoints.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_ManagedEndpoints.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_ManagedEndpoints.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_ManagedEndpoints.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_ManagedEndpoints.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_ManagedEndpoints.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_ManagedEndpoints.AppearancePressed.Options.UseFont = True
        Me.NBI_ManagedEndpoints.AppearancePressed.Options.UseForeColor = True
        Me.NBI_ManagedEndpoints.Caption = "Tasks and Actions"
        Me.NBI_ManagedEndpoints.ImageOptions.SmallImage = My.Resources.Resources.FFFFFF
        Me.NBI_ManagedEndpoints.ImageOptions.SmallImageSize = New System.Drawing.Size(15, 15)
        Me.NBI_ManagedEndpoints.Name = "NBI_ManagedEndpoints"
        '
        'NBI_Quarantine
        '
        Me.NBI_Quarantine.AllowAutoSelect = False
        Me.NBI_Quarantine.Appearance.FontSizeDelta = 2
        Me.NBI_Quarantine.Appearance.Options.UseFont = True
        Me.NBI_Quarantine.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_Quarantine.AppearanceDisabled.Options.UseFont = True
        Me.NBI_Quarantine.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Quarantine.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Quarantine.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_Quarantine.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_Quarantine.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_Quarantine.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_Quarantine.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Quarantine.AppearancePressed.Options.UseFont = True
        Me.NBI_Quarantine.AppearancePressed.Options.UseForeColor = True
        Me.NBI_Quarantine.Caption = "Quarantined Items"
        Me.NBI_Quarantine.Name = "NBI_Quarantine"
        '
        'NBG_History
        '
        Me.NBG_History.Caption = "Security Events"
        Me.NBG_History.Expanded = True
        Me.NBG_History.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_Antiexploit), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_ThreatControl), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_Malware), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_Antiphishing), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_EDR), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_FW), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_HyperDetect), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_NetworkAttackDefense), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_Ransomware), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_SandboxAnalyzer), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_UserControl)})
        Me.NBG_History.Name = "NBG_History"
        '
        'NBI_History_Antiexploit
        '
        Me.NBI_History_Antiexploit.AllowAutoSelect = False
        Me.NBI_History_Antiexploit.Appearance.FontSizeDelta = 2
        Me.NBI_History_Antiexploit.Appearance.Options.UseFont = True
        Me.NBI_History_Antiexploit.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_History_Antiexploit.AppearanceDisabled.Options.UseFont = True
        Me.NBI_History_Antiexploit.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_Antiexploit.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_Antiexploit.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_History_Antiexploit.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_History_Antiexploit.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_History_Antiexploit.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_History_Antiexploit.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_Antiexploit.AppearancePressed.Options.UseFont = True
        Me.NBI_History_Antiexploit.AppearancePressed.Options.UseForeColor = True
        Me.NBI_History_Antiexploit.Caption = "Advanced Anti-Exploit"
        Me.NBI_History_Antiexploit.Name = "NBI_History_Antiexploit"
        '
        'NBI_History_ThreatControl
        '
        Me.NBI_History_ThreatControl.AllowAutoSelect = False
        Me.NBI_History_ThreatControl.Appearance.FontSizeDelta = 2
        Me.NBI_History_ThreatControl.Appearance.Options.UseFont = True
        Me.NBI_History_ThreatControl.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_History_ThreatControl.AppearanceDisabled.Options.UseFont = True
        Me.NBI_History_ThreatControl.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_ThreatControl.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_ThreatControl.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_History_ThreatControl.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_History_ThreatControl.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_History_ThreatControl.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_History_ThreatControl.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_ThreatControl.AppearancePressed.Options.UseFont = True
        Me.NBI_History_ThreatControl.AppearancePressed.Options.UseForeColor = True
        Me.NBI_History_ThreatControl.Caption = "Advanced Threat Control"
        Me.NBI_History_ThreatControl.Name = "NBI_History_ThreatControl"
        '
        'NBI_History_Malware
        '
        Me.NBI_History_Malware.AllowAutoSelect = False
        Me.NBI_History_Malware.Appearance.FontSizeDelta = 2
        Me.NBI_History_Malware.Appearance.Options.UseFont = True
        Me.NBI_History_Malware.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_History_Malware.AppearanceDisabled.Options.UseFont = True
        Me.NBI_History_Malware.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_Malware.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_Malware.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_History_Malware.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_History_Malware.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_History_Malware.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_History_Malware.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_Malware.AppearancePressed.Options.UseFont = True
        Me.NBI_History_Malware.AppearancePressed.Options.UseForeColor = True
        Me.NBI_History_Malware.Caption = "Antimalware"
        Me.NBI_History_Malware.Name = "NBI_History_Malware"
        '
        'NBI_History_Antiphishing
        '
        Me.NBI_History_Antiphishing.AllowAutoSelect = False
        Me.NBI_History_Antiphishing.Appearance.FontSizeDelta = 2
        Me.NBI_History_Antiphishing.Appearance.Options.UseFont = True
        Me.NBI_History_Antiphishing.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_History_Antiphishing.AppearanceDisabled.Options.UseFont = True
        Me.NBI_History_Antiphishing.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_Antiphishing.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_Antiphishing.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_History_Antiphishing.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_History_Antiphishing.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_History_Antiphishing.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_History_Antiphishing.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_Antiphishing.AppearancePressed.Options.UseFont = True
        Me.NBI_History_Antiphishing.AppearancePressed.Options.UseForeColor = True
        Me.NBI_History_Antiphishing.Caption = "Antiphishing"
        Me.NBI_History_Antiphishing.Name = "NBI_History_Antiphishing"
        '
        'NBI_History_EDR
        '
        Me.NBI_History_EDR.AllowAutoSelect = False
        Me.NBI_History_EDR.Appearance.FontSizeDelta = 2
        Me.NBI_History_EDR.Appearance.Options.UseFont = True
        Me.NBI_History_EDR.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_History_EDR.AppearanceDisabled.Options.UseFont = True
        Me.NBI_History_EDR.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_EDR.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_EDR.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_History_EDR.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_History_EDR.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_History_EDR.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_History_EDR.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_EDR.AppearancePressed.Options.UseFont = True
        Me.NBI_History_EDR.AppearancePressed.Options.UseForeColor = True
        Me.NBI_History_EDR.Caption = "EDR Incidents"
        Me.NBI_History_EDR.Name = "NBI_History_EDR"
        '
        'NBI_History_FW
        '
        Me.NBI_History_FW.AllowAutoSelect = False
        Me.NBI_History_FW.Appearance.FontSizeDelta = 2
        Me.NBI_History_FW.Appearance.Options.UseFont = True
        Me.NBI_History_FW.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_History_FW.AppearanceDisabled.Options.UseFont = True
        Me.NBI_History_FW.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_FW.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_FW.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_History_FW.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_History_FW.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_History_FW.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_History_FW.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_FW.AppearancePressed.Options.UseFont = True
        Me.NBI_History_FW.AppearancePressed.Options.UseForeColor = True
        Me.NBI_History_FW.Caption = "Firewall"
        Me.NBI_History_FW.Name = "NBI_History_FW"
        '
        'NBI_History_HyperDetect
        '
        Me.NBI_History_HyperDetect.AllowAutoSelect = False
        Me.NBI_History_HyperDetect.Appearance.FontSizeDelta = 2
        Me.NBI_History_HyperDetect.Appearance.Options.UseFont = True
        Me.NBI_History_HyperDetect.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_History_HyperDetect.AppearanceDisabled.Options.UseFont = True
        Me.NBI_History_HyperDetect.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_HyperDetect.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_HyperDetect.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_History_HyperDetect.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_History_HyperDetect.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_History_HyperDetect.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_History_HyperDetect.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_HyperDetect.AppearancePressed.Options.UseFont = True
        Me.NBI_History_HyperDetect.AppearancePressed.Options.UseForeColor = True
        Me.NBI_History_HyperDetect.Caption = "Hyper Detect"
        Me.NBI_History_HyperDetect.Name = "NBI_History_HyperDetect"
        '
        'NBI_History_NetworkAttackDefense
        '
        Me.NBI_History_NetworkAttackDefense.AllowAutoSelect = False
        Me.NBI_History_NetworkAttackDefense.Appearance.FontSizeDelta = 2
        Me.NBI_History_NetworkAttackDefense.Appearance.Options.UseFont = True
        Me.NBI_History_NetworkAttackDefense.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_History_NetworkAttackDefense.AppearanceDisabled.Options.UseFont = True
        Me.NBI_History_NetworkAttackDefense.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_NetworkAttackDefense.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_NetworkAttackDefense.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_History_NetworkAttackDefense.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_History_NetworkAttackDefense.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_History_NetworkAttackDefense.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_History_NetworkAttackDefense.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_NetworkAttackDefense.AppearancePressed.Options.UseFont = True
        Me.NBI_History_NetworkAttackDefense.AppearancePressed.Options.UseForeColor = True
        Me.NBI_History_NetworkAttackDefense.Caption = "Network Attack Defense"
        Me.NBI_History_NetworkAttackDefense.Name = "NBI_History_NetworkAttackDefense"
        '
        'NBI_History_Ransomware
        '
        Me.NBI_History_Ransomware.AllowAutoSelect = False
        Me.NBI_History_Ransomware.Appearance.FontSizeDelta = 2
        Me.NBI_History_Ransomware.Appearance.Options.UseFont = True
        Me.NBI_History_Ransomware.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_History_Ransomware.AppearanceDisabled.Options.UseFont = True
        Me.NBI_History_Ransomware.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_Ransomware.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_Ransomware.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_History_Ransomware.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_History_Ransomware.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_History_Ransomware.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_History_Ransomware.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_Ransomware.AppearancePressed.Options.UseFont = True
        Me.NBI_History_Ransomware.AppearancePressed.Options.UseForeColor = True
        Me.NBI_History_Ransomware.Caption = "Ransomware Mitigation"
        Me.NBI_History_Ransomware.Name = "NBI_History_Ransomware"
        '
        'NBI_History_SandboxAnalyzer
        '
        Me.NBI_History_SandboxAnalyzer.AllowAutoSelect = False
        Me.NBI_History_SandboxAnalyzer.Appearance.FontSizeDelta = 2
        Me.NBI_History_SandboxAnalyzer.Appearance.Options.UseFont = True
        Me.NBI_History_SandboxAnalyzer.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_History_SandboxAnalyzer.AppearanceDisabled.Options.UseFont = True
        Me.NBI_History_SandboxAnalyzer.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_SandboxAnalyzer.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_SandboxAnalyzer.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_History_SandboxAnalyzer.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_History_SandboxAnalyzer.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_History_SandboxAnalyzer.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_History_SandboxAnalyzer.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_SandboxAnalyzer.AppearancePressed.Options.UseFont = True
        Me.NBI_History_SandboxAnalyzer.AppearancePressed.Options.UseForeColor = True
        Me.NBI_History_SandboxAnalyzer.Caption = "Sandbox Analyzer"
        Me.NBI_History_SandboxAnalyzer.Name = "NBI_History_SandboxAnalyzer"
        '
        'NBI_History_UserControl
        '
        Me.NBI_History_UserControl.AllowAutoSelect = False
        Me.NBI_History_UserControl.Appearance.FontSizeDelta = 2
        Me.NBI_History_UserControl.Appearance.Options.UseFont = True
        Me.NBI_History_UserControl.AppearanceDisabled.FontSizeDelta = 2
        Me.NBI_History_UserControl.AppearanceDisabled.Options.UseFont = True
        Me.NBI_History_UserControl.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_UserControl.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_UserControl.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_History_UserControl.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_History_UserControl.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_History_UserControl.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold)
        Me.NBI_History_UserControl.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_History_UserControl.AppearancePressed.Options.UseFont = True
        Me.NBI_History_UserControl.AppearancePressed.Options.UseForeColor = True
        Me.NBI_History_UserControl.Caption = "Web Traffic Scan"
        Me.NBI_History_UserControl.Name = "NBI_History_UserControl"
        '
        'SBDC_TOP
        '
        Me.SBDC_TOP.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SBDC_TOP.Appearance.Options.UseBackColor = True
        Me.SBDC_TOP.CausesValidation = False
        Me.SBDC_TOP.Dock = System.Windows.Forms.DockStyle.Top
        Me.SBDC_TOP.Location = New System.Drawing.Point(0, 0)
        Me.SBDC_TOP.Manager = Me.BM
        Me.SBDC_TOP.Name = "SBDC_TOP"
        Me.SBDC_TOP.Padding = New System.Windows.Forms.Padding(2)
        Me.SBDC_TOP.Size = New System.Drawing.Size(1354, 38)
        Me.SBDC_TOP.Text = "StandaloneBarDockControl1"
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
        Me.BM.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BSI_InstalledVersion, Me.BBI_DeploymentSettings, Me.BBI_InstallGZ, Me.BBI_UninstallGZ, Me.BBI_ExcludeOn, Me.BBI_ExcludeOff, Me.BBI_SaveSettings, Me.BSI_BridaTixLogo, Me.BBI_RemoveQuarantinedItems, Me.BBI_RestoreQuarantinedItems, Me.BBI_SyncFeaturesGZ, Me.BBI_Refresh, Me.BBI_CreateTask_Scan})
        Me.BM.MaxItemId = 14
        Me.BM.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemImageEdit1, Me.RepositoryItemPictureEdit1})
        '
        'BAR_STATUS
        '
        Me.BAR_STATUS.BarName = "Status bar"
        Me.BAR_STATUS.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.BAR_STATUS.DockCol = 0
        Me.BAR_STATUS.DockRow = 0
        Me.BAR_STATUS.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.BAR_STATUS.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BSI_InstalledVersion)})
        Me.BAR_STATUS.OptionsBar.AllowQuickCustomization = False
        Me.BAR_STATUS.OptionsBar.DisableClose = True
        Me.BAR_STATUS.OptionsBar.DisableCustomization = True
        Me.BAR_STATUS.OptionsBar.DrawDragBorder = False
        Me.BAR_STATUS.OptionsBar.RotateWhenVertical = False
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
        'BAR_OPTIONS
        '
        Me.BAR_OPTIONS.BarItemHorzIndent = 10
        Me.BAR_OPTIONS.BarName = "Options Bar"
        Me.BAR_OPTIONS.DockCol = 0
        Me.BAR_OPTIONS.DockRow = 0
        Me.BAR_OPTIONS.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.BAR_OPTIONS.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BSI_BridaTixLogo), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_SaveSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_InstallGZ), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_UninstallGZ), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_ExcludeOn), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_ExcludeOff), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_DeploymentSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_RemoveQuarantinedItems), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_RestoreQuarantinedItems), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_CreateTask_Scan), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_SyncFeaturesGZ), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_Refresh)})
        Me.BAR_OPTIONS.OptionsBar.AllowQuickCustomization = False
        Me.BAR_OPTIONS.OptionsBar.DisableClose = True
        Me.BAR_OPTIONS.OptionsBar.DisableCustomization = True
        Me.BAR_OPTIONS.OptionsBar.DrawBorder = False
        Me.BAR_OPTIONS.OptionsBar.DrawDragBorder = False
        Me.BAR_OPTIONS.OptionsBar.MinHeight = 35
        Me.BAR_OPTIONS.OptionsBar.RotateWhenVertical = False
        Me.BAR_OPTIONS.OptionsBar.UseWholeRow = True
        Me.BAR_OPTIONS.StandaloneBarDockControl = Me.SBDC_TOP
        Me.BAR_OPTIONS.Text = "Menu"
        '
        'BSI_BridaTixLogo
        '
        Me.BSI_BridaTixLogo.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BSI_BridaTixLogo.Id = 5
        Me.BSI_BridaTixLogo.ImageOptions.Image = My.Resources.Resources.BDLogo
        Me.BSI_BridaTixLogo.Name = "BSI_BridaTixLogo"
        Me.BSI_BridaTixLogo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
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
        Me.BBI_InstallGZ.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_InstallGZ.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_InstallGZ.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_InstallGZ.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_InstallGZ.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_InstallGZ.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_InstallGZ.Name = "BBI_InstallGZ"
        Me.BBI_InstallGZ.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_InstallGZ.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_UninstallGZ
        '
        Me.BBI_UninstallGZ.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_UninstallGZ.Caption = "Uninstall BridaTix"
        Me.BBI_UninstallGZ.Id = 2
        Me.BBI_UninstallGZ.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_UninstallGZ.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_UninstallGZ.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_UninstallGZ.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_UninstallGZ.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_UninstallGZ.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_UninstallGZ.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_UninstallGZ.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_UninstallGZ.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_UninstallGZ.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_UninstallGZ.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_UninstallGZ.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_UninstallGZ.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_UninstallGZ.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_UninstallGZ.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_UninstallGZ.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_UninstallGZ.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_UninstallGZ.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_UninstallGZ.Name = "BBI_UninstallGZ"
        Me.BBI_UninstallGZ.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_UninstallGZ.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_ExcludeOn
        '
        Me.BBI_ExcludeOn.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_ExcludeOn.Caption = "Enable Exclude"
        Me.BBI_ExcludeOn.Id = 2
        Me.BBI_ExcludeOn.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_ExcludeOn.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_ExcludeOn.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_ExcludeOn.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_ExcludeOn.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_ExcludeOn.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_ExcludeOn.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_ExcludeOn.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_ExcludeOn.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_ExcludeOn.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_ExcludeOn.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_ExcludeOn.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_ExcludeOn.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_ExcludeOn.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_ExcludeOn.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_ExcludeOn.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_ExcludeOn.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_ExcludeOn.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_ExcludeOn.Name = "BBI_ExcludeOn"
        Me.BBI_ExcludeOn.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_ExcludeOn.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_ExcludeOff
        '
        Me.BBI_ExcludeOff.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_ExcludeOff.Caption = "Disable Exclude"
        Me.BBI_ExcludeOff.Id = 2
        Me.BBI_ExcludeOff.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_ExcludeOff.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_ExcludeOff.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_ExcludeOff.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_ExcludeOff.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_ExcludeOff.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_ExcludeOff.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_ExcludeOff.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_ExcludeOff.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_ExcludeOff.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_ExcludeOff.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_ExcludeOff.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_ExcludeOff.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_ExcludeOff.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_ExcludeOff.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_ExcludeOff.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_ExcludeOff.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_ExcludeOff.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_ExcludeOff.Name = "BBI_ExcludeOff"
        Me.BBI_ExcludeOff.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_ExcludeOff.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_DeploymentSettings
        '
        Me.BBI_DeploymentSettings.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_DeploymentSettings.Caption = "Deployment Settings"
        Me.BBI_DeploymentSettings.Id = 2
        Me.BBI_DeploymentSettings.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_DeploymentSettings.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_DeploymentSettings.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_DeploymentSettings.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_DeploymentSettings.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_DeploymentSettings.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_DeploymentSettings.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_DeploymentSettings.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_DeploymentSettings.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_DeploymentSettings.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_DeploymentSettings.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_DeploymentSettings.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_DeploymentSettings.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_DeploymentSettings.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_DeploymentSettings.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_DeploymentSettings.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_DeploymentSettings.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_DeploymentSettings.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_DeploymentSettings.Name = "BBI_DeploymentSettings"
        Me.BBI_DeploymentSettings.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'BBI_RemoveQuarantinedItems
        '
        Me.BBI_RemoveQuarantinedItems.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_RemoveQuarantinedItems.Caption = "Delete Selected Items"
        Me.BBI_RemoveQuarantinedItems.Id = 2
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_RemoveQuarantinedItems.Name = "BBI_RemoveQuarantinedItems"
        Me.BBI_RemoveQuarantinedItems.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_RemoveQuarantinedItems.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_RestoreQuarantinedItems
        '
        Me.BBI_RestoreQuarantinedItems.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_RestoreQuarantinedItems.Caption = "Restore Selected Items"
        Me.BBI_RestoreQuarantinedItems.Id = 2
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_RestoreQuarantinedItems.Name = "BBI_RestoreQuarantinedItems"
        Me.BBI_RestoreQuarantinedItems.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_RestoreQuarantinedItems.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_CreateTask_Scan
        '
        Me.BBI_CreateTask_Scan.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_CreateTask_Scan.Caption = "Create Scan"
        Me.BBI_CreateTask_Scan.Id = 12
        Me.BBI_CreateTask_Scan.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_CreateTask_Scan.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_CreateTask_Scan.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_CreateTask_Scan.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_CreateTask_Scan.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_CreateTask_Scan.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_CreateTask_Scan.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_CreateTask_Scan.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_CreateTask_Scan.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_CreateTask_Scan.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_CreateTask_Scan.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_CreateTask_Scan.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_CreateTask_Scan.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_CreateTask_Scan.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_CreateTask_Scan.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_CreateTask_Scan.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_CreateTask_Scan.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_CreateTask_Scan.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_CreateTask_Scan.Name = "BBI_CreateTask_Scan"
        Me.BBI_CreateTask_Scan.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_SyncFeaturesGZ
        '
        Me.BBI_SyncFeaturesGZ.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_SyncFeaturesGZ.Caption = "Sync Features"
        Me.BBI_SyncFeaturesGZ.Id = 2
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_SyncFeaturesGZ.Name = "BBI_SyncFeaturesGZ"
        Me.BBI_SyncFeaturesGZ.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_SyncFeaturesGZ.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_Refresh
        '
        Me.BBI_Refresh.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_Refresh.Caption = "Refresh"
        Me.BBI_Refresh.Id = 2
        Me.BBI_Refresh.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_Refresh.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Refresh.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_Refresh.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_Refresh.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_Refresh.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_Refresh.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_Refresh.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Refresh.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_Refresh.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_Refresh.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_Refresh.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_Refresh.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_Refresh.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Refresh.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_Refresh.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_Refresh.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_Refresh.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_Refresh.Name = "BBI_Refresh"
        Me.BBI_Refresh.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_Refresh.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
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
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BM
        Me.barDockControlTop.Size = New System.Drawing.Size(1354, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 629)
        Me.barDockControlBottom.Manager = Me.BM
        Me.barDockControlBottom.Size = New System.Drawing.Size(1354, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BM
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 629)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1354, 0)
        Me.barDockControlRight.Manager = Me.BM
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 629)
        '
        'RepositoryItemImageEdit1
        '
        Me.RepositoryItemImageEdit1.AutoHeight = False
        Me.RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemImageEdit1.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemImageEdit1.Name = "RepositoryItemImageEdit1"
        Me.RepositoryItemImageEdit1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        '
        'BSI_Actions
        '
        Me.BSI_Actions.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BSI_Actions.Caption = "Actions"
        Me.BSI_Actions.Id = 11
        Me.BSI_Actions.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BSI_Actions.ItemAppearance.Hovered.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BSI_Actions.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BSI_Actions.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BSI_Actions.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BSI_Actions.ItemAppearance.Hovered.Options.UseFont = True
        Me.BSI_Actions.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BSI_Actions.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BSI_Actions.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BSI_Actions.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BSI_Actions.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BSI_Actions.ItemAppearance.Normal.Options.UseFont = True
        Me.BSI_Actions.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BSI_Actions.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BSI_Actions.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BSI_Actions.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BSI_Actions.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BSI_Actions.ItemAppearance.Pressed.Options.UseFont = True
        Me.BSI_Actions.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BSI_Actions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_CreateTask_Scan)})
        Me.BSI_Actions.Name = "BSI_Actions"
        Me.BSI_Actions.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ucClientLocation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PNL_Content)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "ucClientLocation"
        Me.Size = New System.Drawing.Size(1354, 629)
        CType(Me.PNL_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Content.ResumeLayout(False)
        CType(Me.XTC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XTC.ResumeLayout(False)
        CType(Me.NBC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
