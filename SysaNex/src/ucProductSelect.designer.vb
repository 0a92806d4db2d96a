<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProductSelect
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
        LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        lcTitle = New DevExpress.XtraEditors.LabelControl()
        lcTitleDescription = New DevExpress.XtraEditors.LabelControl()
        rbProductIxrotixEDR = New RadioButton()
        rbProductFullEndpointSecurity = New RadioButton()
        lcPackageProductStep = New DevExpress.XtraEditors.LabelControl()
        LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        SuspendLayout()
        ' 
        ' LabelControl2
        ' 
        LabelControl2.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        LabelControl2.Appearance.Font = New Font("Tahoma", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LabelControl2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        LabelControl2.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        LabelControl2.Location = New Point(32, 227)
        LabelControl2.Name = "LabelControl2"
        LabelControl2.Size = New Size(442, 53)
        LabelControl2.TabIndex = 71
        LabelControl2.Text = "The lightweight version of Endpoint Detection and Response (EDR) solution for Windows-based systems. It can run alongside third-party protection platforms."
        ' 
        ' lcTitle
        ' 
        lcTitle.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        lcTitle.Appearance.Font = New Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lcTitle.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        lcTitle.LineColor = Color.DarkGray
        lcTitle.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        lcTitle.LineVisible = True
        lcTitle.Location = New Point(8, 9)
        lcTitle.LookAndFeel.SkinName = "Office 2013"
        lcTitle.LookAndFeel.UseDefaultLookAndFeel = False
        lcTitle.Name = "lcTitle"
        lcTitle.Size = New Size(300, 21)
        lcTitle.TabIndex = 68
        lcTitle.Text = "Product Type"
        ' 
        ' lcPackageProductStep
        ' 
        lcPackageProductStep.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        lcPackageProductStep.Appearance.Font = New Font("Tahoma", 9.75F, FontStyle.Bold)
        lcPackageProductStep.Appearance.ForeColor = Color.FromArgb(CByte(0), CByte(158), CByte(224))
        lcPackageProductStep.Enabled = False
        lcPackageProductStep.Location = New Point(423, 9)
        lcPackageProductStep.Name = "lcPackageProductStep"
        lcPackageProductStep.Size = New Size(69, 16)
        lcPackageProductStep.TabIndex = 120
        lcPackageProductStep.Tag = ""
        lcPackageProductStep.Text = "Part 2 of 4"
        ' 
        ' lcTitleDescription
        ' 
        lcTitleDescription.AllowHtmlString = True
        lcTitleDescription.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        lcTitleDescription.Appearance.Font = New Font("Tahoma", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lcTitleDescription.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        lcTitleDescription.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        lcTitleDescription.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        lcTitleDescription.Location = New Point(8, 36)
        lcTitleDescription.Name = "lcTitleDescription"
        lcTitleDescription.Size = New Size(484, 71)
        lcTitleDescription.TabIndex = 69
        lcTitleDescription.Text = "Select the Ixrotix product for the new companies." & vbCrLf & vbCrLf & "You can manage these companies at any time in the Ixrotix BridaTix section, under <b>Client Subscriptions.</b>"
        ' 
        ' rbProductIxrotixEDR
        ' 
        rbProductIxrotixEDR.AutoSize = True
        rbProductIxrotixEDR.Font = New Font("Tahoma", 9.75F)
        rbProductIxrotixEDR.Location = New Point(8, 201)
        rbProductIxrotixEDR.Name = "rbProductIxrotixEDR"
        rbProductIxrotixEDR.Size = New Size(118, 20)
        rbProductIxrotixEDR.TabIndex = 67
        rbProductIxrotixEDR.Text = "Ixrotix EDR"
        rbProductIxrotixEDR.UseVisualStyleBackColor = True
        ' 
        ' rbProductFullEndpointSecurity
        ' 
        rbProductFullEndpointSecurity.AutoSize = True
        rbProductFullEndpointSecurity.Checked = True
        rbProductFullEndpointSecurity.Font = New Font("Tahoma", 9.75F)
        rbProductFullEndpointSecurity.Location = New Point(8, 130)
        rbProductFullEndpointSecurity.Name = "rbProductFullEndpointSecurity"
        rbProductFullEndpointSecurity.Size = New Size(125, 20)
        rbProductFullEndpointSecurity.TabIndex = 66
        rbProductFullEndpointSecurity.TabStop = True
        rbProductFullEndpointSecurity.Text = "Endpoint Security"
        rbProductFullEndpointSecurity.UseVisualStyleBackColor = True
        ' 
        ' LabelControl1
        ' 
        LabelControl1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        LabelControl1.Appearance.Font = New Font("Tahoma", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        LabelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        LabelControl1.Location = New Point(32, 156)
        LabelControl1.Name = "LabelControl1"
        LabelControl1.Size = New Size(442, 39)
        LabelControl1.TabIndex = 70
        LabelControl1.Text = "The full-featured security solution from Ixrotix, with all modules available for deployment on endpoints."
        ' 
        ' ucProductSelect
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        Controls.Add(LabelControl2)
        Controls.Add(lcTitle)
        Controls.Add(lcTitleDescription)
        Controls.Add(rbProductIxrotixEDR)
        Controls.Add(rbProductFullEndpointSecurity)
        Controls.Add(LabelControl1)
        Controls.Add(lcPackageProductStep)
        Name = "ucProductSelect"
        Padding = New Padding(5)
        Size = New Size(500, 400)
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcTitleDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rbProductIxrotixEDR As RadioButton
    Friend WithEvents rbProductFullEndpointSecurity As RadioButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcPackageProductStep As DevExpress.XtraEditors.LabelControl
End Class
