<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeploymentSettings
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BDC = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.BM = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BAR_OPTIONS = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BBI_Save = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_Cancel = New DevExpress.XtraBars.BarButtonItem()
        Me.SBDC_TOP = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.BW = New System.ComponentModel.BackgroundWorker()
        Me.luePackage = New DevExpress.XtraEditors.LookUpEdit()
        Me.SSM = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.CE_AutoDeployWorkstation = New DevExpress.XtraEditors.CheckEdit()
        Me.CE_AutoDeployServer = New DevExpress.XtraEditors.CheckEdit()
        Me.CE_AutoDeployMacOS = New DevExpress.XtraEditors.CheckEdit()
        Me.CE_AutoDeployLinux = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.luePackage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_AutoDeployWorkstation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_AutoDeployServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_AutoDeployMacOS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_AutoDeployLinux.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BDC
        '
        Me.BDC.LookAndFeel.SkinName = "Office 2013"
        Me.BDC.LookAndFeel.UseDefaultLookAndFeel = False
        Me.BDC.PropertiesBar.AllowLinkLighting = False
        Me.BDC.PropertiesBar.DefaultGlyphSize = New System.Drawing.Size(16, 16)
        Me.BDC.PropertiesBar.DefaultLargeGlyphSize = New System.Drawing.Size(32, 32)
        '
        'BM
        '
        Me.BM.AllowCustomization = False
        Me.BM.AllowItemAnimatedHighlighting = False
        Me.BM.AllowMoveBarOnToolbar = False
        Me.BM.AllowQuickCustomization = False
        Me.BM.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.BAR_OPTIONS})
        Me.BM.Controller = Me.BDC
        Me.BM.DockControls.Add(Me.barDockControlTop)
        Me.BM.DockControls.Add(Me.barDockControlBottom)
        Me.BM.DockControls.Add(Me.barDockControlLeft)
        Me.BM.DockControls.Add(Me.barDockControlRight)
        Me.BM.DockControls.Add(Me.SBDC_TOP)
        Me.BM.Form = Me
        Me.BM.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarStaticItem1, Me.BBI_Save, Me.BBI_Cancel})
        Me.BM.MaxItemId = 9
        Me.BM.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemImageEdit1, Me.RepositoryItemPictureEdit1})
        '
        'BAR_OPTIONS
        '
        Me.BAR_OPTIONS.BarItemHorzIndent = 10
        Me.BAR_OPTIONS.BarName = "Options Bar"
        Me.BAR_OPTIONS.DockCol = 0
        Me.BAR_OPTIONS.DockRow = 0
        Me.BAR_OPTIONS.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.BAR_OPTIONS.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_Save), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_Cancel)})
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
        Me.BarStaticItem1.Glyph = Global.SysaNex.My.Resources.Resources.BDLogo
        Me.BarStaticItem1.Id = 5
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BBI_Save
        '
        Me.BBI_Save.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_Save.Caption = "Save"
        Me.BBI_Save.Id = 7
        Me.BBI_Save.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_Save.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Save.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_Save.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_Save.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_Save.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_Save.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_Save.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Save.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_Save.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_Save.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_Save.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_Save.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_Save.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Save.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_Save.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_Save.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_Save.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_Save.Name = "BBI_Save"
        '
        'BBI_Cancel
        '
        Me.BBI_Cancel.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_Cancel.Caption = "Cancel"
        Me.BBI_Cancel.Id = 7
        Me.BBI_Cancel.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_Cancel.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Cancel.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_Cancel.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_Cancel.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_Cancel.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_Cancel.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_Cancel.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Cancel.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_Cancel.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_Cancel.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_Cancel.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_Cancel.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_Cancel.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Cancel.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_Cancel.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_Cancel.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_Cancel.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_Cancel.Name = "BBI_Cancel"
        '
        'SBDC_TOP
        '
        Me.SBDC_TOP.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SBDC_TOP.Appearance.Options.UseBackColor = True
        Me.SBDC_TOP.CausesValidation = False
        Me.SBDC_TOP.Dock = System.Windows.Forms.DockStyle.Top
        Me.SBDC_TOP.Location = New System.Drawing.Point(0, 0)
        Me.SBDC_TOP.Name = "SBDC_TOP"
        Me.SBDC_TOP.Padding = New System.Windows.Forms.Padding(2)
        Me.SBDC_TOP.Size = New System.Drawing.Size(453, 38)
        Me.SBDC_TOP.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(453, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 206)
        Me.barDockControlBottom.Size = New System.Drawing.Size(453, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 206)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(453, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 206)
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
        'BW
        '
        '
        'luePackage
        '
        Me.luePackage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.luePackage.Location = New System.Drawing.Point(12, 71)
        Me.luePackage.Name = "luePackage"
        Me.luePackage.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.luePackage.Properties.Appearance.Options.UseFont = True
        Me.luePackage.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.luePackage.Properties.AppearanceDropDown.Options.UseFont = True
        Me.luePackage.Properties.AutoHeight = False
        Me.luePackage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.luePackage.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("PackageID", "Package ID", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("PackageName", "Package Name")})
        Me.luePackage.Properties.DropDownRows = 15
        Me.luePackage.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.luePackage.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.luePackage.Properties.NullText = "No Package Selected"
        Me.luePackage.Properties.NullValuePrompt = "No Package Selected"
        Me.luePackage.Properties.NullValuePromptShowForEmptyValue = True
        Me.luePackage.Properties.PopupSizeable = False
        Me.luePackage.Properties.ShowFooter = False
        Me.luePackage.Properties.ShowHeader = False
        Me.luePackage.Size = New System.Drawing.Size(429, 35)
        Me.luePackage.TabIndex = 1
        Me.luePackage.Tag = "EDIT"
        '
        'SSM
        '
        '
        'LabelControl3
        '
        Me.LabelControl3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl3.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl3.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LabelControl3.LineVisible = True
        Me.LabelControl3.Location = New System.Drawing.Point(12, 44)
        Me.LabelControl3.LookAndFeel.SkinName = "Office 2013"
        Me.LabelControl3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(429, 21)
        Me.LabelControl3.TabIndex = 10
        Me.LabelControl3.Text = "Deployment Package"
        '
        'LabelControl1
        '
        Me.LabelControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl1.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl1.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LabelControl1.LineVisible = True
        Me.LabelControl1.Location = New System.Drawing.Point(12, 124)
        Me.LabelControl1.LookAndFeel.SkinName = "Office 2013"
        Me.LabelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(429, 21)
        Me.LabelControl1.TabIndex = 11
        Me.LabelControl1.Text = "Deployment Settings"
        '
        'CE_AutoDeployWorkstation
        '
        Me.CE_AutoDeployWorkstation.Location = New System.Drawing.Point(12, 151)
        Me.CE_AutoDeployWorkstation.MenuManager = Me.BM
        Me.CE_AutoDeployWorkstation.Name = "CE_AutoDeployWorkstation"
        Me.CE_AutoDeployWorkstation.Properties.AllowFocused = False
        Me.CE_AutoDeployWorkstation.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CE_AutoDeployWorkstation.Properties.Appearance.Options.UseFont = True
        Me.CE_AutoDeployWorkstation.Properties.Caption = "Enable Windows Workstation"
        Me.CE_AutoDeployWorkstation.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.CE_AutoDeployWorkstation.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CE_AutoDeployWorkstation.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_AutoDeployWorkstation.Properties.ValueChecked = 1
        Me.CE_AutoDeployWorkstation.Properties.ValueUnchecked = 0
        Me.CE_AutoDeployWorkstation.Size = New System.Drawing.Size(213, 20)
        Me.CE_AutoDeployWorkstation.TabIndex = 2
        '
        'CE_AutoDeployServer
        '
        Me.CE_AutoDeployServer.Location = New System.Drawing.Point(12, 177)
        Me.CE_AutoDeployServer.MenuManager = Me.BM
        Me.CE_AutoDeployServer.Name = "CE_AutoDeployServer"
        Me.CE_AutoDeployServer.Properties.AllowFocused = False
        Me.CE_AutoDeployServer.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CE_AutoDeployServer.Properties.Appearance.Options.UseFont = True
        Me.CE_AutoDeployServer.Properties.Caption = "Enable Windows Servers"
        Me.CE_AutoDeployServer.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.CE_AutoDeployServer.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CE_AutoDeployServer.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_AutoDeployServer.Properties.ValueChecked = 1
        Me.CE_AutoDeployServer.Properties.ValueUnchecked = 0
        Me.CE_AutoDeployServer.Size = New System.Drawing.Size(213, 20)
        Me.CE_AutoDeployServer.TabIndex = 3
        '
        'CE_AutoDeployMacOS
        '
        Me.CE_AutoDeployMacOS.Location = New System.Drawing.Point(228, 151)
        Me.CE_AutoDeployMacOS.MenuManager = Me.BM
        Me.CE_AutoDeployMacOS.Name = "CE_AutoDeployMacOS"
        Me.CE_AutoDeployMacOS.Properties.AllowFocused = False
        Me.CE_AutoDeployMacOS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CE_AutoDeployMacOS.Properties.Appearance.Options.UseFont = True
        Me.CE_AutoDeployMacOS.Properties.Caption = "Enable Mac OS"
        Me.CE_AutoDeployMacOS.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.CE_AutoDeployMacOS.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CE_AutoDeployMacOS.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_AutoDeployMacOS.Properties.ValueChecked = 1
        Me.CE_AutoDeployMacOS.Properties.ValueUnchecked = 0
        Me.CE_AutoDeployMacOS.Size = New System.Drawing.Size(213, 20)
        Me.CE_AutoDeployMacOS.TabIndex = 17
        '
        'CE_AutoDeployLinux
        '
        Me.CE_AutoDeployLinux.Location = New System.Drawing.Point(228, 177)
        Me.CE_AutoDeployLinux.MenuManager = Me.BM
        Me.CE_AutoDeployLinux.Name = "CE_AutoDeployLinux"
        Me.CE_AutoDeployLinux.Properties.AllowFocused = False
        Me.CE_AutoDeployLinux.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CE_AutoDeployLinux.Properties.Appearance.Options.UseFont = True
        Me.CE_AutoDeployLinux.Properties.Caption = "Enable Linux"
        Me.CE_AutoDeployLinux.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.CE_AutoDeployLinux.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CE_AutoDeployLinux.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_AutoDeployLinux.Properties.ValueChecked = 1
        Me.CE_AutoDeployLinux.Properties.ValueUnchecked = 0
        Me.CE_AutoDeployLinux.Size = New System.Drawing.Size(213, 20)
        Me.CE_AutoDeployLinux.TabIndex = 23
        '
        'frmDeploymentSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(453, 206)
        Me.Controls.Add(Me.CE_AutoDeployLinux)
        Me.Controls.Add(Me.CE_AutoDeployMacOS)
        Me.Controls.Add(Me.CE_AutoDeployWorkstation)
        Me.Controls.Add(Me.CE_AutoDeployServer)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.luePackage)
        Me.Controls.Add(Me.SBDC_TOP)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Shadow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "frmDeploymentSettings"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.luePackage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_AutoDeployWorkstation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_AutoDeployServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_AutoDeployMacOS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_AutoDeployLinux.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BDC As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents BM As DevExpress.XtraBars.BarManager
    Friend WithEvents BAR_OPTIONS As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BBI_Save As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BBI_Cancel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SBDC_TOP As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemImageEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents BW As System.ComponentModel.BackgroundWorker
    Friend WithEvents luePackage As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents SSM As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CE_AutoDeployWorkstation As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_AutoDeployServer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_AutoDeployMacOS As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_AutoDeployLinux As DevExpress.XtraEditors.CheckEdit
End Class
