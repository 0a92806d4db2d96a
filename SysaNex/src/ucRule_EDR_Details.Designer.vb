<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRule_EDR_Details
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
        Me.lcTitle = New DevExpress.XtraEditors.LabelControl()
        Me.lcTitleSettings = New DevExpress.XtraEditors.LabelControl()
        Me.lcTitleDescription = New DevExpress.XtraEditors.LabelControl()
        Me.lcState = New DevExpress.XtraEditors.LabelControl()
        Me.lueState = New DevExpress.XtraEditors.LookUpEdit()
        Me.lcName = New DevExpress.XtraEditors.LabelControl()
        Me.teName = New DevExpress.XtraEditors.TextEdit()
        Me.lcDescription = New DevExpress.XtraEditors.LabelControl()
        Me.teDescription = New DevExpress.XtraEditors.MemoEdit()
        Me.lcCriteria = New DevExpress.XtraLayout.LayoutControl()
        Me.sbAddCriteria = New DevExpress.XtraEditors.SimpleButton()
        Me.lcgAddCriteria = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lciAddCriteria = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcTarget = New DevExpress.XtraEditors.LabelControl()
        Me.lueTarget = New DevExpress.XtraEditors.LookUpEdit()
        Me.lcSeverity = New DevExpress.XtraEditors.LabelControl()
        Me.lueSeverity = New DevExpress.XtraEditors.LookUpEdit()
        Me.teTags = New DevExpress.XtraEditors.TokenEdit()
        Me.lcTags = New DevExpress.XtraEditors.LabelControl()
        Me.lcWizardStep = New DevExpress.XtraEditors.LabelControl()
        Me.BW = New System.ComponentModel.BackgroundWorker()
        CType(Me.lueState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcCriteria, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcCriteria.SuspendLayout()
        CType(Me.lcgAddCriteria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciAddCriteria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueTarget.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueSeverity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teTags.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lcTitle
        '
        Me.lcTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcTitle.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitle.Appearance.Options.UseFont = True
        Me.lcTitle.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lcTitle.LineColor = System.Drawing.Color.DarkGray
        Me.lcTitle.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.lcTitle.LineVisible = True
        Me.lcTitle.Location = New System.Drawing.Point(8, 9)
        Me.lcTitle.LookAndFeel.SkinName = "Office 2013"
        Me.lcTitle.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lcTitle.Name = "lcTitle"
        Me.lcTitle.Size = New System.Drawing.Size(729, 21)
        Me.lcTitle.TabIndex = 70
        Me.lcTitle.Text = "Create Rule"
        '
        'lcTitleSettings
        '
        Me.lcTitleSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcTitleSettings.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitleSettings.Appearance.Options.UseFont = True
        Me.lcTitleSettings.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lcTitleSettings.LineColor = System.Drawing.Color.DarkGray
        Me.lcTitleSettings.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.lcTitleSettings.LineVisible = True
        Me.lcTitleSettings.Location = New System.Drawing.Point(8, 223)
        Me.lcTitleSettings.LookAndFeel.SkinName = "Office 2013"
        Me.lcTitleSettings.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lcTitleSettings.Name = "lcTitleSettings"
        Me.lcTitleSettings.Size = New System.Drawing.Size(734, 21)
        Me.lcTitleSettings.TabIndex = 129
        Me.lcTitleSettings.Text = "Criteria"
        '
        'lcTitleDescription
        '
        Me.lcTitleDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcTitleDescription.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitleDescription.Appearance.Options.UseFont = True
        Me.lcTitleDescription.Appearance.Options.UseTextOptions = True
        Me.lcTitleDescription.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lcTitleDescription.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcTitleDescription.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lcTitleDescription.Location = New System.Drawing.Point(8, 36)
        Me.lcTitleDescription.Name = "lcTitleDescription"
        Me.lcTitleDescription.Size = New System.Drawing.Size(734, 42)
        Me.lcTitleDescription.TabIndex = 130
        Me.lcTitleDescription.Text = "Define rules to mark a specific behavior as a valid detection." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Avoid creating gen" &
    "eric rules, to prevent overloading your security team's backlog with false-positiv" &
    "e incidents."
        '
        'lcState
        '
        Me.lcState.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcState.Appearance.Options.UseFont = True
        Me.lcState.Appearance.Options.UseTextOptions = True
        Me.lcState.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lcState.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcState.Location = New System.Drawing.Point(8, 197)
        Me.lcState.Name = "lcState"
        Me.lcState.Size = New System.Drawing.Size(36, 16)
        Me.lcState.TabIndex = 135
        Me.lcState.Tag = ""
        Me.lcState.Text = "Status"
        '
        'lueState
        '
        Me.lueState.EditValue = CType(1, Short)
        Me.lueState.Location = New System.Drawing.Point(130, 193)
        Me.lueState.Name = "lueState"
        Me.lueState.Properties.AllowFocused = False
        Me.lueState.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueState.Properties.Appearance.Options.UseFont = True
        Me.lueState.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueState.Properties.AppearanceDropDown.Options.UseFont = True
        Me.lueState.Properties.AutoHeight = False
        Me.lueState.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueState.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("statusId", "ID", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("status", "Status")})
        Me.lueState.Properties.DropDownRows = 2
        Me.lueState.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.lueState.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lueState.Properties.NullText = "Invalid State"
        Me.lueState.Properties.NullValuePrompt = "Invalid State"
        Me.lueState.Properties.PopupSizeable = False
        Me.lueState.Properties.ShowFooter = False
        Me.lueState.Properties.ShowHeader = False
        Me.lueState.Size = New System.Drawing.Size(273, 25)
        Me.lueState.TabIndex = 136
        Me.lueState.Tag = ""
        '
        'lcName
        '
        Me.lcName.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcName.Appearance.Options.UseFont = True
        Me.lcName.Location = New System.Drawing.Point(8, 85)
        Me.lcName.Name = "lcName"
        Me.lcName.Size = New System.Drawing.Size(33, 16)
        Me.lcName.TabIndex = 137
        Me.lcName.Tag = ""
        Me.lcName.Text = "Name"
        '
        'teName
        '
        Me.teName.EditValue = ""
        Me.teName.Location = New System.Drawing.Point(130, 84)
        Me.teName.Name = "teName"
        Me.teName.Properties.EditValueChangedDelay = 300
        Me.teName.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
        Me.teName.Properties.HideSelection = False
        Me.teName.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.teName.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.teName.Properties.MaskSettings.Set("ignoreMaskBlank", False)
        Me.teName.Properties.MaskSettings.Set("saveLiterals", False)
        Me.teName.Size = New System.Drawing.Size(273, 20)
        Me.teName.TabIndex = 141
        Me.teName.Tag = ""
        '
        'lcDescription
        '
        Me.lcDescription.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcDescription.Appearance.Options.UseFont = True
        Me.lcDescription.Location = New System.Drawing.Point(8, 111)
        Me.lcDescription.Name = "lcDescription"
        Me.lcDescription.Size = New System.Drawing.Size(63, 16)
        Me.lcDescription.TabIndex = 142
        Me.lcDescription.Tag = ""
        Me.lcDescription.Text = "Description"
        '
        'teDescription
        '
        Me.teDescription.EditValue = ""
        Me.teDescription.Location = New System.Drawing.Point(130, 110)
        Me.teDescription.Name = "teDescription"
        Me.teDescription.Properties.HideSelection = False
        Me.teDescription.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.teDescription.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.teDescription.Size = New System.Drawing.Size(273, 49)
        Me.teDescription.TabIndex = 143
        Me.teDescription.Tag = ""
        '
        'lcCriteria
        '
        Me.lcCriteria.AllowCustomization = False
        Me.lcCriteria.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcCriteria.Controls.Add(Me.sbAddCriteria)
        Me.lcCriteria.Location = New System.Drawing.Point(8, 250)
        Me.lcCriteria.LookAndFeel.SkinName = "Office 2013"
        Me.lcCriteria.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lcCriteria.Name = "lcCriteria"
        Me.lcCriteria.OptionsCustomizationForm.AllowHandleDeleteKey = False
        Me.lcCriteria.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(558, 678, 748, 350)
        Me.lcCriteria.OptionsCustomizationForm.ShowLayoutTreeView = False
        Me.lcCriteria.OptionsCustomizationForm.ShowLoadButton = False
        Me.lcCriteria.OptionsCustomizationForm.ShowRedoButton = False
        Me.lcCriteria.OptionsCustomizationForm.ShowSaveButton = False
        Me.lcCriteria.OptionsCustomizationForm.ShowUndoButton = False
        Me.lcCriteria.OptionsView.EnableIndentsInGroupsWithoutBorders = True
        Me.lcCriteria.Root = Me.lcgAddCriteria
        Me.lcCriteria.Size = New System.Drawing.Size(734, 167)
        Me.lcCriteria.TabIndex = 144
        '
        'sbAddCriteria
        '
        Me.sbAddCriteria.AllowFocus = False
        Me.sbAddCriteria.Appearance.BackColor = System.Drawing.Color.White
        Me.sbAddCriteria.Appearance.BorderColor = System.Drawing.Color.Lime
        Me.sbAddCriteria.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.sbAddCriteria.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.sbAddCriteria.Appearance.Options.UseBackColor = True
        Me.sbAddCriteria.Appearance.Options.UseBorderColor = True
        Me.sbAddCriteria.Appearance.Options.UseFont = True
        Me.sbAddCriteria.Appearance.Options.UseForeColor = True
        Me.sbAddCriteria.Location = New System.Drawing.Point(2, 8)
        Me.sbAddCriteria.Name = "sbAddCriteria"
        Me.sbAddCriteria.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.sbAddCriteria.Size = New System.Drawing.Size(100, 25)
        Me.sbAddCriteria.StyleController = Me.lcCriteria
        Me.sbAddCriteria.TabIndex = 146
        Me.sbAddCriteria.Text = "+ Add Criteria"
        '
        'lcgAddCriteria
        '
        Me.lcgAddCriteria.AllowHide = False
        Me.lcgAddCriteria.GroupBordersVisible = False
        Me.lcgAddCriteria.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lciAddCriteria})
        Me.lcgAddCriteria.Name = "Root"
        Me.lcgAddCriteria.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.lcgAddCriteria.Size = New System.Drawing.Size(734, 167)
        Me.lcgAddCriteria.TextVisible = False
        '
        'lciAddCriteria
        '
        Me.lciAddCriteria.Control = Me.sbAddCriteria
        Me.lciAddCriteria.Location = New System.Drawing.Point(0, 0)
        Me.lciAddCriteria.MaxSize = New System.Drawing.Size(104, 35)
        Me.lciAddCriteria.MinSize = New System.Drawing.Size(104, 35)
        Me.lciAddCriteria.Name = "lciAddCriteria"
        Me.lciAddCriteria.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 8, 2)
        Me.lciAddCriteria.Size = New System.Drawing.Size(734, 167)
        Me.lciAddCriteria.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.lciAddCriteria.Text = "Add Criteria"
        Me.lciAddCriteria.TextSize = New System.Drawing.Size(0, 0)
        Me.lciAddCriteria.TextVisible = False
        '
        'lcTarget
        '
        Me.lcTarget.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcTarget.Appearance.Options.UseFont = True
        Me.lcTarget.Location = New System.Drawing.Point(8, 168)
        Me.lcTarget.Name = "lcTarget"
        Me.lcTarget.Size = New System.Drawing.Size(38, 16)
        Me.lcTarget.TabIndex = 146
        Me.lcTarget.Tag = ""
        Me.lcTarget.Text = "Target"
        '
        'lueTarget
        '
        Me.lueTarget.Location = New System.Drawing.Point(130, 165)
        Me.lueTarget.Name = "lueTarget"
        Me.lueTarget.Properties.AllowFocused = False
        Me.lueTarget.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueTarget.Properties.Appearance.Options.UseFont = True
        Me.lueTarget.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueTarget.Properties.AppearanceDropDown.Options.UseFont = True
        Me.lueTarget.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueTarget.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("TargetName", "Target Name", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("DisplayName", "Display Name")})
        Me.lueTarget.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.lueTarget.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lueTarget.Properties.NullText = ""
        Me.lueTarget.Properties.PopupSizeable = False
        Me.lueTarget.Properties.ShowFooter = False
        Me.lueTarget.Properties.ShowHeader = False
        Me.lueTarget.Size = New System.Drawing.Size(273, 22)
        Me.lueTarget.TabIndex = 145
        '
        'lcSeverity
        '
        Me.lcSeverity.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcSeverity.Appearance.Options.UseFont = True
        Me.lcSeverity.Location = New System.Drawing.Point(466, 195)
        Me.lcSeverity.Name = "lcSeverity"
        Me.lcSeverity.Size = New System.Drawing.Size(46, 16)
        Me.lcSeverity.TabIndex = 147
        Me.lcSeverity.Tag = ""
        Me.lcSeverity.Text = "Severity"
        '
        'lueSeverity
        '
        Me.lueSeverity.Location = New System.Drawing.Point(549, 194)
        Me.lueSeverity.Name = "lueSeverity"
        Me.lueSeverity.Properties.AllowFocused = False
        Me.lueSeverity.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueSeverity.Properties.Appearance.Options.UseFont = True
        Me.lueSeverity.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueSeverity.Properties.AppearanceDropDown.Options.UseFont = True
        Me.lueSeverity.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueSeverity.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("SeverityId", "Severity ID", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("SeverityName", "Severity")})
        Me.lueSeverity.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.lueSeverity.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lueSeverity.Properties.NullText = ""
        Me.lueSeverity.Properties.PopupSizeable = False
        Me.lueSeverity.Properties.ShowFooter = False
        Me.lueSeverity.Properties.ShowHeader = False
        Me.lueSeverity.Size = New System.Drawing.Size(158, 22)
        Me.lueSeverity.TabIndex = 148
        '
        'teTags
        '
        Me.teTags.Location = New System.Drawing.Point(549, 82)
        Me.teTags.Name = "teTags"
        Me.teTags.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.teTags.Properties.Appearance.Options.UseFont = True
        Me.teTags.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.teTags.Properties.AppearanceFocused.Options.UseFont = True
        Me.teTags.Properties.AutoHeightMode = DevExpress.XtraEditors.TokenEditAutoHeightMode.SingleLine
        Me.teTags.Properties.EditMode = DevExpress.XtraEditors.TokenEditMode.MultiSelect
        Me.teTags.Properties.EditValueSeparatorChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.teTags.Properties.EditValueType = DevExpress.XtraEditors.TokenEditValueType.List
        Me.teTags.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.teTags.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.teTags.Properties.MinRowCount = 4
        Me.teTags.Properties.ShowDropDown = False
        Me.teTags.Size = New System.Drawing.Size(158, 79)
        Me.teTags.TabIndex = 149
        '
        'lcTags
        '
        Me.lcTags.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcTags.Appearance.Options.UseFont = True
        Me.lcTags.Location = New System.Drawing.Point(466, 85)
        Me.lcTags.Name = "lcTags"
        Me.lcTags.Size = New System.Drawing.Size(22, 16)
        Me.lcTags.TabIndex = 150
        Me.lcTags.Tag = ""
        Me.lcTags.Text = "Tag"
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
        Me.lcWizardStep.TabIndex = 151
        Me.lcWizardStep.Tag = ""
        Me.lcWizardStep.Text = "Step 1 of 2"
        '
        'BW
        '
        '
        'ucRule_EDR_Details
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lcWizardStep)
        Me.Controls.Add(Me.lcTags)
        Me.Controls.Add(Me.teTags)
        Me.Controls.Add(Me.lueSeverity)
        Me.Controls.Add(Me.lcSeverity)
        Me.Controls.Add(Me.lcTarget)
        Me.Controls.Add(Me.lcCriteria)
        Me.Controls.Add(Me.lcDescription)
        Me.Controls.Add(Me.teName)
        Me.Controls.Add(Me.lcName)
        Me.Controls.Add(Me.lueState)
        Me.Controls.Add(Me.lcState)
        Me.Controls.Add(Me.lcTitleDescription)
        Me.Controls.Add(Me.lcTitleSettings)
        Me.Controls.Add(Me.lcTitle)
        Me.Controls.Add(Me.teDescription)
        Me.Controls.Add(Me.lueTarget)
        Me.Name = "ucRule_EDR_Details"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(750, 425)
        CType(Me.lueState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcCriteria, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcCriteria.ResumeLayout(False)
        CType(Me.lcgAddCriteria, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciAddCriteria, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueTarget.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueSeverity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teTags.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lcTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcTitleSettings As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcTitleDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcState As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcgAddCriteria As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents sbAddCriteria As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lciAddCriteria As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lcTarget As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcSeverity As DevExpress.XtraEditors.LabelControl
    Friend WithEvents teName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lueState As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents teDescription As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents lcCriteria As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lueTarget As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lueSeverity As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents teTags As DevExpress.XtraEditors.TokenEdit
    Friend WithEvents lcTags As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcWizardStep As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BW As System.ComponentModel.BackgroundWorker
End Class
