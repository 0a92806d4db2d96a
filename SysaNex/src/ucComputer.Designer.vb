Partial Class ucComputer
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucComputer))
        Dim GridFormatRule1 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue1 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule2 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue2 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.BM = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BAR_STATUS = New DevExpress.XtraBars.Bar()
        Me.BSI_InstalledVersion = New DevExpress.XtraBars.BarStaticItem()
        Me.BBI_updateAvailable = New DevExpress.XtraBars.BarButtonItem()
        Me.BAR_OPTIONS = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BBI_Scan = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_InstallGZ = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_UninstallGZ = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_UpdateDetails = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_RemoveQuarantinedItems = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_ChangeComputerMapping = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_RestoreQuarantinedItems = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_SaveSettings = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_Refresh = New DevExpress.XtraBars.BarButtonItem()
        Me.SBDC_TOP = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BDC = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BW = New System.ComponentModel.BackgroundWorker()
        Me.NBI_Overview = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBG_Menu = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NBI_Quarantine = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_ThreatControl = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_Antiexploit = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_Malware = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_Antiphishing = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_NetworkAttackDefense = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_Ransomware = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_UserControl = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBC = New DevExpress.XtraNavBar.NavBarControl()
        Me.NBG_History = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NBI_History_EDR = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_FW = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_HyperDetect = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBI_History_SandboxAnalyzer = New DevExpress.XtraNavBar.NavBarItem()
        Me.XTP_Overview = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.pnl_ComputerDetails = New DevExpress.XtraEditors.PanelControl()
        Me.lblModule9 = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule9State = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule8 = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule8State = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule7 = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule7State = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_lastSeen = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_malwareInfected = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_malwareDetected = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_signatureCurrent = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule4 = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_LastUpdated = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule6 = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule4State = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule5 = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule5State = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule6State = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule3 = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule1State = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule2State = New DevExpress.XtraEditors.LabelControl()
        Me.lblModule3State = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_PolicyName = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_productVersion = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_engineVersion = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_Installed = New DevExpress.XtraEditors.LabelControl()
        Me.CE_Exclude = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_LoadMessage = New DevExpress.XtraEditors.LabelControl()
        Me.PNL_Errors = New DevExpress.XtraEditors.PanelControl()
        Me.GC_Errors = New DevExpress.XtraGrid.GridControl()
        Me.GV_Errors = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_Issue = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_Link = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemHyperLinkEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.RepositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.lblErrorOneHeader = New DevExpress.XtraEditors.LabelControl()
        Me.PNL_Content = New DevExpress.XtraEditors.PanelControl()
        Me.XTC = New DevExpress.XtraTab.XtraTabControl()
        Me.XTP_Blank = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_ThreatControl = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_Antiexploit = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_Malware = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_Antiphishing = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_EDR = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_FW = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_NetworkAttackDefense = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_Ransomware = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_UserControl = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_QuarantinedItems = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_HyperDetect = New DevExpress.XtraTab.XtraTabPage()
        Me.XTP_History_SandboxAnalyzer = New DevExpress.XtraTab.XtraTabPage()
        Me.SSM = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True, GetType(System.Windows.Forms.UserControl))
        Me.BBI_SyncFeaturesGZ = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NBC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XTP_Overview.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.pnl_ComputerDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_ComputerDetails.SuspendLayout()
        CType(Me.CE_Exclude.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PNL_Errors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Errors.SuspendLayout()
        CType(Me.GC_Errors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_Errors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PNL_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Content.SuspendLayout()
        CType(Me.XTC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XTC.SuspendLayout()
        Me.SuspendLayout()
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        '
        'RepositoryItemImageEdit1
        '
        Me.RepositoryItemImageEdit1.AutoHeight = False
        Me.RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.RepositoryItemImageEdit1.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemImageEdit1.Name = "RepositoryItemImageEdit1"
        Me.RepositoryItemImageEdit1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BM
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 530)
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
        Me.BM.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BSI_InstalledVersion, Me.BBI_updateAvailable, Me.BBI_ChangeComputerMapping, Me.BBI_SyncFeaturesGZ, Me.BBI_Refresh, Me.BBI_RemoveQuarantinedItems, Me.BBI_RestoreQuarantinedItems, Me.BBI_InstallGZ, Me.BBI_UninstallGZ, Me.BBI_SaveSettings, Me.BarStaticItem1, Me.BBI_Scan, Me.BBI_UpdateDetails})
        Me.BM.MaxItemId = 11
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
        Me.BAR_OPTIONS.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_Scan), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_InstallGZ), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_UninstallGZ), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_UpdateDetails), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_RemoveQuarantinedItems), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_ChangeComputerMapping), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_RestoreQuarantinedItems), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_SaveSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_SyncFeaturesGZ), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_Refresh)})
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
        'BBI_Scan
        '
        Me.BBI_Scan.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_Scan.Caption = "Scan Computer"
        Me.BBI_Scan.Id = 9
        Me.BBI_Scan.ItemAppearance.Disabled.ForeColor = System.Drawing.Color.Silver
        Me.BBI_Scan.ItemAppearance.Disabled.Options.UseForeColor = True
        Me.BBI_Scan.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_Scan.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Scan.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_Scan.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_Scan.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_Scan.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_Scan.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_Scan.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Scan.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_Scan.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_Scan.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_Scan.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_Scan.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_Scan.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Scan.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_Scan.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_Scan.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_Scan.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_Scan.Name = "BBI_Scan"
        Me.BBI_Scan.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'BBI_InstallGZ
        '
        Me.BBI_InstallGZ.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_InstallGZ.Caption = "Install BridaTix"
        Me.BBI_InstallGZ.Id = 2
        Me.BBI_InstallGZ.ItemAppearance.Disabled.ForeColor = System.Drawing.Color.Silver
        Me.BBI_InstallGZ.ItemAppearance.Disabled.Options.UseForeColor = True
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
        Me.BBI_UninstallGZ.ItemAppearance.Disabled.ForeColor = System.Drawing.Color.Silver
        Me.BBI_UninstallGZ.ItemAppearance.Disabled.Options.UseForeColor = True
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
        'BBI_UpdateDetails
        '
        Me.BBI_UpdateDetails.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_UpdateDetails.Caption = "Update BridaTix Details"
        Me.BBI_UpdateDetails.Id = 10
        Me.BBI_UpdateDetails.ItemAppearance.Disabled.ForeColor = System.Drawing.Color.Silver
        Me.BBI_UpdateDetails.ItemAppearance.Disabled.Options.UseForeColor = True
        Me.BBI_UpdateDetails.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_UpdateDetails.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_UpdateDetails.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_UpdateDetails.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_UpdateDetails.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_UpdateDetails.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_UpdateDetails.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_UpdateDetails.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_UpdateDetails.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_UpdateDetails.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_UpdateDetails.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_UpdateDetails.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_UpdateDetails.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_UpdateDetails.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_UpdateDetails.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_UpdateDetails.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_UpdateDetails.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_UpdateDetails.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_UpdateDetails.Name = "BBI_UpdateDetails"
        Me.BBI_UpdateDetails.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_UpdateDetails.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_RemoveQuarantinedItems
        '
        Me.BBI_RemoveQuarantinedItems.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_RemoveQuarantinedItems.Caption = "Delete Selected Items"
        Me.BBI_RemoveQuarantinedItems.Id = 2
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Disabled.ForeColor = System.Drawing.Color.Silver
        Me.BBI_RemoveQuarantinedItems.ItemAppearance.Disabled.Options.UseForeColor = True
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
        'BBI_ChangeComputerMapping
        '
        Me.BBI_ChangeComputerMapping.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_ChangeComputerMapping.Caption = "Change Computer Mapping"
        Me.BBI_ChangeComputerMapping.Id = 2
        Me.BBI_ChangeComputerMapping.ItemAppearance.Disabled.ForeColor = System.Drawing.Color.Silver
        Me.BBI_ChangeComputerMapping.ItemAppearance.Disabled.Options.UseForeColor = True
        Me.BBI_ChangeComputerMapping.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_ChangeComputerMapping.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_ChangeComputerMapping.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_ChangeComputerMapping.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_ChangeComputerMapping.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_ChangeComputerMapping.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_ChangeComputerMapping.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_ChangeComputerMapping.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_ChangeComputerMapping.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_ChangeComputerMapping.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_ChangeComputerMapping.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_ChangeComputerMapping.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_ChangeComputerMapping.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_ChangeComputerMapping.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_ChangeComputerMapping.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_ChangeComputerMapping.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_ChangeComputerMapping.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_ChangeComputerMapping.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_ChangeComputerMapping.Name = "BBI_ChangeComputerMapping"
        Me.BBI_ChangeComputerMapping.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'BBI_RestoreQuarantinedItems
        '
        Me.BBI_RestoreQuarantinedItems.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_RestoreQuarantinedItems.Caption = "Restore Selected Items"
        Me.BBI_RestoreQuarantinedItems.Id = 2
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Disabled.ForeColor = System.Drawing.Color.Silver
        Me.BBI_RestoreQuarantinedItems.ItemAppearance.Disabled.Options.UseForeColor = True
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
        'BBI_SaveSettings
        '
        Me.BBI_SaveSettings.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_SaveSettings.Caption = "Save Settings"
        Me.BBI_SaveSettings.Id = 2
        Me.BBI_SaveSettings.ImageOptions.Image = CType(resources.GetObject("BBI_SaveSettings.ImageOptions.Image"), System.Drawing.Image)
        Me.BBI_SaveSettings.ImageOptions.LargeImage = CType(resources.GetObject("BBI_SaveSettings.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BBI_SaveSettings.ItemAppearance.Disabled.ForeColor = System.Drawing.Color.Silver
        Me.BBI_SaveSettings.ItemAppearance.Disabled.Options.UseForeColor = True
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
        'BBI_Refresh
        '
        Me.BBI_Refresh.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_Refresh.Caption = "Refresh"
        Me.BBI_Refresh.Id = 2
        Me.BBI_Refresh.ItemAppearance.Disabled.ForeColor = System.Drawing.Color.Silver
        Me.BBI_Refresh.ItemAppearance.Disabled.Options.UseForeColor = True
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
        Me.SBDC_TOP.Size = New System.Drawing.Size(1210, 38)
        Me.SBDC_TOP.Text = "StandaloneBarDockControl1"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1210, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 530)
        Me.barDockControlBottom.Manager = Me.BM
        Me.barDockControlBottom.Size = New System.Drawing.Size(1210, 24)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1210, 0)
        Me.barDockControlRight.Manager = Me.BM
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 530)
        '
        'BW
        '
        '
        'NBI_Overview
        '
        Me.NBI_Overview.Appearance.FontSizeDelta = 2
        Me.NBI_Overview.Appearance.Options.UseFont = True
        Me.NBI_Overview.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Overview.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Overview.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_Overview.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_Overview.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_Overview.AppearancePressed.FontSizeDelta = 2
        Me.NBI_Overview.AppearancePressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.NBI_Overview.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.NBI_Overview.AppearancePressed.Options.UseFont = True
        Me.NBI_Overview.AppearancePressed.Options.UseForeColor = True
        Me.NBI_Overview.Caption = "Overview"
        Me.NBI_Overview.ImageOptions.SmallImageSize = New System.Drawing.Size(15, 15)
        Me.NBI_Overview.Name = "NBI_Overview"
        '
        'NBG_Menu
        '
        Me.NBG_Menu.Appearance.FontSizeDelta = 2
        Me.NBG_Menu.Appearance.Options.UseFont = True
        Me.NBG_Menu.Caption = "Menu"
        Me.NBG_Menu.DragDropFlags = DevExpress.XtraNavBar.NavBarDragDrop.None
        Me.NBG_Menu.Expanded = True
        Me.NBG_Menu.GroupCaptionUseImage = DevExpress.XtraNavBar.NavBarImage.Large
        Me.NBG_Menu.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_Overview), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_Quarantine)})
        Me.NBG_Menu.Name = "NBG_Menu"
        '
        'NBI_Quarantine
        '
        Me.NBI_Quarantine.Appearance.FontSizeDelta = 2
        Me.NBI_Quarantine.Appearance.Options.UseFont = True
        Me.NBI_Quarantine.AppearanceHotTracked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Quarantine.AppearanceHotTracked.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.NBI_Quarantine.AppearanceHotTracked.FontSizeDelta = 2
        Me.NBI_Quarantine.AppearanceHotTracked.Options.UseBackColor = True
        Me.NBI_Quarantine.AppearanceHotTracked.Options.UseFont = True
        Me.NBI_Quarantine.AppearancePressed.FontSizeDelta = 2
        Me.NBI_Quarantine.AppearancePressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.NBI_Quarantine.AppearancePressed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.NBI_Quarantine.AppearancePressed.Options.UseFont = True
        Me.NBI_Quarantine.AppearancePressed.Options.UseForeColor = True
        Me.NBI_Quarantine.Caption = "Quarantined Items"
        Me.NBI_Quarantine.Name = "NBI_Quarantine"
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
        'NBC
        '
        Me.NBC.ActiveGroup = Me.NBG_Menu
        Me.NBC.Appearance.ItemActive.BackColor = System.Drawing.Color.White
        Me.NBC.Appearance.ItemActive.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.NBC.Appearance.ItemActive.Options.UseBackColor = True
        Me.NBC.Appearance.ItemActive.Options.UseForeColor = True
        Me.NBC.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NBC.Dock = System.Windows.Forms.DockStyle.Left
        Me.NBC.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NBG_Menu, Me.NBG_History})
        Me.NBC.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.NBI_Overview, Me.NBI_History_Malware, Me.NBI_Quarantine, Me.NBI_History_ThreatControl, Me.NBI_History_Antiphishing, Me.NBI_History_Antiexploit, Me.NBI_History_Ransomware, Me.NBI_History_NetworkAttackDefense, Me.NBI_History_UserControl, Me.NBI_History_HyperDetect, Me.NBI_History_SandboxAnalyzer, Me.NBI_History_EDR, Me.NBI_History_FW})
        Me.NBC.LinkSelectionMode = DevExpress.XtraNavBar.LinkSelectionModeType.OneInGroup
        Me.NBC.Location = New System.Drawing.Point(0, 38)
        Me.NBC.LookAndFeel.SkinName = "Office 2013"
        Me.NBC.LookAndFeel.UseDefaultLookAndFeel = False
        Me.NBC.Margin = New System.Windows.Forms.Padding(0)
        Me.NBC.Name = "NBC"
        Me.NBC.NavigationPaneMaxVisibleGroups = 0
        Me.NBC.OptionsNavPane.ExpandedWidth = 175
        Me.NBC.OptionsNavPane.ShowExpandButton = False
        Me.NBC.OptionsNavPane.ShowOverflowButton = False
        Me.NBC.OptionsNavPane.ShowOverflowPanel = False
        Me.NBC.OptionsNavPane.ShowSplitter = False
        Me.NBC.Size = New System.Drawing.Size(175, 492)
        Me.NBC.TabIndex = 0
        Me.NBC.Text = "Navigation"
        Me.NBC.View = New DevExpress.XtraNavBar.ViewInfo.StandardSkinExplorerBarViewInfoRegistrator("Office 2013")
        '
        'NBG_History
        '
        Me.NBG_History.Caption = "Security Events"
        Me.NBG_History.Expanded = True
        Me.NBG_History.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_Antiexploit), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_ThreatControl), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_Antiphishing), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_Malware), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_EDR), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_FW), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_HyperDetect), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_NetworkAttackDefense), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_Ransomware), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_SandboxAnalyzer), New DevExpress.XtraNavBar.NavBarItemLink(Me.NBI_History_UserControl)})
        Me.NBG_History.Name = "NBG_History"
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
        'XTP_Overview
        '
        Me.XTP_Overview.Controls.Add(Me.PanelControl1)
        Me.XTP_Overview.Controls.Add(Me.lbl_LoadMessage)
        Me.XTP_Overview.Controls.Add(Me.PNL_Errors)
        Me.XTP_Overview.Name = "XTP_Overview"
        Me.XTP_Overview.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_Overview.Tag = "Overview"
        Me.XTP_Overview.Text = "Overview"
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.pnl_ComputerDetails)
        Me.PanelControl1.Controls.Add(Me.lbl_Installed)
        Me.PanelControl1.Controls.Add(Me.CE_Exclude)
        Me.PanelControl1.Controls.Add(Me.LabelControl16)
        Me.PanelControl1.Controls.Add(Me.LabelControl8)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 84)
        Me.PanelControl1.LookAndFeel.SkinName = "Office 2013"
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1014, 406)
        Me.PanelControl1.TabIndex = 115
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl1.LineLocation = DevExpress.XtraEditors.LineLocation.Far
        Me.LabelControl1.LineVisible = True
        Me.LabelControl1.Location = New System.Drawing.Point(8, 3)
        Me.LabelControl1.LookAndFeel.SkinName = "Office 2013"
        Me.LabelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(380, 20)
        Me.LabelControl1.TabIndex = 80
        Me.LabelControl1.Text = "Agent Status"
        '
        'pnl_ComputerDetails
        '
        Me.pnl_ComputerDetails.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule9)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule9State)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule8)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule8State)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule7)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule7State)
        Me.pnl_ComputerDetails.Controls.Add(Me.lbl_lastSeen)
        Me.pnl_ComputerDetails.Controls.Add(Me.LabelControl18)
        Me.pnl_ComputerDetails.Controls.Add(Me.lbl_malwareInfected)
        Me.pnl_ComputerDetails.Controls.Add(Me.lbl_malwareDetected)
        Me.pnl_ComputerDetails.Controls.Add(Me.LabelControl13)
        Me.pnl_ComputerDetails.Controls.Add(Me.LabelControl12)
        Me.pnl_ComputerDetails.Controls.Add(Me.lbl_signatureCurrent)
        Me.pnl_ComputerDetails.Controls.Add(Me.LabelControl9)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule4)
        Me.pnl_ComputerDetails.Controls.Add(Me.lbl_LastUpdated)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule6)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule4State)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule5)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule5State)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule6State)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule1)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule3)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule1State)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule2)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule2State)
        Me.pnl_ComputerDetails.Controls.Add(Me.lblModule3State)
        Me.pnl_ComputerDetails.Controls.Add(Me.LabelControl5)
        Me.pnl_ComputerDetails.Controls.Add(Me.LabelControl4)
        Me.pnl_ComputerDetails.Controls.Add(Me.LabelControl2)
        Me.pnl_ComputerDetails.Controls.Add(Me.lbl_PolicyName)
        Me.pnl_ComputerDetails.Controls.Add(Me.LabelControl3)
        Me.pnl_ComputerDetails.Controls.Add(Me.lbl_productVersion)
        Me.pnl_ComputerDetails.Controls.Add(Me.lbl_engineVersion)
        Me.pnl_ComputerDetails.Location = New System.Drawing.Point(8, 48)
        Me.pnl_ComputerDetails.LookAndFeel.SkinName = "Office 2013"
        Me.pnl_ComputerDetails.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnl_ComputerDetails.Name = "pnl_ComputerDetails"
        Me.pnl_ComputerDetails.Size = New System.Drawing.Size(380, 352)
        Me.pnl_ComputerDetails.TabIndex = 88
        '
        'lblModule9
        '
        Me.lblModule9.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblModule9.Appearance.Options.UseFont = True
        Me.lblModule9.Location = New System.Drawing.Point(0, 314)
        Me.lblModule9.Name = "lblModule9"
        Me.lblModule9.Size = New System.Drawing.Size(51, 13)
        Me.lblModule9.TabIndex = 115
        Me.lblModule9.Tag = ""
        Me.lblModule9.Text = "Module 9"
        '
        'lblModule9State
        '
        Me.lblModule9State.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModule9State.Appearance.Options.UseTextOptions = True
        Me.lblModule9State.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblModule9State.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblModule9State.Location = New System.Drawing.Point(269, 314)
        Me.lblModule9State.Name = "lblModule9State"
        Me.lblModule9State.Size = New System.Drawing.Size(105, 13)
        Me.lblModule9State.TabIndex = 114
        Me.lblModule9State.Tag = ""
        Me.lblModule9State.Text = "Module State"
        '
        'lblModule8
        '
        Me.lblModule8.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblModule8.Appearance.Options.UseFont = True
        Me.lblModule8.Location = New System.Drawing.Point(0, 295)
        Me.lblModule8.Name = "lblModule8"
        Me.lblModule8.Size = New System.Drawing.Size(51, 13)
        Me.lblModule8.TabIndex = 113
        Me.lblModule8.Tag = ""
        Me.lblModule8.Text = "Module 8"
        '
        'lblModule8State
        '
        Me.lblModule8State.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModule8State.Appearance.Options.UseTextOptions = True
        Me.lblModule8State.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblModule8State.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblModule8State.Location = New System.Drawing.Point(269, 295)
        Me.lblModule8State.Name = "lblModule8State"
        Me.lblModule8State.Size = New System.Drawing.Size(105, 13)
        Me.lblModule8State.TabIndex = 112
        Me.lblModule8State.Tag = ""
        Me.lblModule8State.Text = "Module State"
        '
        'lblModule7
        '
        Me.lblModule7.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblModule7.Appearance.Options.UseFont = True
        Me.lblModule7.Location = New System.Drawing.Point(0, 276)
        Me.lblModule7.Name = "lblModule7"
        Me.lblModule7.Size = New System.Drawing.Size(51, 13)
        Me.lblModule7.TabIndex = 111
        Me.lblModule7.Tag = ""
        Me.lblModule7.Text = "Module 7"
        '
        'lblModule7State
        '
        Me.lblModule7State.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModule7State.Appearance.Options.UseTextOptions = True
        Me.lblModule7State.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblModule7State.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblModule7State.Location = New System.Drawing.Point(269, 276)
        Me.lblModule7State.Name = "lblModule7State"
        Me.lblModule7State.Size = New System.Drawing.Size(105, 13)
        Me.lblModule7State.TabIndex = 110
        Me.lblModule7State.Tag = ""
        Me.lblModule7State.Text = "Module State"
        '
        'lbl_lastSeen
        '
        Me.lbl_lastSeen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_lastSeen.Appearance.Options.UseTextOptions = True
        Me.lbl_lastSeen.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbl_lastSeen.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_lastSeen.Location = New System.Drawing.Point(175, 117)
        Me.lbl_lastSeen.Name = "lbl_lastSeen"
        Me.lbl_lastSeen.Size = New System.Drawing.Size(199, 13)
        Me.lbl_lastSeen.TabIndex = 109
        Me.lbl_lastSeen.Tag = ""
        Me.lbl_lastSeen.Text = "2018-05-18 12:27:08"
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl18.Appearance.Options.UseFont = True
        Me.LabelControl18.Location = New System.Drawing.Point(0, 117)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(55, 13)
        Me.LabelControl18.TabIndex = 108
        Me.LabelControl18.Tag = ""
        Me.LabelControl18.Text = "Last Seen"
        '
        'lbl_malwareInfected
        '
        Me.lbl_malwareInfected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_malwareInfected.Appearance.Options.UseTextOptions = True
        Me.lbl_malwareInfected.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbl_malwareInfected.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_malwareInfected.Location = New System.Drawing.Point(211, 98)
        Me.lbl_malwareInfected.Name = "lbl_malwareInfected"
        Me.lbl_malwareInfected.Size = New System.Drawing.Size(163, 13)
        Me.lbl_malwareInfected.TabIndex = 107
        Me.lbl_malwareInfected.Tag = ""
        Me.lbl_malwareInfected.Text = "Malware Infected"
        '
        'lbl_malwareDetected
        '
        Me.lbl_malwareDetected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_malwareDetected.Appearance.Options.UseTextOptions = True
        Me.lbl_malwareDetected.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbl_malwareDetected.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_malwareDetected.Location = New System.Drawing.Point(211, 79)
        Me.lbl_malwareDetected.Name = "lbl_malwareDetected"
        Me.lbl_malwareDetected.Size = New System.Drawing.Size(163, 13)
        Me.lbl_malwareDetected.TabIndex = 106
        Me.lbl_malwareDetected.Tag = ""
        Me.lbl_malwareDetected.Text = "Malware Detected"
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl13.Appearance.Options.UseFont = True
        Me.LabelControl13.Location = New System.Drawing.Point(0, 98)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(99, 13)
        Me.LabelControl13.TabIndex = 105
        Me.LabelControl13.Tag = ""
        Me.LabelControl13.Text = "Malware Infected"
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Location = New System.Drawing.Point(0, 79)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(214, 13)
        Me.LabelControl12.TabIndex = 104
        Me.LabelControl12.Tag = ""
        Me.LabelControl12.Text = "Malware Detected in the last 24 hours"
        '
        'lbl_signatureCurrent
        '
        Me.lbl_signatureCurrent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_signatureCurrent.Appearance.Options.UseTextOptions = True
        Me.lbl_signatureCurrent.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbl_signatureCurrent.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_signatureCurrent.Location = New System.Drawing.Point(211, 60)
        Me.lbl_signatureCurrent.Name = "lbl_signatureCurrent"
        Me.lbl_signatureCurrent.Size = New System.Drawing.Size(163, 13)
        Me.lbl_signatureCurrent.TabIndex = 103
        Me.lbl_signatureCurrent.Tag = ""
        Me.lbl_signatureCurrent.Text = "Signature State"
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Location = New System.Drawing.Point(0, 60)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(89, 13)
        Me.LabelControl9.TabIndex = 102
        Me.LabelControl9.Tag = ""
        Me.LabelControl9.Text = "Signature State"
        '
        'lblModule4
        '
        Me.lblModule4.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblModule4.Appearance.Options.UseFont = True
        Me.lblModule4.Location = New System.Drawing.Point(0, 219)
        Me.lblModule4.Name = "lblModule4"
        Me.lblModule4.Size = New System.Drawing.Size(51, 13)
        Me.lblModule4.TabIndex = 99
        Me.lblModule4.Tag = ""
        Me.lblModule4.Text = "Module 4"
        '
        'lbl_LastUpdated
        '
        Me.lbl_LastUpdated.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_LastUpdated.Appearance.Options.UseTextOptions = True
        Me.lbl_LastUpdated.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbl_LastUpdated.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_LastUpdated.Location = New System.Drawing.Point(175, 336)
        Me.lbl_LastUpdated.Name = "lbl_LastUpdated"
        Me.lbl_LastUpdated.Size = New System.Drawing.Size(199, 13)
        Me.lbl_LastUpdated.TabIndex = 90
        Me.lbl_LastUpdated.Tag = ""
        Me.lbl_LastUpdated.Text = "Last updated 2018-05-18 12:27:08"
        '
        'lblModule6
        '
        Me.lblModule6.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblModule6.Appearance.Options.UseFont = True
        Me.lblModule6.Location = New System.Drawing.Point(0, 257)
        Me.lblModule6.Name = "lblModule6"
        Me.lblModule6.Size = New System.Drawing.Size(51, 13)
        Me.lblModule6.TabIndex = 101
        Me.lblModule6.Tag = ""
        Me.lblModule6.Text = "Module 6"
        '
        'lblModule4State
        '
        Me.lblModule4State.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModule4State.Appearance.Options.UseTextOptions = True
        Me.lblModule4State.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblModule4State.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblModule4State.Location = New System.Drawing.Point(269, 219)
        Me.lblModule4State.Name = "lblModule4State"
        Me.lblModule4State.Size = New System.Drawing.Size(105, 13)
        Me.lblModule4State.TabIndex = 96
        Me.lblModule4State.Tag = ""
        Me.lblModule4State.Text = "Module State"
        '
        'lblModule5
        '
        Me.lblModule5.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblModule5.Appearance.Options.UseFont = True
        Me.lblModule5.Location = New System.Drawing.Point(0, 238)
        Me.lblModule5.Name = "lblModule5"
        Me.lblModule5.Size = New System.Drawing.Size(51, 13)
        Me.lblModule5.TabIndex = 100
        Me.lblModule5.Tag = ""
        Me.lblModule5.Text = "Module 5"
        '
        'lblModule5State
        '
        Me.lblModule5State.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModule5State.Appearance.Options.UseTextOptions = True
        Me.lblModule5State.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblModule5State.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblModule5State.Location = New System.Drawing.Point(269, 238)
        Me.lblModule5State.Name = "lblModule5State"
        Me.lblModule5State.Size = New System.Drawing.Size(105, 13)
        Me.lblModule5State.TabIndex = 97
        Me.lblModule5State.Tag = ""
        Me.lblModule5State.Text = "Module State"
        '
        'lblModule6State
        '
        Me.lblModule6State.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModule6State.Appearance.Options.UseTextOptions = True
        Me.lblModule6State.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblModule6State.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblModule6State.Location = New System.Drawing.Point(269, 257)
        Me.lblModule6State.Name = "lblModule6State"
        Me.lblModule6State.Size = New System.Drawing.Size(105, 13)
        Me.lblModule6State.TabIndex = 98
        Me.lblModule6State.Tag = ""
        Me.lblModule6State.Text = "Module State"
        '
        'lblModule1
        '
        Me.lblModule1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblModule1.Appearance.Options.UseFont = True
        Me.lblModule1.Location = New System.Drawing.Point(0, 162)
        Me.lblModule1.Name = "lblModule1"
        Me.lblModule1.Size = New System.Drawing.Size(51, 13)
        Me.lblModule1.TabIndex = 93
        Me.lblModule1.Tag = ""
        Me.lblModule1.Text = "Module 1"
        '
        'lblModule3
        '
        Me.lblModule3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblModule3.Appearance.Options.UseFont = True
        Me.lblModule3.Location = New System.Drawing.Point(0, 200)
        Me.lblModule3.Name = "lblModule3"
        Me.lblModule3.Size = New System.Drawing.Size(51, 13)
        Me.lblModule3.TabIndex = 95
        Me.lblModule3.Tag = ""
        Me.lblModule3.Text = "Module 3"
        '
        'lblModule1State
        '
        Me.lblModule1State.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModule1State.Appearance.Options.UseTextOptions = True
        Me.lblModule1State.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblModule1State.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblModule1State.Location = New System.Drawing.Point(269, 162)
        Me.lblModule1State.Name = "lblModule1State"
        Me.lblModule1State.Size = New System.Drawing.Size(105, 13)
        Me.lblModule1State.TabIndex = 90
        Me.lblModule1State.Tag = ""
        Me.lblModule1State.Text = "Module State"
        '
        'lblModule2
        '
        Me.lblModule2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblModule2.Appearance.Options.UseFont = True
        Me.lblModule2.Location = New System.Drawing.Point(0, 181)
        Me.lblModule2.Name = "lblModule2"
        Me.lblModule2.Size = New System.Drawing.Size(51, 13)
        Me.lblModule2.TabIndex = 94
        Me.lblModule2.Tag = ""
        Me.lblModule2.Text = "Module 2"
        '
        'lblModule2State
        '
        Me.lblModule2State.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModule2State.Appearance.Options.UseTextOptions = True
        Me.lblModule2State.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblModule2State.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblModule2State.Location = New System.Drawing.Point(269, 181)
        Me.lblModule2State.Name = "lblModule2State"
        Me.lblModule2State.Size = New System.Drawing.Size(105, 13)
        Me.lblModule2State.TabIndex = 91
        Me.lblModule2State.Tag = ""
        Me.lblModule2State.Text = "Module State"
        '
        'lblModule3State
        '
        Me.lblModule3State.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModule3State.Appearance.Options.UseTextOptions = True
        Me.lblModule3State.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblModule3State.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblModule3State.Location = New System.Drawing.Point(269, 200)
        Me.lblModule3State.Name = "lblModule3State"
        Me.lblModule3State.Size = New System.Drawing.Size(105, 13)
        Me.lblModule3State.TabIndex = 92
        Me.lblModule3State.Tag = ""
        Me.lblModule3State.Text = "Module State"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl5.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl5.LineLocation = DevExpress.XtraEditors.LineLocation.Far
        Me.LabelControl5.LineVisible = True
        Me.LabelControl5.Location = New System.Drawing.Point(0, 136)
        Me.LabelControl5.LookAndFeel.SkinName = "Office 2013"
        Me.LabelControl5.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(380, 20)
        Me.LabelControl5.TabIndex = 89
        Me.LabelControl5.Text = "Modules"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(0, 3)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(78, 13)
        Me.LabelControl4.TabIndex = 85
        Me.LabelControl4.Tag = ""
        Me.LabelControl4.Text = "Applied Policy"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(0, 41)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(82, 13)
        Me.LabelControl2.TabIndex = 87
        Me.LabelControl2.Tag = ""
        Me.LabelControl2.Text = "Engine Version"
        '
        'lbl_PolicyName
        '
        Me.lbl_PolicyName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_PolicyName.Appearance.Options.UseTextOptions = True
        Me.lbl_PolicyName.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbl_PolicyName.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_PolicyName.Location = New System.Drawing.Point(229, 3)
        Me.lbl_PolicyName.Name = "lbl_PolicyName"
        Me.lbl_PolicyName.Size = New System.Drawing.Size(145, 13)
        Me.lbl_PolicyName.TabIndex = 82
        Me.lbl_PolicyName.Tag = ""
        Me.lbl_PolicyName.Text = "Policy Name"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(0, 22)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(89, 13)
        Me.LabelControl3.TabIndex = 86
        Me.LabelControl3.Tag = ""
        Me.LabelControl3.Text = "Product Version"
        '
        'lbl_productVersion
        '
        Me.lbl_productVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_productVersion.Appearance.Options.UseTextOptions = True
        Me.lbl_productVersion.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbl_productVersion.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_productVersion.Location = New System.Drawing.Point(211, 22)
        Me.lbl_productVersion.Name = "lbl_productVersion"
        Me.lbl_productVersion.Size = New System.Drawing.Size(163, 13)
        Me.lbl_productVersion.TabIndex = 83
        Me.lbl_productVersion.Tag = ""
        Me.lbl_productVersion.Text = "Product Version"
        '
        'lbl_engineVersion
        '
        Me.lbl_engineVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_engineVersion.Appearance.Options.UseTextOptions = True
        Me.lbl_engineVersion.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbl_engineVersion.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_engineVersion.Location = New System.Drawing.Point(216, 41)
        Me.lbl_engineVersion.Name = "lbl_engineVersion"
        Me.lbl_engineVersion.Size = New System.Drawing.Size(158, 13)
        Me.lbl_engineVersion.TabIndex = 84
        Me.lbl_engineVersion.Tag = ""
        Me.lbl_engineVersion.Text = "Engine Version"
        '
        'lbl_Installed
        '
        Me.lbl_Installed.Appearance.Options.UseTextOptions = True
        Me.lbl_Installed.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lbl_Installed.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_Installed.Location = New System.Drawing.Point(237, 29)
        Me.lbl_Installed.Name = "lbl_Installed"
        Me.lbl_Installed.Size = New System.Drawing.Size(145, 13)
        Me.lbl_Installed.TabIndex = 108
        Me.lbl_Installed.Tag = ""
        Me.lbl_Installed.Text = "Install State"
        '
        'CE_Exclude
        '
        Me.CE_Exclude.Location = New System.Drawing.Point(398, 26)
        Me.CE_Exclude.MenuManager = Me.BM
        Me.CE_Exclude.Name = "CE_Exclude"
        Me.CE_Exclude.Properties.AllowFocused = False
        Me.CE_Exclude.Properties.Caption = "Disable Ixrotix Deployment for this computer"
        Me.CE_Exclude.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.CE_Exclude.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CE_Exclude.Properties.ValueChecked = CShort(1)
        Me.CE_Exclude.Properties.ValueGrayed = CShort(0)
        Me.CE_Exclude.Properties.ValueUnchecked = CShort(0)
        Me.CE_Exclude.Size = New System.Drawing.Size(255, 19)
        Me.CE_Exclude.TabIndex = 79
        '
        'LabelControl16
        '
        Me.LabelControl16.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl16.Appearance.Options.UseFont = True
        Me.LabelControl16.Location = New System.Drawing.Point(8, 29)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(66, 13)
        Me.LabelControl16.TabIndex = 108
        Me.LabelControl16.Tag = ""
        Me.LabelControl16.Text = "Ixrotix"
        '
        'LabelControl8
        '
        Me.LabelControl8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl8.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl8.LineLocation = DevExpress.XtraEditors.LineLocation.Far
        Me.LabelControl8.LineVisible = True
        Me.LabelControl8.Location = New System.Drawing.Point(398, 3)
        Me.LabelControl8.LookAndFeel.SkinName = "Office 2013"
        Me.LabelControl8.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(604, 20)
        Me.LabelControl8.TabIndex = 78
        Me.LabelControl8.Text = "Installation Options"
        '
        'lbl_LoadMessage
        '
        Me.lbl_LoadMessage.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lbl_LoadMessage.Appearance.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_LoadMessage.Appearance.Options.UseFont = True
        Me.lbl_LoadMessage.Appearance.Options.UseForeColor = True
        Me.lbl_LoadMessage.Appearance.Options.UseTextOptions = True
        Me.lbl_LoadMessage.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbl_LoadMessage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_LoadMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_LoadMessage.Location = New System.Drawing.Point(0, 84)
        Me.lbl_LoadMessage.Name = "lbl_LoadMessage"
        Me.lbl_LoadMessage.Size = New System.Drawing.Size(1014, 408)
        Me.lbl_LoadMessage.TabIndex = 112
        Me.lbl_LoadMessage.Tag = ""
        Me.lbl_LoadMessage.Text = "Details from BridaTix have not yet been collected this process should automatic" &
    "ally occur within the next 5 minutes or by selecting  Update BridaTix Details"
        '
        'PNL_Errors
        '
        Me.PNL_Errors.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PNL_Errors.Controls.Add(Me.GC_Errors)
        Me.PNL_Errors.Controls.Add(Me.lblErrorOneHeader)
        Me.PNL_Errors.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_Errors.Location = New System.Drawing.Point(0, 0)
        Me.PNL_Errors.LookAndFeel.SkinName = "Office 2013"
        Me.PNL_Errors.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PNL_Errors.Name = "PNL_Errors"
        Me.PNL_Errors.Size = New System.Drawing.Size(1014, 84)
        Me.PNL_Errors.TabIndex = 114
        '
        'GC_Errors
        '
        Me.GC_Errors.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GC_Errors.Location = New System.Drawing.Point(3, 27)
        Me.GC_Errors.LookAndFeel.SkinName = "Office 2013"
        Me.GC_Errors.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_Errors.MainView = Me.GV_Errors
        Me.GC_Errors.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_Errors.Name = "GC_Errors"
        Me.GC_Errors.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemButtonEdit1, Me.RepositoryItemMemoEdit1, Me.RepositoryItemHyperLinkEdit1})
        Me.GC_Errors.Size = New System.Drawing.Size(999, 57)
        Me.GC_Errors.TabIndex = 114
        Me.GC_Errors.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_Errors})
        '
        'GV_Errors
        '
        Me.GV_Errors.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_Errors.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_Errors.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_Errors.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_Errors.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GV_Errors.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_Issue, Me.GC_Link})
        Me.GV_Errors.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridFormatRule1.Name = "isOnline"
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.PredefinedName = "Green Text"
        FormatConditionRuleValue1.Value1 = "Online"
        GridFormatRule1.Rule = FormatConditionRuleValue1
        GridFormatRule2.Name = "isOffline"
        FormatConditionRuleValue2.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue2.PredefinedName = "Red Text"
        FormatConditionRuleValue2.Value1 = "Offline"
        GridFormatRule2.Rule = FormatConditionRuleValue2
        Me.GV_Errors.FormatRules.Add(GridFormatRule1)
        Me.GV_Errors.FormatRules.Add(GridFormatRule2)
        Me.GV_Errors.GridControl = Me.GC_Errors
        Me.GV_Errors.Name = "GV_Errors"
        Me.GV_Errors.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_Errors.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_Errors.OptionsView.ShowColumnHeaders = False
        Me.GV_Errors.OptionsView.ShowDetailButtons = False
        Me.GV_Errors.OptionsView.ShowGroupPanel = False
        Me.GV_Errors.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_Errors.OptionsView.ShowIndicator = False
        Me.GV_Errors.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_Errors.RowHeight = 25
        '
        'GC_Issue
        '
        Me.GC_Issue.Caption = "Issue"
        Me.GC_Issue.FieldName = "issue"
        Me.GC_Issue.Name = "GC_Issue"
        Me.GC_Issue.OptionsColumn.AllowEdit = False
        Me.GC_Issue.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.GC_Issue.OptionsColumn.AllowIncrementalSearch = False
        Me.GC_Issue.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.GC_Issue.OptionsColumn.AllowMove = False
        Me.GC_Issue.OptionsColumn.AllowShowHide = False
        Me.GC_Issue.OptionsColumn.AllowSize = False
        Me.GC_Issue.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.GC_Issue.OptionsColumn.ReadOnly = True
        Me.GC_Issue.OptionsColumn.ShowCaption = False
        Me.GC_Issue.OptionsColumn.ShowInCustomizationForm = False
        Me.GC_Issue.OptionsColumn.ShowInExpressionEditor = False
        Me.GC_Issue.OptionsColumn.TabStop = False
        Me.GC_Issue.Visible = True
        Me.GC_Issue.VisibleIndex = 0
        '
        'GC_Link
        '
        Me.GC_Link.Caption = "Link"
        Me.GC_Link.ColumnEdit = Me.RepositoryItemHyperLinkEdit1
        Me.GC_Link.FieldName = "link"
        Me.GC_Link.MaxWidth = 100
        Me.GC_Link.MinWidth = 50
        Me.GC_Link.Name = "GC_Link"
        Me.GC_Link.Visible = True
        Me.GC_Link.VisibleIndex = 1
        Me.GC_Link.Width = 50
        '
        'RepositoryItemHyperLinkEdit1
        '
        Me.RepositoryItemHyperLinkEdit1.AllowHtmlDraw = DevExpress.Utils.DefaultBoolean.[True]
        Me.RepositoryItemHyperLinkEdit1.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit1.LookAndFeel.SkinName = "Office 2013"
        Me.RepositoryItemHyperLinkEdit1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.RepositoryItemHyperLinkEdit1.Name = "RepositoryItemHyperLinkEdit1"
        Me.RepositoryItemHyperLinkEdit1.SingleClick = True
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AllowHtmlDraw = DevExpress.Utils.DefaultBoolean.[True]
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.LookAndFeel.SkinName = "Office 2013"
        Me.RepositoryItemButtonEdit1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        Me.RepositoryItemButtonEdit1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'RepositoryItemMemoEdit1
        '
        Me.RepositoryItemMemoEdit1.AllowHtmlDraw = DevExpress.Utils.DefaultBoolean.[True]
        Me.RepositoryItemMemoEdit1.LookAndFeel.SkinName = "Office 2013"
        Me.RepositoryItemMemoEdit1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.RepositoryItemMemoEdit1.Name = "RepositoryItemMemoEdit1"
        '
        'lblErrorOneHeader
        '
        Me.lblErrorOneHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblErrorOneHeader.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErrorOneHeader.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblErrorOneHeader.Appearance.Image = CType(resources.GetObject("lblErrorOneHeader.Appearance.Image"), System.Drawing.Image)
        Me.lblErrorOneHeader.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblErrorOneHeader.Appearance.Options.UseFont = True
        Me.lblErrorOneHeader.Appearance.Options.UseForeColor = True
        Me.lblErrorOneHeader.Appearance.Options.UseImage = True
        Me.lblErrorOneHeader.Appearance.Options.UseImageAlign = True
        Me.lblErrorOneHeader.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblErrorOneHeader.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lblErrorOneHeader.LineColor = System.Drawing.Color.Red
        Me.lblErrorOneHeader.LineLocation = DevExpress.XtraEditors.LineLocation.Far
        Me.lblErrorOneHeader.LineVisible = True
        Me.lblErrorOneHeader.Location = New System.Drawing.Point(3, 4)
        Me.lblErrorOneHeader.LookAndFeel.SkinName = "Office 2013"
        Me.lblErrorOneHeader.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lblErrorOneHeader.Name = "lblErrorOneHeader"
        Me.lblErrorOneHeader.Size = New System.Drawing.Size(1008, 20)
        Me.lblErrorOneHeader.TabIndex = 113
        Me.lblErrorOneHeader.Text = "Detected Issues"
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
        Me.PNL_Content.Size = New System.Drawing.Size(1210, 530)
        Me.PNL_Content.TabIndex = 7
        '
        'XTC
        '
        Me.XTC.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.XTC.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.XTC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XTC.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Left
        Me.XTC.Location = New System.Drawing.Point(175, 38)
        Me.XTC.LookAndFeel.SkinName = "Office 2013"
        Me.XTC.LookAndFeel.UseDefaultLookAndFeel = False
        Me.XTC.Name = "XTC"
        Me.XTC.Padding = New System.Windows.Forms.Padding(0, 8, 0, 8)
        Me.XTC.PaintStyleName = "PropertyView"
        Me.XTC.SelectedTabPage = Me.XTP_Blank
        Me.XTC.Size = New System.Drawing.Size(1035, 492)
        Me.XTC.TabIndex = 0
        Me.XTC.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XTP_Overview, Me.XTP_History_ThreatControl, Me.XTP_History_Antiexploit, Me.XTP_History_Malware, Me.XTP_History_Antiphishing, Me.XTP_History_EDR, Me.XTP_History_FW, Me.XTP_History_NetworkAttackDefense, Me.XTP_History_Ransomware, Me.XTP_History_UserControl, Me.XTP_QuarantinedItems, Me.XTP_History_HyperDetect, Me.XTP_History_SandboxAnalyzer, Me.XTP_Blank})
        '
        'XTP_Blank
        '
        Me.XTP_Blank.Name = "XTP_Blank"
        Me.XTP_Blank.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_Blank.Tag = "Blank"
        Me.XTP_Blank.Text = "Blank"
        '
        'XTP_History_ThreatControl
        '
        Me.XTP_History_ThreatControl.Name = "XTP_History_ThreatControl"
        Me.XTP_History_ThreatControl.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_History_ThreatControl.Tag = "Advanced Threat Control"
        Me.XTP_History_ThreatControl.Text = "ATC"
        '
        'XTP_History_Antiexploit
        '
        Me.XTP_History_Antiexploit.Name = "XTP_History_Antiexploit"
        Me.XTP_History_Antiexploit.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_History_Antiexploit.Tag = "Advanced Anti-Exploit"
        Me.XTP_History_Antiexploit.Text = "Antiexploit"
        '
        'XTP_History_Malware
        '
        Me.XTP_History_Malware.Name = "XTP_History_Malware"
        Me.XTP_History_Malware.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_History_Malware.Tag = "Antimalware"
        Me.XTP_History_Malware.Text = "Antimalware"
        '
        'XTP_History_Antiphishing
        '
        Me.XTP_History_Antiphishing.Name = "XTP_History_Antiphishing"
        Me.XTP_History_Antiphishing.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_History_Antiphishing.Tag = "Antiphishing"
        Me.XTP_History_Antiphishing.Text = "APH"
        '
        'XTP_History_EDR
        '
        Me.XTP_History_EDR.Name = "XTP_History_EDR"
        Me.XTP_History_EDR.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_History_EDR.Tag = "EDR Incidents"
        Me.XTP_History_EDR.Text = "EDR"
        '
        'XTP_History_FW
        '
        Me.XTP_History_FW.Name = "XTP_History_FW"
        Me.XTP_History_FW.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_History_FW.Tag = "Firewall"
        Me.XTP_History_FW.Text = "Firewall"
        '
        'XTP_History_NetworkAttackDefense
        '
        Me.XTP_History_NetworkAttackDefense.Name = "XTP_History_NetworkAttackDefense"
        Me.XTP_History_NetworkAttackDefense.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_History_NetworkAttackDefense.Tag = "Network Attack Defense"
        Me.XTP_History_NetworkAttackDefense.Text = "NAD"
        '
        'XTP_History_Ransomware
        '
        Me.XTP_History_Ransomware.Name = "XTP_History_Ransomware"
        Me.XTP_History_Ransomware.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_History_Ransomware.Tag = "Ransomware Mitigation"
        Me.XTP_History_Ransomware.Text = "RW"
        '
        'XTP_History_UserControl
        '
        Me.XTP_History_UserControl.Name = "XTP_History_UserControl"
        Me.XTP_History_UserControl.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_History_UserControl.Tag = "Web Traffic Scan"
        Me.XTP_History_UserControl.Text = "UC"
        '
        'XTP_QuarantinedItems
        '
        Me.XTP_QuarantinedItems.Name = "XTP_QuarantinedItems"
        Me.XTP_QuarantinedItems.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_QuarantinedItems.Tag = "Quarantined Items"
        Me.XTP_QuarantinedItems.Text = "Quarantined Items"
        '
        'XTP_History_HyperDetect
        '
        Me.XTP_History_HyperDetect.Name = "XTP_History_HyperDetect"
        Me.XTP_History_HyperDetect.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_History_HyperDetect.Tag = "Hyper Detect"
        Me.XTP_History_HyperDetect.Text = "HD"
        '
        'XTP_History_SandboxAnalyzer
        '
        Me.XTP_History_SandboxAnalyzer.Name = "XTP_History_SandboxAnalyzer"
        Me.XTP_History_SandboxAnalyzer.Size = New System.Drawing.Size(1014, 492)
        Me.XTP_History_SandboxAnalyzer.Tag = "Sandbox Analyzer"
        Me.XTP_History_SandboxAnalyzer.Text = "SA"
        '
        'SSM
        '
        '
        'ucComputer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PNL_Content)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MinimumSize = New System.Drawing.Size(1024, 512)
        Me.Name = "ucComputer"
        Me.Size = New System.Drawing.Size(1210, 554)
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NBC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XTP_Overview.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.pnl_ComputerDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_ComputerDetails.ResumeLayout(False)
        Me.pnl_ComputerDetails.PerformLayout()
        CType(Me.CE_Exclude.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PNL_Errors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Errors.ResumeLayout(False)
        CType(Me.GC_Errors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_Errors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PNL_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Content.ResumeLayout(False)
        CType(Me.XTC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XTC.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
        '
        'BBI_SyncFeaturesGZ
        '
        Me.BBI_SyncFeaturesGZ.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_SyncFeaturesGZ.Caption = "Sync Features"
        Me.BBI_SyncFeaturesGZ.Id = 2
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Disabled.ForeColor = System.Drawing.Color.Silver
        Me.BBI_SyncFeaturesGZ.ItemAppearance.Disabled.Options.UseForeColor = True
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

    End Sub
End Class
