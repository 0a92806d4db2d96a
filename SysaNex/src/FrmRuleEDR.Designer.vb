<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRuleEDR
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
        Me.BDC = New DevExpress.XtraBars.BarAndDockingController()
        Me.BM = New DevExpress.XtraBars.BarManager()
        Me.BAR_OPTIONS = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.bbiCancel = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiBack = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiContinue = New DevExpress.XtraBars.BarButtonItem()
        Me.SBDC_TOP = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.BW = New System.ComponentModel.BackgroundWorker()
        Me.SSM = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(Global.SysaNex.WaitForm1), True, True)
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BM.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarStaticItem1, Me.bbiBack, Me.bbiContinue, Me.bbiCancel})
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
        Me.BAR_OPTIONS.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiCancel), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiBack), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiContinue)})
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
        'bbiCancel
        '
        Me.bbiCancel.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiCancel.Caption = "Cancel"
        Me.bbiCancel.Id = 7
        Me.bbiCancel.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.bbiCancel.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.bbiCancel.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.bbiCancel.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.bbiCancel.ItemAppearance.Hovered.Options.UseFont = True
        Me.bbiCancel.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.bbiCancel.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.bbiCancel.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.bbiCancel.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.bbiCancel.ItemAppearance.Normal.Options.UseBackColor = True
        Me.bbiCancel.ItemAppearance.Normal.Options.UseFont = True
        Me.bbiCancel.ItemAppearance.Normal.Options.UseForeColor = True
        Me.bbiCancel.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.bbiCancel.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.bbiCancel.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.bbiCancel.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.bbiCancel.ItemAppearance.Pressed.Options.UseFont = True
        Me.bbiCancel.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.bbiCancel.Name = "bbiCancel"
        '
        'bbiBack
        '
        Me.bbiBack.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiBack.Caption = "Back"
        Me.bbiBack.Id = 7
        Me.bbiBack.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.bbiBack.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.bbiBack.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.bbiBack.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.bbiBack.ItemAppearance.Hovered.Options.UseFont = True
        Me.bbiBack.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.bbiBack.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.bbiBack.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.bbiBack.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.bbiBack.ItemAppearance.Normal.Options.UseBackColor = True
        Me.bbiBack.ItemAppearance.Normal.Options.UseFont = True
        Me.bbiBack.ItemAppearance.Normal.Options.UseForeColor = True
        Me.bbiBack.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.bbiBack.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.bbiBack.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.bbiBack.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.bbiBack.ItemAppearance.Pressed.Options.UseFont = True
        Me.bbiBack.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.bbiBack.Name = "bbiBack"
        '
        'bbiContinue
        '
        Me.bbiContinue.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiContinue.Caption = "Continue"
        Me.bbiContinue.Id = 7
        Me.bbiContinue.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.bbiContinue.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.bbiContinue.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.bbiContinue.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.bbiContinue.ItemAppearance.Hovered.Options.UseFont = True
        Me.bbiContinue.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.bbiContinue.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.bbiContinue.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.bbiContinue.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.bbiContinue.ItemAppearance.Normal.Options.UseBackColor = True
        Me.bbiContinue.ItemAppearance.Normal.Options.UseFont = True
        Me.bbiContinue.ItemAppearance.Normal.Options.UseForeColor = True
        Me.bbiContinue.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.bbiContinue.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.bbiContinue.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.bbiContinue.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.bbiContinue.ItemAppearance.Pressed.Options.UseFont = True
        Me.bbiContinue.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.bbiContinue.Name = "bbiContinue"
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
        Me.SBDC_TOP.Size = New System.Drawing.Size(750, 38)
        Me.SBDC_TOP.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(750, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 450)
        Me.barDockControlBottom.Size = New System.Drawing.Size(750, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 450)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(750, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 450)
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
        'FrmRuleEDR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(750, 450)
        Me.Controls.Add(Me.SBDC_TOP)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Shadow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "FrmRuleEDR"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BDC As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents BM As DevExpress.XtraBars.BarManager
    Friend WithEvents BAR_OPTIONS As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents bbiBack As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiContinue As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiCancel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SBDC_TOP As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemImageEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents BW As System.ComponentModel.BackgroundWorker
    Friend WithEvents SSM As DevExpress.XtraSplashScreen.SplashScreenManager
End Class
