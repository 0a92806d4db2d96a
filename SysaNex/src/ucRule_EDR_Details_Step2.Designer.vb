<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRule_EDR_Details_Step2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucRule_EDR_Details_Step2))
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
        Dim SerializableAppearanceObject13 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject14 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject15 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject16 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.lcTitle = New DevExpress.XtraEditors.LabelControl()
        Me.lcWizardStep = New DevExpress.XtraEditors.LabelControl()
        Me.lcTitleDescription = New DevExpress.XtraEditors.LabelControl()
        Me.lcCompanies = New DevExpress.XtraEditors.LabelControl()
        Me.clbCompanies = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.scCompanies = New DevExpress.XtraEditors.SearchControl()
        Me.pcCompanies = New DevExpress.XtraEditors.PanelControl()
        Me.beOptions = New DevExpress.XtraEditors.ButtonEdit()
        CType(Me.clbCompanies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scCompanies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcCompanies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pcCompanies.SuspendLayout()
        CType(Me.beOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lcTitle
        '
        Me.lcTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcTitle.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitle.Appearance.Options.UseFont = True
        Me.lcTitle.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcTitle.LineColor = System.Drawing.Color.DarkGray
        Me.lcTitle.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.lcTitle.LineVisible = True
        Me.lcTitle.Location = New System.Drawing.Point(8, 9)
        Me.lcTitle.LookAndFeel.SkinName = "Office 2013"
        Me.lcTitle.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lcTitle.Name = "lcTitle"
        Me.lcTitle.Size = New System.Drawing.Size(729, 21)
        Me.lcTitle.TabIndex = 70
        Me.lcTitle.Text = "Rule Application"
        '
        'lcWizardStep
        '
        Me.lcWizardStep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcWizardStep.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lcWizardStep.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lcWizardStep.Appearance.Options.UseFont = True
        Me.lcWizardStep.Appearance.Options.UseForeColor = True
        Me.lcWizardStep.Enabled = False
        Me.lcWizardStep.Location = New System.Drawing.Point(668, 11)
        Me.lcWizardStep.Name = "lcWizardStep"
        Me.lcWizardStep.Size = New System.Drawing.Size(71, 16)
        Me.lcWizardStep.TabIndex = 152
        Me.lcWizardStep.Tag = ""
        Me.lcWizardStep.Text = "Step 2 of 2"
        '
        'lcTitleDescription
        '
        Me.lcTitleDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcTitleDescription.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitleDescription.Appearance.Options.UseFont = True
        Me.lcTitleDescription.Appearance.Options.UseTextOptions = True
        Me.lcTitleDescription.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lcTitleDescription.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lcTitleDescription.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcTitleDescription.Location = New System.Drawing.Point(8, 36)
        Me.lcTitleDescription.Name = "lcTitleDescription"
        Me.lcTitleDescription.Size = New System.Drawing.Size(734, 42)
        Me.lcTitleDescription.TabIndex = 153
        Me.lcTitleDescription.Text = resources.GetString("lcTitleDescription.Text")
        '
        'lcCompanies
        '
        Me.lcCompanies.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcCompanies.Appearance.Options.UseFont = True
        Me.lcCompanies.Location = New System.Drawing.Point(8, 84)
        Me.lcCompanies.Name = "lcCompanies"
        Me.lcCompanies.Size = New System.Drawing.Size(221, 16)
        Me.lcCompanies.TabIndex = 154
        Me.lcCompanies.Tag = ""
        Me.lcCompanies.Text = "Apply this rule on the following clients:"
        '
        'clbCompanies
        '
        Me.clbCompanies.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbCompanies.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clbCompanies.Appearance.Options.UseFont = True
        Me.clbCompanies.Appearance.Options.UseTextOptions = True
        Me.clbCompanies.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.clbCompanies.AppearanceDisabled.Options.UseTextOptions = True
        Me.clbCompanies.AppearanceDisabled.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.clbCompanies.AppearanceHighlight.Options.UseTextOptions = True
        Me.clbCompanies.AppearanceHighlight.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.clbCompanies.AppearanceSelected.Options.UseTextOptions = True
        Me.clbCompanies.AppearanceSelected.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.clbCompanies.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clbCompanies.CheckOnClick = True
        Me.clbCompanies.ColumnWidth = 225
        Me.clbCompanies.HorizontalScrollbar = True
        Me.clbCompanies.Location = New System.Drawing.Point(8, 34)
        Me.clbCompanies.LookAndFeel.SkinName = "Office 2013"
        Me.clbCompanies.LookAndFeel.UseDefaultLookAndFeel = False
        Me.clbCompanies.Margin = New System.Windows.Forms.Padding(0)
        Me.clbCompanies.Name = "clbCompanies"
        Me.clbCompanies.SelectionMode = Global.System.Windows.Forms.SelectionMode.None
        Me.clbCompanies.ShowFocusRect = False
        Me.clbCompanies.ShowToolTipForTrimmedText = DevExpress.Utils.DefaultBoolean.[False]
        Me.clbCompanies.Size = New System.Drawing.Size(723, 268)
        Me.clbCompanies.TabIndex = 155
        '
        'LabelControl1
        '
        Me.LabelControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl1.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LabelControl1.LineVisible = True
        Me.LabelControl1.Location = New System.Drawing.Point(3, 11)
        Me.LabelControl1.LookAndFeel.SkinName = "Office 2013"
        Me.LabelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(534, 18)
        Me.LabelControl1.TabIndex = 156
        '
        'scCompanies
        '
        Me.scCompanies.Client = Me.clbCompanies
        Me.scCompanies.Location = New System.Drawing.Point(8, 3)
        Me.scCompanies.Name = "scCompanies"
        Me.scCompanies.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Repository.ClearButton(), New DevExpress.XtraEditors.Repository.SearchButton()})
        Me.scCompanies.Properties.Client = Me.clbCompanies
        Me.scCompanies.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.scCompanies.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.scCompanies.Properties.NullValuePrompt = "Filter by Company Name"
        Me.scCompanies.Size = New System.Drawing.Size(207, 20)
        Me.scCompanies.TabIndex = 158
        '
        'pcCompanies
        '
        Me.pcCompanies.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pcCompanies.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pcCompanies.Controls.Add(Me.beOptions)
        Me.pcCompanies.Controls.Add(Me.scCompanies)
        Me.pcCompanies.Controls.Add(Me.LabelControl1)
        Me.pcCompanies.Controls.Add(Me.clbCompanies)
        Me.pcCompanies.Location = New System.Drawing.Point(0, 106)
        Me.pcCompanies.Name = "pcCompanies"
        Me.pcCompanies.Size = New System.Drawing.Size(750, 319)
        Me.pcCompanies.TabIndex = 159
        '
        'beOptions
        '
        Me.beOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.beOptions.EditValue = "Options"
        Me.beOptions.Location = New System.Drawing.Point(640, 3)
        Me.beOptions.Name = "beOptions"
        Me.beOptions.Properties.AutoHeight = False
        EditorButtonImageOptions4.Image = CType(resources.GetObject("EditorButtonImageOptions4.Image"), System.Drawing.Image)
        Me.beOptions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", 16, True, True, False, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "Check All", "CheckAll", Nothing, DevExpress.Utils.ToolTipAnchor.Default), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", 16, True, True, False, EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, "Uncheck All", "UncheckAll", Nothing, DevExpress.Utils.ToolTipAnchor.Default), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "", -1, True, True, False, EditorButtonImageOptions3, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject9, SerializableAppearanceObject10, SerializableAppearanceObject11, SerializableAppearanceObject12, "Undo Changes", "Undo", Nothing, DevExpress.Utils.ToolTipAnchor.Default), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, False, EditorButtonImageOptions4, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject13, SerializableAppearanceObject14, SerializableAppearanceObject15, SerializableAppearanceObject16, "Toggle Column View", "ColumnView", Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.beOptions.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.beOptions.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.beOptions.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.beOptions.Size = New System.Drawing.Size(102, 20)
        Me.beOptions.TabIndex = 160
        '
        'ucRule_EDR_Details_Step2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pcCompanies)
        Me.Controls.Add(Me.lcCompanies)
        Me.Controls.Add(Me.lcTitleDescription)
        Me.Controls.Add(Me.lcWizardStep)
        Me.Controls.Add(Me.lcTitle)
        Me.Name = "ucRule_EDR_Details_Step2"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(750, 425)
        CType(Me.clbCompanies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.scCompanies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcCompanies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pcCompanies.ResumeLayout(False)
        CType(Me.beOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lcTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcWizardStep As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcTitleDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcCompanies As DevExpress.XtraEditors.LabelControl
    Friend WithEvents clbCompanies As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents scCompanies As DevExpress.XtraEditors.SearchControl
    Friend WithEvents pcCompanies As DevExpress.XtraEditors.PanelControl
    Friend WithEvents beOptions As DevExpress.XtraEditors.ButtonEdit
End Class
