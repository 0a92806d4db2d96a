<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePackage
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
        components = New ComponentModel.Container()
        BDC = New DevExpress.XtraBars.BarAndDockingController(components)
        BM = New DevExpress.XtraBars.BarManager(components)
        BAR_OPTIONS = New DevExpress.XtraBars.Bar()
        BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        BBI_Save = New DevExpress.XtraBars.BarButtonItem()
        BBI_Cancel = New DevExpress.XtraBars.BarButtonItem()
        SBDC_TOP = New DevExpress.XtraBars.StandaloneBarDockControl()
        barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        BW = New System.ComponentModel.BackgroundWorker()
        LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        lbl_SubSection = New DevExpress.XtraEditors.LabelControl()
        luePackage = New DevExpress.XtraEditors.LookUpEdit()
        SSM = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        CType(BDC, ComponentModel.ISupportInitialize).BeginInit()
        CType(BM, ComponentModel.ISupportInitialize).BeginInit()
        CType(RepositoryItemImageEdit1, ComponentModel.ISupportInitialize).BeginInit()
        CType(RepositoryItemPictureEdit1, ComponentModel.ISupportInitialize).BeginInit()
        CType(luePackage.Properties, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' BDC
        ' 
        CType(BDC.LookAndFeel, DevExpress.LookAndFeel.UserLookAndFeel).SkinName = "Office 2013"
        CType(BDC.LookAndFeel, DevExpress.LookAndFeel.UserLookAndFeel).UseDefaultLookAndFeel = False
        BDC.PropertiesBar.AllowLinkLighting = False
        BDC.PropertiesBar.DefaultGlyphSize = New Size(16, 16)
        BDC.PropertiesBar.DefaultLargeGlyphSize = New Size(32, 32)
        ' 
        ' BM
        ' 
        BM.AllowCustomization = False
        BM.AllowItemAnimatedHighlighting = False
        BM.AllowMoveBarOnToolbar = False
        BM.AllowQuickCustomization = False
        BM.Bars.AddRange(New DevExpress.XtraBars.Bar() {BAR_OPTIONS})
        BM.Controller = BDC
        BM.DockControls.Add(barDockControlTop)
        BM.DockControls.Add(barDockControlBottom)
        BM.DockControls.Add(barDockControlLeft)
        BM.DockControls.Add(barDockControlRight)
        BM.DockControls.Add(SBDC_TOP)
        BM.Form = Me
        BM.Items.AddRange(New DevExpress.XtraBars.BarItem() {BarStaticItem1, BBI_Save, BBI_Cancel})
        BM.MaxItemId = 9
        CType(BM, DevExpress.XtraEditors.Container.ComponentEditorContainer).RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {RepositoryItemImageEdit1, RepositoryItemPictureEdit1})
        ' 
        ' BAR_OPTIONS
        ' 
        BAR_OPTIONS.BarItemHorzIndent = 10
        BAR_OPTIONS.BarName = "Options Bar"
        BAR_OPTIONS.DockCol = 0
        BAR_OPTIONS.DockRow = 0
        BAR_OPTIONS.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        BAR_OPTIONS.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(BBI_Save), New DevExpress.XtraBars.LinkPersistInfo(BBI_Cancel)})
        BAR_OPTIONS.OptionsBar.AllowQuickCustomization = False
        BAR_OPTIONS.OptionsBar.DrawBorder = False
        BAR_OPTIONS.OptionsBar.DrawDragBorder = False
        BAR_OPTIONS.OptionsBar.MinHeight = 35
        BAR_OPTIONS.OptionsBar.UseWholeRow = True
        BAR_OPTIONS.StandaloneBarDockControl = SBDC_TOP
        BAR_OPTIONS.Text = "Menu"
        ' 
        ' BarStaticItem1
        ' 
        BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.Default
        BarStaticItem1.Glyph = My.Resources.Resources.BDLogo
        BarStaticItem1.Id = 5
        BarStaticItem1.Name = "BarStaticItem1"
        BarStaticItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        BarStaticItem1.TextAlignment = StringAlignment.Near
        ' 
        ' BBI_Save
        ' 
        BBI_Save.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_Save.Caption = "Save"
        BBI_Save.Id = 7
        BBI_Save.ItemAppearance.Hovered.BackColor = Color.FromArgb(CByte(0), CByte(140), CByte(198))
        BBI_Save.ItemAppearance.Hovered.FontStyleDelta = FontStyle.Bold
        BBI_Save.ItemAppearance.Hovered.ForeColor = Color.White
        BBI_Save.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_Save.ItemAppearance.Hovered.Options.UseFont = True
        BBI_Save.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_Save.ItemAppearance.Normal.BackColor = Color.FromArgb(CByte(0), CByte(158), CByte(224))
        BBI_Save.ItemAppearance.Normal.FontStyleDelta = FontStyle.Bold
        BBI_Save.ItemAppearance.Normal.ForeColor = Color.White
        BBI_Save.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_Save.ItemAppearance.Normal.Options.UseFont = True
        BBI_Save.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_Save.ItemAppearance.Pressed.BackColor = Color.FromArgb(CByte(0), CByte(140), CByte(198))
        BBI_Save.ItemAppearance.Pressed.FontStyleDelta = FontStyle.Bold
        BBI_Save.ItemAppearance.Pressed.ForeColor = Color.White
        BBI_Save.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_Save.ItemAppearance.Pressed.Options.UseFont = True
        BBI_Save.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_Save.Name = "BBI_Save"
        ' 
        ' BBI_Cancel
        ' 
        BBI_Cancel.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_Cancel.Caption = "Cancel"
        BBI_Cancel.Id = 7
        BBI_Cancel.ItemAppearance.Hovered.BackColor = Color.FromArgb(CByte(0), CByte(140), CByte(198))
        BBI_Cancel.ItemAppearance.Hovered.FontStyleDelta = FontStyle.Bold
        BBI_Cancel.ItemAppearance.Hovered.ForeColor = Color.White
        BBI_Cancel.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_Cancel.ItemAppearance.Hovered.Options.UseFont = True
        BBI_Cancel.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_Cancel.ItemAppearance.Normal.BackColor = Color.FromArgb(CByte(0), CByte(158), CByte(224))
        BBI_Cancel.ItemAppearance.Normal.FontStyleDelta = FontStyle.Bold
        BBI_Cancel.ItemAppearance.Normal.ForeColor = Color.White
        BBI_Cancel.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_Cancel.ItemAppearance.Normal.Options.UseFont = True
        BBI_Cancel.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_Cancel.ItemAppearance.Pressed.BackColor = Color.FromArgb(CByte(0), CByte(140), CByte(198))
        BBI_Cancel.ItemAppearance.Pressed.FontStyleDelta = FontStyle.Bold
        BBI_Cancel.ItemAppearance.Pressed.ForeColor = Color.White
        BBI_Cancel.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_Cancel.ItemAppearance.Pressed.Options.UseFont = True
        BBI_Cancel.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_Cancel.Name = "BBI_Cancel"
        ' 
        ' SBDC_TOP
        ' 
        SBDC_TOP.Appearance.BackColor = Color.FromArgb(CByte(0), CByte(158), CByte(224))
        SBDC_TOP.Appearance.Options.UseBackColor = True
        SBDC_TOP.CausesValidation = False
        SBDC_TOP.Dock = DockStyle.Top
        SBDC_TOP.Location = New Point(0, 0)
        SBDC_TOP.Name = "SBDC_TOP"
        SBDC_TOP.Padding = New Padding(2)
        SBDC_TOP.Size = New Size(550, 38)
        SBDC_TOP.Text = "StandaloneBarDockControl1"
        ' 
        ' barDockControlTop
        ' 
        barDockControlTop.CausesValidation = False
        barDockControlTop.Dock = DockStyle.Top
        barDockControlTop.Location = New Point(0, 0)
        barDockControlTop.Size = New Size(550, 0)
        ' 
        ' barDockControlBottom
        ' 
        barDockControlBottom.CausesValidation = False
        barDockControlBottom.Dock = DockStyle.Bottom
        barDockControlBottom.Location = New Point(0, 175)
        barDockControlBottom.Size = New Size(550, 0)
        ' 
        ' barDockControlLeft
        ' 
        barDockControlLeft.CausesValidation = False
        barDockControlLeft.Dock = DockStyle.Left
        barDockControlLeft.Location = New Point(0, 0)
        barDockControlLeft.Size = New Size(0, 175)
        ' 
        ' barDockControlRight
        ' 
        barDockControlRight.CausesValidation = False
        barDockControlRight.Dock = DockStyle.Right
        barDockControlRight.Location = New Point(550, 0)
        barDockControlRight.Size = New Size(0, 175)
        ' 
        ' RepositoryItemImageEdit1
        ' 
        RepositoryItemImageEdit1.AutoHeight = False
        RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        RepositoryItemImageEdit1.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        RepositoryItemImageEdit1.Name = "RepositoryItemImageEdit1"
        RepositoryItemImageEdit1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        ' 
        ' RepositoryItemPictureEdit1
        ' 
        RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        ' 
        ' LabelControl1
        ' 
        LabelControl1.Appearance.Font = New Font("Calibri", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        LabelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        LabelControl1.Location = New Point(12, 75)
        LabelControl1.LookAndFeel.SkinName = "Office 2013"
        LabelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        LabelControl1.Name = "LabelControl1"
        LabelControl1.Size = New Size(526, 37)
        LabelControl1.TabIndex = 59
        LabelControl1.Text = "Changing the Deployment Package will only effect new installations of Ixrotix BridaTix  for the specified Client or Location"
        ' 
        ' lbl_SubSection
        ' 
        lbl_SubSection.Appearance.Font = New Font("Calibri", 15.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbl_SubSection.Location = New Point(12, 44)
        lbl_SubSection.LookAndFeel.SkinName = "Office 2013"
        lbl_SubSection.LookAndFeel.UseDefaultLookAndFeel = False
        lbl_SubSection.Name = "lbl_SubSection"
        lbl_SubSection.Size = New Size(248, 26)
        lbl_SubSection.TabIndex = 60
        lbl_SubSection.Text = "Change Deployment Package"
        ' 
        ' luePackage
        ' 
        luePackage.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        luePackage.Location = New Point(12, 118)
        luePackage.Name = "luePackage"
        luePackage.Properties.Appearance.Font = New Font("Tahoma", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        luePackage.Properties.Appearance.Options.UseFont = True
        luePackage.Properties.AppearanceDropDown.Font = New Font("Tahoma", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        luePackage.Properties.AppearanceDropDown.Options.UseFont = True
        luePackage.Properties.AutoHeight = False
        luePackage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        luePackage.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("PackageID", "Package ID", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("PackageName", "Package Name")})
        luePackage.Properties.DropDownRows = 15
        luePackage.Properties.LookAndFeel.SkinName = "Office 2013"
        luePackage.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        luePackage.Properties.NullText = "No Package Selected"
        luePackage.Properties.NullValuePrompt = "No Package Selected"
        luePackage.Properties.NullValuePromptShowForEmptyValue = True
        luePackage.Properties.PopupSizeable = False
        luePackage.Properties.ShowFooter = False
        luePackage.Properties.ShowHeader = False
        luePackage.Size = New Size(526, 35)
        luePackage.TabIndex = 61
        luePackage.Tag = "EDIT"
        ' 
        ' frmChangePackage
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(550, 175)
        Controls.Add(luePackage)
        Controls.Add(lbl_SubSection)
        Controls.Add(LabelControl1)
        Controls.Add(SBDC_TOP)
        Controls.Add(barDockControlLeft)
        Controls.Add(barDockControlRight)
        Controls.Add(barDockControlBottom)
        Controls.Add(barDockControlTop)
        LookAndFeel.SkinName = "Office 2013"
        LookAndFeel.UseDefaultLookAndFeel = False
        MaximumSize = New Size(566, 214)
        MinimumSize = New Size(566, 214)
        Name = "frmChangePackage"
        ShowIcon = False
        SizeGripStyle = SizeGripStyle.Hide
        StartPosition = FormStartPosition.CenterParent
        CType(BDC, ComponentModel.ISupportInitialize).EndInit()
        CType(BM, ComponentModel.ISupportInitialize).EndInit()
        CType(RepositoryItemImageEdit1, ComponentModel.ISupportInitialize).EndInit()
        CType(RepositoryItemPictureEdit1, ComponentModel.ISupportInitialize).EndInit()
        CType(luePackage.Properties, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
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
    Friend WithEvents lbl_SubSection As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SSM As DevExpress.XtraSplashScreen.SplashScreenManager
End Class
