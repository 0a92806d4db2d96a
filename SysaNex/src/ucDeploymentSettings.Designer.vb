<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDeploymentSettings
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
        Me.lcTitle = New DevExpress.XtraEditors.LabelControl()
        Me.BDC = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.lcTitleDescription = New DevExpress.XtraEditors.LabelControl()
        Me.CE_AutoDeployLinux = New DevExpress.XtraEditors.CheckEdit()
        Me.CE_AutoDeployMacOS = New DevExpress.XtraEditors.CheckEdit()
        Me.CE_AutoDeployWorkstation = New DevExpress.XtraEditors.CheckEdit()
        Me.CE_AutoDeployServer = New DevExpress.XtraEditors.CheckEdit()
        Me.lcPackageStep = New DevExpress.XtraEditors.LabelControl()
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_AutoDeployLinux.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_AutoDeployMacOS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_AutoDeployWorkstation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_AutoDeployServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lcTitle.Size = New System.Drawing.Size(300, 21)
        Me.lcTitle.TabIndex = 72
        Me.lcTitle.Text = "Automatic Deployment"
        '
        'lcPackageStep
        '
        Me.lcPackageStep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcPackageStep.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lcPackageStep.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lcPackageStep.Enabled = False
        Me.lcPackageStep.Location = New System.Drawing.Point(423, 9)
        Me.lcPackageStep.Name = "lcPackageStep"
        Me.lcPackageStep.Size = New System.Drawing.Size(69, 16)
        Me.lcPackageStep.TabIndex = 120
        Me.lcPackageStep.Tag = ""
        Me.lcPackageStep.Text = "Part 7 of 8"
        '
        'BDC
        '
        Me.BDC.LookAndFeel.SkinName = "Office 2019 White"
        Me.BDC.LookAndFeel.UseDefaultLookAndFeel = False
        Me.BDC.PropertiesBar.AllowLinkLighting = False
        Me.BDC.PropertiesBar.DrawMenuRightIndent = False
        Me.BDC.PropertiesBar.DrawMenuSideStrip = False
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
        Me.lcTitleDescription.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcTitleDescription.Location = New System.Drawing.Point(8, 36)
        Me.lcTitleDescription.Name = "lcTitleDescription"
        Me.lcTitleDescription.Size = New System.Drawing.Size(479, 48)
        Me.lcTitleDescription.TabIndex = 159
        Me.lcTitleDescription.Text = "Configure deployment options for Ixrotix security agents in the newly created" &
    " companies."
        '
        'CE_AutoDeployLinux
        '
        Me.CE_AutoDeployLinux.Location = New System.Drawing.Point(8, 161)
        Me.CE_AutoDeployLinux.Name = "CE_AutoDeployLinux"
        Me.CE_AutoDeployLinux.Properties.AllowFocused = False
        Me.CE_AutoDeployLinux.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CE_AutoDeployLinux.Properties.Appearance.Options.UseFont = True
        Me.CE_AutoDeployLinux.Properties.Caption = "Enable for Linux"
        Me.CE_AutoDeployLinux.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.CE_AutoDeployLinux.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CE_AutoDeployLinux.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_AutoDeployLinux.Properties.ValueChecked = 1
        Me.CE_AutoDeployLinux.Properties.ValueUnchecked = 0
        Me.CE_AutoDeployLinux.Size = New System.Drawing.Size(213, 20)
        Me.CE_AutoDeployLinux.TabIndex = 163
        '
        'CE_AutoDeployMacOS
        '
        Me.CE_AutoDeployMacOS.Location = New System.Drawing.Point(8, 135)
        Me.CE_AutoDeployMacOS.Name = "CE_AutoDeployMacOS"
        Me.CE_AutoDeployMacOS.Properties.AllowFocused = False
        Me.CE_AutoDeployMacOS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CE_AutoDeployMacOS.Properties.Appearance.Options.UseFont = True
        Me.CE_AutoDeployMacOS.Properties.Caption = "Enable for Mac OS"
        Me.CE_AutoDeployMacOS.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.CE_AutoDeployMacOS.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CE_AutoDeployMacOS.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_AutoDeployMacOS.Properties.ValueChecked = 1
        Me.CE_AutoDeployMacOS.Properties.ValueUnchecked = 0
        Me.CE_AutoDeployMacOS.Size = New System.Drawing.Size(213, 20)
        Me.CE_AutoDeployMacOS.TabIndex = 162
        '
        'CE_AutoDeployWorkstation
        '
        Me.CE_AutoDeployWorkstation.Location = New System.Drawing.Point(8, 83)
        Me.CE_AutoDeployWorkstation.Name = "CE_AutoDeployWorkstation"
        Me.CE_AutoDeployWorkstation.Properties.AllowFocused = False
        Me.CE_AutoDeployWorkstation.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CE_AutoDeployWorkstation.Properties.Appearance.Options.UseFont = True
        Me.CE_AutoDeployWorkstation.Properties.Caption = "Enable for Windows Workstations"
        Me.CE_AutoDeployWorkstation.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.CE_AutoDeployWorkstation.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CE_AutoDeployWorkstation.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_AutoDeployWorkstation.Properties.ValueChecked = 1
        Me.CE_AutoDeployWorkstation.Properties.ValueUnchecked = 0
        Me.CE_AutoDeployWorkstation.Size = New System.Drawing.Size(213, 20)
        Me.CE_AutoDeployWorkstation.TabIndex = 160
        '
        'CE_AutoDeployServer
        '
        Me.CE_AutoDeployServer.Location = New System.Drawing.Point(8, 109)
        Me.CE_AutoDeployServer.Name = "CE_AutoDeployServer"
        Me.CE_AutoDeployServer.Properties.AllowFocused = False
        Me.CE_AutoDeployServer.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CE_AutoDeployServer.Properties.Appearance.Options.UseFont = True
        Me.CE_AutoDeployServer.Properties.Caption = "Enable for Windows Servers"
        Me.CE_AutoDeployServer.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.CE_AutoDeployServer.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CE_AutoDeployServer.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_AutoDeployServer.Properties.ValueChecked = 1
        Me.CE_AutoDeployServer.Properties.ValueUnchecked = 0
        Me.CE_AutoDeployServer.Size = New System.Drawing.Size(213, 20)
        Me.CE_AutoDeployServer.TabIndex = 161
        '
        'ucDeploymentSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.CE_AutoDeployLinux)
        Me.Controls.Add(Me.CE_AutoDeployMacOS)
        Me.Controls.Add(Me.CE_AutoDeployWorkstation)
        Me.Controls.Add(Me.CE_AutoDeployServer)
        Me.Controls.Add(Me.lcTitleDescription)
        Me.Controls.Add(Me.lcTitle)
        Me.Controls.Add(Me.lcPackageStep)
        Me.Name = "ucDeploymentSettings"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(500, 225)
        CType(Me.BDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_AutoDeployLinux.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_AutoDeployMacOS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_AutoDeployWorkstation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_AutoDeployServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lcTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BDC As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents lcTitleDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CE_AutoDeployLinux As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_AutoDeployMacOS As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_AutoDeployWorkstation As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_AutoDeployServer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lcPackageStep As DevExpress.XtraEditors.LabelControl
End Class
