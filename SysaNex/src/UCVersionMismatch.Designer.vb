<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UCVersionMismatch
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.BM = New DevExpress.XtraBars.BarManager(Me.components)
    Me.BAR_MENU = New DevExpress.XtraBars.Bar()
    Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
    Me.BBI_Refresh = New DevExpress.XtraBars.BarButtonItem()
    Me.SBDC_TOP = New DevExpress.XtraBars.StandaloneBarDockControl()
    Me.BDC = New DevExpress.XtraBars.BarAndDockingController(Me.components)
    Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
    Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
    Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
    Me.PNL_Content = New DevExpress.XtraEditors.PanelControl()
    Me.SSM = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True, DevExpress.XtraSplashScreen.ParentType.UserControl)
    Me.BW = New System.ComponentModel.BackgroundWorker()
    Me.linkAdditionalDetails = New System.Windows.Forms.LinkLabel()
    CType(Me.BM, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.BDC, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PNL_Content, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.PNL_Content.SuspendLayout()
    Me.SuspendLayout()
    '
    'BM
    '
    Me.BM.AllowCustomization = False
    Me.BM.AllowItemAnimatedHighlighting = False
    Me.BM.AllowMoveBarOnToolbar = False
    Me.BM.AllowQuickCustomization = False
    Me.BM.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.BAR_MENU})
    Me.BM.Controller = Me.BDC
    Me.BM.DockControls.Add(Me.SBDC_TOP)
    Me.BM.DockControls.Add(Me.barDockControlBottom)
    Me.BM.DockControls.Add(Me.barDockControlLeft)
    Me.BM.DockControls.Add(Me.barDockControlRight)
    Me.BM.Form = Me
    Me.BM.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BBI_Refresh, Me.BarStaticItem1})
    Me.BM.MaxItemId = 9
    '
    'BAR_MENU
    '
    Me.BAR_MENU.BarName = "Menu"
    Me.BAR_MENU.DockCol = 0
    Me.BAR_MENU.DockRow = 0
    Me.BAR_MENU.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
    Me.BAR_MENU.FloatSize = New System.Drawing.Size(210, 59)
    Me.BAR_MENU.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_Refresh)})
    Me.BAR_MENU.OptionsBar.AllowQuickCustomization = False
    Me.BAR_MENU.OptionsBar.DisableClose = True
    Me.BAR_MENU.OptionsBar.DisableCustomization = True
    Me.BAR_MENU.OptionsBar.DrawBorder = False
    Me.BAR_MENU.OptionsBar.DrawDragBorder = False
    Me.BAR_MENU.OptionsBar.MinHeight = 35
    Me.BAR_MENU.OptionsBar.UseWholeRow = True
    Me.BAR_MENU.StandaloneBarDockControl = Me.SBDC_TOP
    Me.BAR_MENU.Text = "Menu"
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
    Me.SBDC_TOP.Size = New System.Drawing.Size(855, 38)
    Me.SBDC_TOP.Text = "StandaloneBarDockControl1"
    '
    'BDC
    '
    Me.BDC.LookAndFeel.SkinName = "Office 2013"
    Me.BDC.LookAndFeel.UseDefaultLookAndFeel = False
    Me.BDC.PropertiesBar.AllowLinkLighting = False
    Me.BDC.PropertiesBar.DefaultGlyphSize = New System.Drawing.Size(16, 16)
    Me.BDC.PropertiesBar.DefaultLargeGlyphSize = New System.Drawing.Size(32, 32)
    '
    'barDockControlBottom
    '
    Me.barDockControlBottom.CausesValidation = False
    Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.barDockControlBottom.Location = New System.Drawing.Point(0, 273)
    Me.barDockControlBottom.Size = New System.Drawing.Size(855, 0)
    '
    'barDockControlLeft
    '
    Me.barDockControlLeft.CausesValidation = False
    Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
    Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
    Me.barDockControlLeft.Size = New System.Drawing.Size(0, 273)
    '
    'barDockControlRight
    '
    Me.barDockControlRight.CausesValidation = False
    Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
    Me.barDockControlRight.Location = New System.Drawing.Point(855, 0)
    Me.barDockControlRight.Size = New System.Drawing.Size(0, 273)
    '
    'PNL_Content
    '
    Me.PNL_Content.Appearance.BackColor = System.Drawing.Color.White
    Me.PNL_Content.Appearance.Options.UseBackColor = True
    Me.PNL_Content.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.PNL_Content.Controls.Add(Me.linkAdditionalDetails)
    Me.PNL_Content.Controls.Add(Me.SBDC_TOP)
    Me.PNL_Content.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PNL_Content.Location = New System.Drawing.Point(0, 0)
    Me.PNL_Content.LookAndFeel.SkinName = "Office 2013"
    Me.PNL_Content.LookAndFeel.UseDefaultLookAndFeel = False
    Me.PNL_Content.Margin = New System.Windows.Forms.Padding(0)
    Me.PNL_Content.Name = "PNL_Content"
    Me.PNL_Content.Size = New System.Drawing.Size(855, 273)
    Me.PNL_Content.TabIndex = 7
    '
    'linkAdditionalDetails
    '
    Me.linkAdditionalDetails.Dock = System.Windows.Forms.DockStyle.Top
    Me.linkAdditionalDetails.Name = "linkAdditionalDetails"
    Me.linkAdditionalDetails.Padding = New System.Windows.Forms.Padding(6)
    Me.linkAdditionalDetails.Size = New System.Drawing.Size(855, 25)
    Me.linkAdditionalDetails.Text = "Additional details on updating the plugin"
    '
    'UCVersionMismatch
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.PNL_Content)
    Me.Controls.Add(Me.barDockControlLeft)
    Me.Controls.Add(Me.barDockControlRight)
    Me.Controls.Add(Me.barDockControlBottom)
    Me.Name = "UCVersionMismatch"
    Me.Size = New System.Drawing.Size(855, 273)
    CType(Me.BM, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PNL_Content, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PNL_Content.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents BM As DevExpress.XtraBars.BarManager
  Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
  Friend WithEvents BBI_Refresh As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents BDC As DevExpress.XtraBars.BarAndDockingController
  Friend WithEvents SBDC_TOP As DevExpress.XtraBars.StandaloneBarDockControl
  Friend WithEvents PNL_Content As DevExpress.XtraEditors.PanelControl
  Friend WithEvents SSM As DevExpress.XtraSplashScreen.SplashScreenManager
  Friend WithEvents BW As System.ComponentModel.BackgroundWorker
  Friend WithEvents BAR_OPTOINS As DevExpress.XtraBars.Bar
  Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Friend WithEvents BAR_MENU As DevExpress.XtraBars.Bar
  Friend WithEvents linkAdditionalDetails As System.Windows.Forms.LinkLabel
End Class
