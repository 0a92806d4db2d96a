<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFixComputerEvent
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
        Me.BBI_HandleEvent = New DevExpress.XtraBars.BarButtonItem()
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
        Me.lbl_Title = New DevExpress.XtraEditors.LabelControl()
        Me.PA_EventDetails = New System.Windows.Forms.Panel()
        Me.StackPanel1 = New DevExpress.Utils.Layout.StackPanel()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.stpActionDetails = New DevExpress.Utils.Layout.StackPanel()
        Me.lbl_EventName = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblSourceName = New DevExpress.XtraEditors.LabelControl()
        Me.lblSourceNameDescritption = New DevExpress.XtraEditors.LabelControl()
        Me.lblDestinationName = New DevExpress.XtraEditors.LabelControl()
        Me.lblDestinationNameDescription = New DevExpress.XtraEditors.LabelControl()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PA_EventDetails.SuspendLayout()
        CType(Me.StackPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StackPanel1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.stpActionDetails, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BM.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarStaticItem1, Me.BBI_HandleEvent, Me.BBI_Cancel})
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
        Me.BAR_OPTIONS.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_HandleEvent), New DevExpress.XtraBars.LinkPersistInfo(Me.BBI_Cancel)})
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
        Me.BarStaticItem1.ImageOptions.Image = Global.SysaNex.My.Resources.Resources.BDLogo
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BBI_HandleEvent
        '
        Me.BBI_HandleEvent.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_HandleEvent.Caption = "Handle"
        Me.BBI_HandleEvent.Id = 7
        Me.BBI_HandleEvent.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_HandleEvent.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_HandleEvent.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BBI_HandleEvent.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BBI_HandleEvent.ItemAppearance.Hovered.Options.UseFont = True
        Me.BBI_HandleEvent.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BBI_HandleEvent.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BBI_HandleEvent.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_HandleEvent.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BBI_HandleEvent.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BBI_HandleEvent.ItemAppearance.Normal.Options.UseFont = True
        Me.BBI_HandleEvent.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BBI_HandleEvent.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.BBI_HandleEvent.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.BBI_HandleEvent.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BBI_HandleEvent.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BBI_HandleEvent.ItemAppearance.Pressed.Options.UseFont = True
        Me.BBI_HandleEvent.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BBI_HandleEvent.Name = "BBI_HandleEvent"
        '
        'BBI_Cancel
        '
        Me.BBI_Cancel.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BBI_Cancel.Caption = "Cancel"
        Me.BBI_Cancel.Id = 8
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
        Me.SBDC_TOP.Manager = Me.BM
        Me.SBDC_TOP.Name = "SBDC_TOP"
        Me.SBDC_TOP.Padding = New System.Windows.Forms.Padding(2)
        Me.SBDC_TOP.Size = New System.Drawing.Size(732, 38)
        Me.SBDC_TOP.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BM
        Me.barDockControlTop.Size = New System.Drawing.Size(732, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 434)
        Me.barDockControlBottom.Manager = Me.BM
        Me.barDockControlBottom.Size = New System.Drawing.Size(732, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BM
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 434)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(732, 0)
        Me.barDockControlRight.Manager = Me.BM
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 434)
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
        'lbl_Title
        '
        Me.lbl_Title.Appearance.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Title.Appearance.Options.UseFont = True
        Me.lbl_Title.Location = New System.Drawing.Point(12, 3)
        Me.lbl_Title.LookAndFeel.SkinName = "Office 2013"
        Me.lbl_Title.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lbl_Title.Name = "lbl_Title"
        Me.lbl_Title.Size = New System.Drawing.Size(194, 26)
        Me.lbl_Title.TabIndex = 60
        Me.lbl_Title.Text = "Handle Endpoint Event"
        '
        'PA_EventDetails
        '
        Me.PA_EventDetails.Controls.Add(Me.StackPanel1)
        Me.PA_EventDetails.Controls.Add(Me.lbl_Title)
        Me.PA_EventDetails.Controls.Add(Me.lbl_EventName)
        Me.PA_EventDetails.Controls.Add(Me.LabelControl1)
        Me.PA_EventDetails.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.PA_EventDetails.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PA_EventDetails.Location = New System.Drawing.Point(12, 53)
        Me.PA_EventDetails.Name = "PA_EventDetails"
        Me.PA_EventDetails.Size = New System.Drawing.Size(699, 369)
        Me.PA_EventDetails.TabIndex = 66
        Me.PA_EventDetails.Visible = False
        '
        'StackPanel1
        '
        Me.StackPanel1.Controls.Add(Me.PanelControl2)
        Me.StackPanel1.Controls.Add(Me.stpActionDetails)
        Me.StackPanel1.LayoutDirection = DevExpress.Utils.Layout.StackPanelLayoutDirection.TopDown
        Me.StackPanel1.Location = New System.Drawing.Point(12, 114)
        Me.StackPanel1.Name = "StackPanel1"
        Me.StackPanel1.Size = New System.Drawing.Size(684, 243)
        Me.StackPanel1.TabIndex = 65
        '
        'PanelControl2
        '
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.LabelControl3)
        Me.PanelControl2.Location = New System.Drawing.Point(8, 3)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(667, 23)
        Me.PanelControl2.TabIndex = 68
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelControl3.Appearance.Options.UseForeColor = True
        Me.LabelControl3.Location = New System.Drawing.Point(4, 5)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(39, 13)
        Me.LabelControl3.TabIndex = 67
        Me.LabelControl3.Text = "Actions:"
        '
        'stpActionDetails
        '
        Me.stpActionDetails.AutoSize = True
        Me.stpActionDetails.LayoutDirection = DevExpress.Utils.Layout.StackPanelLayoutDirection.TopDown
        Me.stpActionDetails.Location = New System.Drawing.Point(342, 31)
        Me.stpActionDetails.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.stpActionDetails.Name = "stpActionDetails"
        Me.stpActionDetails.Size = New System.Drawing.Size(0, 0)
        Me.stpActionDetails.TabIndex = 63
        '
        'lbl_EventName
        '
        Me.lbl_EventName.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_EventName.Appearance.Options.UseForeColor = True
        Me.lbl_EventName.Location = New System.Drawing.Point(116, 55)
        Me.lbl_EventName.Name = "lbl_EventName"
        Me.lbl_EventName.Size = New System.Drawing.Size(87, 13)
        Me.lbl_EventName.TabIndex = 62
        Me.lbl_EventName.Text = "<<EventName>>"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(22, 55)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(62, 13)
        Me.LabelControl1.TabIndex = 61
        Me.LabelControl1.Text = "Event Name:"
        '
        'lblSourceName
        '
        Me.lblSourceName.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSourceName.Appearance.Options.UseForeColor = True
        Me.lblSourceName.Location = New System.Drawing.Point(116, 93)
        Me.lblSourceName.Name = "lblSourceName"
        Me.lblSourceName.Size = New System.Drawing.Size(92, 13)
        Me.lblSourceName.TabIndex = 1
        Me.lblSourceName.Text = "<<SourceName>>"
        '
        'lblSourceNameDescritption
        '
        Me.lblSourceNameDescritption.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSourceNameDescritption.Appearance.Options.UseForeColor = True
        Me.lblSourceNameDescritption.Location = New System.Drawing.Point(22, 93)
        Me.lblSourceNameDescritption.Name = "lblSourceNameDescritption"
        Me.lblSourceNameDescritption.Size = New System.Drawing.Size(67, 13)
        Me.lblSourceNameDescritption.TabIndex = 0
        Me.lblSourceNameDescritption.Text = "Source Name:"
        '
        'lblDestinationName
        '
        Me.lblDestinationName.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDestinationName.Appearance.Options.UseForeColor = True
        Me.lblDestinationName.Location = New System.Drawing.Point(116, 74)
        Me.lblDestinationName.Name = "lblDestinationName"
        Me.lblDestinationName.Size = New System.Drawing.Size(113, 13)
        Me.lblDestinationName.TabIndex = 3
        Me.lblDestinationName.Text = "<<DestinationName>>"
        '
        'lblDestinationNameDescription
        '
        Me.lblDestinationNameDescription.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDestinationNameDescription.Appearance.Options.UseForeColor = True
        Me.lblDestinationNameDescription.Location = New System.Drawing.Point(22, 74)
        Me.lblDestinationNameDescription.Name = "lblDestinationNameDescription"
        Me.lblDestinationNameDescription.Size = New System.Drawing.Size(88, 13)
        Me.lblDestinationNameDescription.TabIndex = 2
        Me.lblDestinationNameDescription.Text = "Destination Name:"
        '
        'frmFixComputerEvent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(732, 434)
        Me.Controls.Add(Me.PA_EventDetails)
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
        Me.MaximumSize = New System.Drawing.Size(816, 500)
        Me.MinimumSize = New System.Drawing.Size(566, 150)
        Me.Name = "frmFixComputerEvent"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PA_EventDetails.ResumeLayout(False)
        Me.PA_EventDetails.PerformLayout()
        CType(Me.StackPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StackPanel1.ResumeLayout(False)
        Me.StackPanel1.PerformLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.stpActionDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BDC As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents BM As DevExpress.XtraBars.BarManager
    Friend WithEvents BAR_OPTIONS As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BBI_HandleEvent As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BBI_Cancel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SBDC_TOP As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemImageEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents BW As System.ComponentModel.BackgroundWorker
    Friend WithEvents lbl_Title As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SSM As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents PA_EventDetails As Panel
    Friend WithEvents lblSourceNameDescritption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSourceName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDestinationName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDestinationNameDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbl_EventName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents stpActionDetails As DevExpress.Utils.Layout.StackPanel
    Friend WithEvents StackPanel1 As DevExpress.Utils.Layout.StackPanel
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
End Class
