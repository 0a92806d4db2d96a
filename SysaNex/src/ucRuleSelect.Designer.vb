<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRuleSelect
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
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject5 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject6 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject7 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject8 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions3 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject9 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject10 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject11 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject12 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions4 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucRuleSelect))
        Dim SerializableAppearanceObject13 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject14 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject15 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject16 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.lcTitle = New DevExpress.XtraEditors.LabelControl()
        Me.scRules = New DevExpress.XtraEditors.SearchControl()
        Me.clbRules = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.rcRuleTypes = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.BDC = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.rpDetection = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.rpExclusion = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.lcTitleDescription = New DevExpress.XtraEditors.LabelControl()
        Me.pcRules = New DevExpress.XtraEditors.PanelControl()
        Me.beOptions = New DevExpress.XtraEditors.ButtonEdit()
        Me.lcPackageStep = New DevExpress.XtraEditors.LabelControl()
        CType(Me.scRules.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbRules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rcRuleTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pcRules.SuspendLayout()
        CType(Me.beOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lcTitle
        '
        Me.lcTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcTitle.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitle.Appearance.Options.UseFont = True
        Me.lcTitle.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lcTitle.LineColor = System.Drawing.Color.DarkGray
        Me.lcTitle.LineLocation = DevExpress.XtraEditors.LineLocation.Right
        Me.lcTitle.LineVisible = True
        Me.lcTitle.Location = New System.Drawing.Point(8, 9)
        Me.lcTitle.LookAndFeel.SkinName = "Office 2013"
        Me.lcTitle.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lcTitle.Name = "lcTitle"
        Me.lcTitle.Size = New System.Drawing.Size(300, 21)
        Me.lcTitle.TabIndex = 72
        Me.lcTitle.Text = "Rules"
        '
        'lcPackageStep
        '
        Me.lcPackageStep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcPackageStep.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lcPackageStep.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lcPackageStep.Enabled = False
        Me.lcPackageStep.Location = New System.Drawing.Point(418, 9)
        Me.lcPackageStep.Name = "lcPackageStep"
        Me.lcPackageStep.Size = New System.Drawing.Size(69, 16)
        Me.lcPackageStep.TabIndex = 121
        Me.lcPackageStep.Tag = ""
        '
        'scRules
        '
        Me.scRules.Client = Me.clbRules
        Me.scRules.Location = New System.Drawing.Point(11, 3)
        Me.scRules.Name = "scRules"
        Me.scRules.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Repository.ClearButton(), New DevExpress.XtraEditors.Repository.SearchButton()})
        Me.scRules.Properties.Client = Me.clbRules
        Me.scRules.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.scRules.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.scRules.Properties.NullValuePrompt = "Filter by Company Name"
        Me.scRules.Size = New System.Drawing.Size(293, 20)
        Me.scRules.TabIndex = 158
        '
        'clbRules
        '
        Me.clbRules.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clbRules.Appearance.Options.UseFont = True
        Me.clbRules.Appearance.Options.UseTextOptions = True
        Me.clbRules.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.clbRules.AppearanceDisabled.Options.UseTextOptions = True
        Me.clbRules.AppearanceDisabled.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.clbRules.AppearanceHighlight.Options.UseTextOptions = True
        Me.clbRules.AppearanceHighlight.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.clbRules.AppearanceSelected.Options.UseTextOptions = True
        Me.clbRules.AppearanceSelected.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.clbRules.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clbRules.CheckOnClick = True
        Me.clbRules.ColumnWidth = 235
        Me.clbRules.HorizontalScrollbar = True
        Me.clbRules.Location = New System.Drawing.Point(8, 38)
        Me.clbRules.LookAndFeel.SkinName = "Office 2013"
        Me.clbRules.LookAndFeel.UseDefaultLookAndFeel = False
        Me.clbRules.Margin = New System.Windows.Forms.Padding(0)
        Me.clbRules.MultiColumn = True
        Me.clbRules.Name = "clbRules"
        Me.clbRules.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.clbRules.ShowFocusRect = False
        Me.clbRules.ShowToolTipForTrimmedText = DevExpress.Utils.DefaultBoolean.[True]
        Me.clbRules.Size = New System.Drawing.Size(458, 220)
        Me.clbRules.TabIndex = 155
        '
        'rcRuleTypes
        '
        Me.rcRuleTypes.AllowMinimizeRibbon = False
        Me.rcRuleTypes.BackColor = System.Drawing.Color.White
        Me.rcRuleTypes.CommandLayout = DevExpress.XtraBars.Ribbon.CommandLayout.Simplified
        Me.rcRuleTypes.Controller = Me.BDC
        Me.rcRuleTypes.Dock = System.Windows.Forms.DockStyle.None
        Me.rcRuleTypes.DrawGroupCaptions = DevExpress.Utils.DefaultBoolean.[True]
        Me.rcRuleTypes.DrawGroupsBorderMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.rcRuleTypes.ExpandCollapseItem.Id = 0
        Me.rcRuleTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rcRuleTypes.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.rcRuleTypes.ExpandCollapseItem, Me.rcRuleTypes.SearchEditItem})
        Me.rcRuleTypes.Location = New System.Drawing.Point(-9, 84)
        Me.rcRuleTypes.MaxItemId = 2
        Me.rcRuleTypes.Name = "rcRuleTypes"
        Me.rcRuleTypes.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.rpDetection, Me.rpExclusion})
        Me.rcRuleTypes.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2019
        Me.rcRuleTypes.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.rcRuleTypes.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.rcRuleTypes.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.rcRuleTypes.ShowMoreCommandsButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.rcRuleTypes.ShowQatLocationSelector = False
        Me.rcRuleTypes.ShowToolbarCustomizeItem = False
        Me.rcRuleTypes.Size = New System.Drawing.Size(310, 51)
        Me.rcRuleTypes.Toolbar.ShowCustomizeItem = False
        Me.rcRuleTypes.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        '
        'BDC
        '
        Me.BDC.LookAndFeel.SkinName = "Office 2019 White"
        Me.BDC.LookAndFeel.UseDefaultLookAndFeel = False
        Me.BDC.PropertiesBar.AllowLinkLighting = False
        Me.BDC.PropertiesBar.DrawMenuRightIndent = False
        Me.BDC.PropertiesBar.DrawMenuSideStrip = False
        '
        'rpDetection
        '
        Me.rpDetection.Name = "rpDetection"
        Me.rpDetection.Text = "Detection"
        '
        'rpExclusion
        '
        Me.rpExclusion.Name = "rpExclusion"
        Me.rpExclusion.Text = "Exclusion"
        '
        'lcTitleDescription
        '
        Me.lcTitleDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcTitleDescription.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitleDescription.Appearance.Options.UseFont = True
        Me.lcTitleDescription.Appearance.Options.UseTextOptions = True
        Me.lcTitleDescription.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lcTitleDescription.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lcTitleDescription.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lcTitleDescription.Location = New System.Drawing.Point(8, 36)
        Me.lcTitleDescription.Name = "lcTitleDescription"
        Me.lcTitleDescription.Size = New System.Drawing.Size(479, 52)
        Me.lcTitleDescription.TabIndex = 159
        Me.lcTitleDescription.Text = "Select which Endpoint Detection and Response rules to be enabled for the new comp" &
    "anies."
        '
        'pcRules
        '
        Me.pcRules.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pcRules.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pcRules.Controls.Add(Me.beOptions)
        Me.pcRules.Controls.Add(Me.clbRules)
        Me.pcRules.Controls.Add(Me.scRules)
        Me.pcRules.Location = New System.Drawing.Point(0, 115)
        Me.pcRules.LookAndFeel.SkinName = "Office 2013"
        Me.pcRules.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pcRules.Name = "pcRules"
        Me.pcRules.Size = New System.Drawing.Size(500, 285)
        Me.pcRules.TabIndex = 160
        '
        'beOptions
        '
        Me.beOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.beOptions.EditValue = "Options"
        Me.beOptions.Location = New System.Drawing.Point(390, 3)
        Me.beOptions.MenuManager = Me.rcRuleTypes
        Me.beOptions.Name = "beOptions"
        Me.beOptions.Properties.AutoHeight = False
        EditorButtonImageOptions4.Image = CType(resources.GetObject("EditorButtonImageOptions4.Image"), System.Drawing.Image)
        Me.beOptions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.OK, "", 16, True, True, False, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "Check All", "CheckAll", Nothing, DevExpress.Utils.ToolTipAnchor.[Default]), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Close, "", 16, True, True, False, EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, "Uncheck All", "UncheckAll", Nothing, DevExpress.Utils.ToolTipAnchor.[Default]), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Undo, "", 16, True, True, False, EditorButtonImageOptions3, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject9, SerializableAppearanceObject10, SerializableAppearanceObject11, SerializableAppearanceObject12, "Undo Changes", "Undo", Nothing, DevExpress.Utils.ToolTipAnchor.[Default]), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, False, EditorButtonImageOptions4, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject13, SerializableAppearanceObject14, SerializableAppearanceObject15, SerializableAppearanceObject16, "Toggle Column View", "ColumnView", Nothing, DevExpress.Utils.ToolTipAnchor.[Default])})
        Me.beOptions.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.beOptions.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.beOptions.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.beOptions.Size = New System.Drawing.Size(102, 20)
        Me.beOptions.TabIndex = 159
        '
        'ucRuleSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pcRules)
        Me.Controls.Add(Me.lcTitleDescription)
        Me.Controls.Add(Me.rcRuleTypes)
        Me.Controls.Add(Me.lcTitle)
        Me.Controls.Add(Me.lcPackageStep)
        Me.Name = "ucRuleSelect"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(500, 400)
        CType(Me.scRules.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rcRuleTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pcRules.ResumeLayout(False)
        CType(Me.beOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lcTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents scRules As DevExpress.XtraEditors.SearchControl
    Friend WithEvents rcRuleTypes As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents BDC As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents rpDetection As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpExclusion As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents lcTitleDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pcRules As DevExpress.XtraEditors.PanelControl
    Friend WithEvents clbRules As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents beOptions As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents lcPackageStep As DevExpress.XtraEditors.LabelControl
End Class
