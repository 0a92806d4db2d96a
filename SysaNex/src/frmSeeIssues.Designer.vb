<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSeeIssues
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BDC = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.BM = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BAR_OPTIONS = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BBI_Close = New DevExpress.XtraBars.BarButtonItem()
        Me.SBDC_TOP = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.lbl_Title = New DevExpress.XtraEditors.LabelControl()
        Me.ME_Issues = New DevExpress.XtraEditors.MemoEdit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ME_Issues.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BDC
        '
        Me.BDC.LookAndFeel.SkinName = "Office 2013"
        Me.BDC.LookAndFeel.UseDefaultLookAndFeel = False
        Me.BDC.PropertiesBar.AllowLinkLighting = False
        '
        'BM
        '
        Me.BM.AllowCustomization = False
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
        Me.BM.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarStaticItem1, Me.BBI_Close})
        Me.BM.MaxItemId = 2
        '
        'BAR_OPTIONS
        '
        Me.BAR_OPTIONS.BarName = "Options Bar"
        Me.BAR_OPTIONS.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.BAR_OPTIONS.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_Close)})
        Me.BAR_OPTIONS.OptionsBar.AllowQuickCustomization = False
        Me.BAR_OPTIONS.OptionsBar.DrawDragBorder = False
        Me.BAR_OPTIONS.OptionsBar.MinHeight = 35
        Me.BAR_OPTIONS.OptionsBar.UseWholeRow = True
        Me.BAR_OPTIONS.StandaloneBarDockControl = Me.SBDC_TOP
        Me.BAR_OPTIONS.Text = "Menu"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem1.Id = 0
        Me.BarStaticItem1.ImageOptions.Image = My.Resources.Resources.BDLogo
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BBI_Close
        '
        Me.BBI_Close.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_Close.Caption = "Close"
        Me.BBI_Close.Id = 1
        Me.BBI_Close.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(0, 158, 224)
        Me.BBI_Close.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_Close.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_Close.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_Close.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_Close.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_Close.Name = "BBI_Close"
        '
        'SBDC_TOP
        '
        Me.SBDC_TOP.Appearance.BackColor = System.Drawing.Color.FromArgb(0, 158, 224)
        Me.SBDC_TOP.Appearance.Options.UseBackColor = True
        Me.SBDC_TOP.CausesValidation = False
        Me.SBDC_TOP.Dock = System.Windows.Forms.DockStyle.Top
        Me.SBDC_TOP.Location = New System.Drawing.Point(0, 0)
        Me.SBDC_TOP.Manager = Me.BM
        Me.SBDC_TOP.Name = "SBDC_TOP"
        Me.SBDC_TOP.Padding = New System.Windows.Forms.Padding(2)
        Me.SBDC_TOP.Size = New System.Drawing.Size(560, 38)
        '
        'barDockControlTop / Bottom / Left / Right
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Manager = Me.BM
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Manager = Me.BM
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Manager = Me.BM
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Manager = Me.BM
        '
        'lbl_Title
        '
        Me.lbl_Title.Appearance.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Title.Appearance.Options.UseFont = True
        Me.lbl_Title.Location = New System.Drawing.Point(12, 44)
        Me.lbl_Title.Name = "lbl_Title"
        Me.lbl_Title.Size = New System.Drawing.Size(160, 26)
        Me.lbl_Title.Text = "Mapping Issues"
        '
        'ME_Issues
        '
        Me.ME_Issues.Location = New System.Drawing.Point(12, 78)
        Me.ME_Issues.Name = "ME_Issues"
        Me.ME_Issues.Properties.ReadOnly = True
        Me.ME_Issues.Size = New System.Drawing.Size(536, 160)
        Me.ME_Issues.TabIndex = 0
        '
        'frmSeeIssues
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 250)
        Me.Controls.Add(Me.ME_Issues)
        Me.Controls.Add(Me.lbl_Title)
        Me.Controls.Add(Me.SBDC_TOP)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Shadow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.IconOptions.ShowIcon = False
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "frmSeeIssues"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ME_Issues.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents BDC As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents BM As DevExpress.XtraBars.BarManager
    Friend WithEvents BAR_OPTIONS As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BBI_Close As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SBDC_TOP As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents lbl_Title As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ME_Issues As DevExpress.XtraEditors.MemoEdit
End Class
