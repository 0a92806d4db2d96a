<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucClientNotMapped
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucClientNotMapped))
        Me.PNL_Content = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_NotMapped = New DevExpress.XtraEditors.LabelControl()
        Me.SBDC_TOP = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BM = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BAR_STATUS = New DevExpress.XtraBars.Bar()
        Me.BSI_InstalledVersion = New DevExpress.XtraBars.BarStaticItem()
        Me.BBI_updateAvailable = New DevExpress.XtraBars.BarButtonItem()
        Me.BAR_OPTIONS = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BDC = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BBI_InstallGZ = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_UninstallGZ = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_SaveSettings = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        CType(Me.PNL_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Content.SuspendLayout()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PNL_Content
        '
        Me.PNL_Content.Appearance.BackColor = System.Drawing.Color.White
        Me.PNL_Content.Appearance.Options.UseBackColor = True
        Me.PNL_Content.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PNL_Content.Controls.Add(Me.LabelControl1)
        Me.PNL_Content.Controls.Add(Me.lbl_NotMapped)
        Me.PNL_Content.Controls.Add(Me.SBDC_TOP)
        Me.PNL_Content.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_Content.Location = New System.Drawing.Point(0, 0)
        Me.PNL_Content.LookAndFeel.SkinName = "Office 2013"
        Me.PNL_Content.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PNL_Content.Margin = New System.Windows.Forms.Padding(0)
        Me.PNL_Content.Name = "PNL_Content"
        Me.PNL_Content.Size = New System.Drawing.Size(805, 413)
        Me.PNL_Content.TabIndex = 7
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(17, 76)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(352, 13)
        Me.LabelControl1.TabIndex = 36
        Me.LabelControl1.Text = "Please contact your ConnectWise Automate Administrator for assistance."
        '
        'lbl_NotMapped
        '
        Me.lbl_NotMapped.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte), True)
        Me.lbl_NotMapped.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lbl_NotMapped.Location = New System.Drawing.Point(17, 53)
        Me.lbl_NotMapped.LookAndFeel.SkinName = "Metropolis"
        Me.lbl_NotMapped.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lbl_NotMapped.Name = "lbl_NotMapped"
        Me.lbl_NotMapped.Size = New System.Drawing.Size(335, 17)
        Me.lbl_NotMapped.TabIndex = 35
        Me.lbl_NotMapped.Text = "This client is not mapped to a BridaTix Company" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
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
        Me.SBDC_TOP.Size = New System.Drawing.Size(805, 38)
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
        Me.BM.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BSI_InstalledVersion, Me.BBI_updateAvailable, Me.BBI_InstallGZ, Me.BBI_UninstallGZ, Me.BBI_SaveSettings, Me.BarStaticItem1})
        Me.BM.MaxItemId = 10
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
        Me.BSI_InstalledVersion.TextAlignment = System.Drawing.StringAlignment.Near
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
        Me.BAR_OPTIONS.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1)})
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
        Me.BarStaticItem1.Glyph = My.Resources.Resources.BDLogo
        Me.BarStaticItem1.Id = 5
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BDC
        '
        Me.BDC.LookAndFeel.SkinName = "Office 2013"
        Me.BDC.LookAndFeel.UseDefaultLookAndFeel = False
        Me.BDC.PropertiesBar.AllowLinkLighting = False
        Me.BDC.PropertiesBar.DefaultGlyphSize = New System.Drawing.Size(16, 16)
        Me.BDC.PropertiesBar.DefaultLargeGlyphSize = New System.Drawing.Size(32, 32)
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(805, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 413)
        Me.barDockControlBottom.Size = New System.Drawing.Size(805, 26)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 413)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(805, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 413)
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
        'BBI_SaveSettings
        '
        Me.BBI_SaveSettings.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_SaveSettings.Caption = "Save Settings"
        Me.BBI_SaveSettings.Glyph = CType(resources.GetObject("BBI_SaveSettings.Glyph"), System.Drawing.Image)
        Me.BBI_SaveSettings.Id = 2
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
        Me.BBI_SaveSettings.LargeGlyph = CType(resources.GetObject("BBI_SaveSettings.LargeGlyph"), System.Drawing.Image)
        Me.BBI_SaveSettings.Name = "BBI_SaveSettings"
        Me.BBI_SaveSettings.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BBI_SaveSettings.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RepositoryItemImageEdit1
        '
        Me.RepositoryItemImageEdit1.AutoHeight = False
        Me.RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis)})
        Me.RepositoryItemImageEdit1.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemImageEdit1.Name = "RepositoryItemImageEdit1"
        Me.RepositoryItemImageEdit1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        '
        'ucClientNotMapped
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PNL_Content)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "ucClientNotMapped"
        Me.Size = New System.Drawing.Size(805, 439)
        CType(Me.PNL_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Content.ResumeLayout(False)
        Me.PNL_Content.PerformLayout()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PNL_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SBDC_TOP As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BM As DevExpress.XtraBars.BarManager
    Friend WithEvents BAR_STATUS As DevExpress.XtraBars.Bar
    Friend WithEvents BSI_InstalledVersion As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BBI_updateAvailable As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BAR_OPTIONS As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BBI_SaveSettings As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BBI_InstallGZ As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BBI_UninstallGZ As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BDC As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemImageEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbl_NotMapped As DevExpress.XtraEditors.LabelControl

End Class
