<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRestoreQuarantineItems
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
        Me.BBI_Restore = New DevExpress.XtraBars.BarButtonItem()
        Me.BBI_Cancel = New DevExpress.XtraBars.BarButtonItem()
        Me.SBDC_TOP = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.BW = New System.ComponentModel.BackgroundWorker()
        Me.SSM = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(Global.SysaNex.WaitForm1), True, True)
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.CE_addExclusionToPolicy = New DevExpress.XtraEditors.CheckEdit()
        Me.RG_restoreLocation = New DevExpress.XtraEditors.RadioGroup()
        Me.TE_restorePath = New DevExpress.XtraEditors.TextEdit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_addExclusionToPolicy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RG_restoreLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TE_restorePath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BM.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarStaticItem1, Me.BBI_Restore, Me.BBI_Cancel})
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
        Me.BAR_OPTIONS.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_Restore), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_Cancel)})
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
        'BBI_Restore
        '
        Me.BBI_Restore.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_Restore.Caption = "Restore"
        Me.BBI_Restore.Id = 7
        Me.BBI_Restore.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_Restore.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Restore.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_Restore.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_Restore.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_Restore.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_Restore.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_Restore.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Restore.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_Restore.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_Restore.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_Restore.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_Restore.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_Restore.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Restore.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_Restore.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_Restore.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_Restore.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_Restore.Name = "BBI_Restore"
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
        Me.SBDC_TOP.Size = New System.Drawing.Size(459, 38)
        Me.SBDC_TOP.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(459, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 186)
        Me.barDockControlBottom.Size = New System.Drawing.Size(459, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 186)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(459, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 186)
        '
        'RepositoryItemImageEdit1
        '
        Me.RepositoryItemImageEdit1.AutoHeight = False
        Me.RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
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
        Me.LabelControl3.Size = New System.Drawing.Size(435, 21)
        Me.LabelControl3.TabIndex = 10
        Me.LabelControl3.Text = "Restore Destination"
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
        Me.LabelControl1.Location = New System.Drawing.Point(12, 130)
        Me.LabelControl1.LookAndFeel.SkinName = "Office 2013"
        Me.LabelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(435, 21)
        Me.LabelControl1.TabIndex = 11
        Me.LabelControl1.Text = "Options"
        '
        'CE_addExclusionToPolicy
        '
        Me.CE_addExclusionToPolicy.EditValue = 1
        Me.CE_addExclusionToPolicy.Location = New System.Drawing.Point(12, 157)
        Me.CE_addExclusionToPolicy.MenuManager = Me.BM
        Me.CE_addExclusionToPolicy.Name = "CE_addExclusionToPolicy"
        Me.CE_addExclusionToPolicy.Properties.AllowFocused = False
        Me.CE_addExclusionToPolicy.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CE_addExclusionToPolicy.Properties.Appearance.Options.UseFont = True
        Me.CE_addExclusionToPolicy.Properties.Caption = "Automatically add exclusion in policy"
        Me.CE_addExclusionToPolicy.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.CE_addExclusionToPolicy.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CE_addExclusionToPolicy.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_addExclusionToPolicy.Properties.ValueChecked = 1
        Me.CE_addExclusionToPolicy.Properties.ValueUnchecked = 0
        Me.CE_addExclusionToPolicy.Size = New System.Drawing.Size(429, 20)
        Me.CE_addExclusionToPolicy.TabIndex = 3
        Me.CE_addExclusionToPolicy.ToolTip = "Exclusions will not be applied to items that have the Default Policy assigned"
        '
        'RG_restoreLocation
        '
        Me.RG_restoreLocation.EditValue = 1
        Me.RG_restoreLocation.Location = New System.Drawing.Point(12, 71)
        Me.RG_restoreLocation.Name = "RG_restoreLocation"
        Me.RG_restoreLocation.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RG_restoreLocation.Properties.Appearance.Options.UseBackColor = True
        Me.RG_restoreLocation.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_restoreLocation.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Restore to the original location"), New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Restore to this folder")})
        Me.RG_restoreLocation.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.RG_restoreLocation.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.RG_restoreLocation.Size = New System.Drawing.Size(180, 53)
        Me.RG_restoreLocation.TabIndex = 39
        Me.RG_restoreLocation.Tag = "P2C"
        '
        'TE_restorePath
        '
        Me.TE_restorePath.EditValue = ""
        Me.TE_restorePath.Enabled = False
        Me.TE_restorePath.Location = New System.Drawing.Point(198, 96)
        Me.TE_restorePath.Name = "TE_restorePath"
        Me.TE_restorePath.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.TE_restorePath.Properties.Appearance.Options.UseBackColor = True
        Me.TE_restorePath.Properties.AutoHeight = False
        Me.TE_restorePath.Properties.HideSelection = False
        Me.TE_restorePath.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.TE_restorePath.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TE_restorePath.Properties.Mask.IgnoreMaskBlank = False
        Me.TE_restorePath.Properties.Mask.ShowPlaceHolders = False
        Me.TE_restorePath.Properties.NullText = "Existing absolute path for restore"
        Me.TE_restorePath.Properties.NullValuePrompt = "Existing absolute path for restore"
        Me.TE_restorePath.Properties.NullValuePromptShowForEmptyValue = True
        Me.TE_restorePath.Properties.ShowNullValuePromptWhenFocused = True
        Me.TE_restorePath.Size = New System.Drawing.Size(249, 25)
        Me.TE_restorePath.TabIndex = 84
        Me.TE_restorePath.Tag = "restorePath"
        '
        'frmRestoreQuarantineItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(459, 186)
        Me.Controls.Add(Me.TE_restorePath)
        Me.Controls.Add(Me.RG_restoreLocation)
        Me.Controls.Add(Me.CE_addExclusionToPolicy)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.SBDC_TOP)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "frmRestoreQuarantineItems"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_addExclusionToPolicy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RG_restoreLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TE_restorePath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BDC As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents BM As DevExpress.XtraBars.BarManager
    Friend WithEvents BAR_OPTIONS As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BBI_Restore As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BBI_Cancel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SBDC_TOP As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemImageEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents BW As System.ComponentModel.BackgroundWorker
    Friend WithEvents SSM As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CE_addExclusionToPolicy As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents RG_restoreLocation As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents TE_restorePath As DevExpress.XtraEditors.TextEdit
End Class
