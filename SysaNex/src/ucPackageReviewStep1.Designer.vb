<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPackageReviewStep1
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lcTitle = New DevExpress.XtraEditors.LabelControl()
        Me.lcTitleDescription = New DevExpress.XtraEditors.LabelControl()
        Me.RG_UseDefaultPackage = New DevExpress.XtraEditors.RadioGroup()
        Me.lcPackageStep = New DevExpress.XtraEditors.LabelControl()
        Me.lcPolicyWarning = New DevExpress.XtraEditors.LabelControl()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        CType(Me.RG_UseDefaultPackage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lcTitle.Location = New System.Drawing.Point(11, 11)
        Me.lcTitle.LookAndFeel.SkinName = "Office 2013"
        Me.lcTitle.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lcTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.lcTitle.Name = "lcTitle"
        Me.lcTitle.Size = New System.Drawing.Size(645, 26)
        Me.lcTitle.TabIndex = 70
        Me.lcTitle.Text = "Deployment Modes"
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
        Me.lcTitleDescription.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcTitleDescription.Location = New System.Drawing.Point(11, 44)
        Me.lcTitleDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.lcTitleDescription.Name = "lcTitleDescription"
        Me.lcTitleDescription.Size = New System.Drawing.Size(645, 31)
        Me.lcTitleDescription.TabIndex = 71
        Me.lcTitleDescription.Text = "Select how to install the Ixrotix security agent modules."
        '
        'RG_UseDefaultPackage
        '
        Me.RG_UseDefaultPackage.Location = New System.Drawing.Point(11, 74)
        Me.RG_UseDefaultPackage.Margin = New System.Windows.Forms.Padding(4)
        Me.RG_UseDefaultPackage.Name = "RG_UseDefaultPackage"
        Me.RG_UseDefaultPackage.Properties.AllowFocused = False
        Me.RG_UseDefaultPackage.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.RG_UseDefaultPackage.Properties.Appearance.Options.UseFont = True
        Me.RG_UseDefaultPackage.Properties.AppearanceDisabled.BackColor = System.Drawing.Color.White
        Me.RG_UseDefaultPackage.Properties.AppearanceDisabled.Options.UseBackColor = True
        Me.RG_UseDefaultPackage.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_UseDefaultPackage.Properties.Columns = 1
        Me.RG_UseDefaultPackage.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Use Package Defaults"), New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Use Custom Package"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Sync with Policies")})
        Me.RG_UseDefaultPackage.Properties.LookAndFeel.SkinName = "Office 2013 Light Gray"
        Me.RG_UseDefaultPackage.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.RG_UseDefaultPackage.Size = New System.Drawing.Size(448, 86)
        Me.RG_UseDefaultPackage.TabIndex = 119
        Me.RG_UseDefaultPackage.Tag = ""
        '
        'lcPackageStep
        '
        Me.lcPackageStep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcPackageStep.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lcPackageStep.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lcPackageStep.Appearance.Options.UseFont = True
        Me.lcPackageStep.Appearance.Options.UseForeColor = True
        Me.lcPackageStep.Enabled = False
        Me.lcPackageStep.Location = New System.Drawing.Point(564, 14)
        Me.lcPackageStep.Margin = New System.Windows.Forms.Padding(4)
        Me.lcPackageStep.Name = "lcPackageStep"
        Me.lcPackageStep.Size = New System.Drawing.Size(86, 19)
        Me.lcPackageStep.TabIndex = 120
        Me.lcPackageStep.Tag = ""
        Me.lcPackageStep.Text = "Part 4 of 5"
        '
        'lcPolicyWarning
        '
        Me.lcPolicyWarning.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcPolicyWarning.Appearance.ForeColor = System.Drawing.Color.DarkOrange
        Me.lcPolicyWarning.Appearance.Options.UseFont = True
        Me.lcPolicyWarning.Appearance.Options.UseForeColor = True
        Me.lcPolicyWarning.Appearance.Options.UseTextOptions = True
        Me.lcPolicyWarning.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lcPolicyWarning.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lcPolicyWarning.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcPolicyWarning.Enabled = False
        Me.lcPolicyWarning.Location = New System.Drawing.Point(11, 160)
        Me.lcPolicyWarning.Margin = New System.Windows.Forms.Padding(4)
        Me.lcPolicyWarning.Name = "lcPolicyWarning"
        Me.lcPolicyWarning.Size = New System.Drawing.Size(587, 62)
        Me.lcPolicyWarning.TabIndex = 122
        Me.lcPolicyWarning.Tag = "warning"
        Me.lcPolicyWarning.Text = "You are using a large number of policies. Make sure you have correctly applied th" &
    "em within your organization."
        '
        'ToolTipController1
        '
        Me.ToolTipController1.ToolTipType = DevExpress.Utils.ToolTipType.SuperTip
        '
        'PictureEdit1
        '
        Me.PictureEdit1.EditValue = My.Resources.Resources.info_icon
        Me.PictureEdit1.Location = New System.Drawing.Point(182, 130)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.PictureEdit1.Size = New System.Drawing.Size(22, 23)
        Me.PictureEdit1.TabIndex = 123
        Me.PictureEdit1.ToolTipController = Me.ToolTipController1
        '
        'ucPackageReviewStep1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PictureEdit1)
        Me.Controls.Add(Me.lcPackageStep)
        Me.Controls.Add(Me.RG_UseDefaultPackage)
        Me.Controls.Add(Me.lcTitle)
        Me.Controls.Add(Me.lcTitleDescription)
        Me.Controls.Add(Me.lcPolicyWarning)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucPackageReviewStep1"
        Me.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Size = New System.Drawing.Size(667, 689)
        CType(Me.RG_UseDefaultPackage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lcTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcTitleDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RG_UseDefaultPackage As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lcPackageStep As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcPolicyWarning As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit

End Class
