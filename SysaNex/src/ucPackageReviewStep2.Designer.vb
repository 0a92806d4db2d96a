<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPackageReviewStep2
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
        Me.lcPackageStep = New DevExpress.XtraEditors.LabelControl()
        Me.lcTitleSettings = New DevExpress.XtraEditors.LabelControl()
        Me.lcSetUninstallPassword = New DevExpress.XtraEditors.LabelControl()
        Me.ceSetUninstallpassword = New SysaNex.ToggleSwitch()
        Me.lcPasswordRequirements = New DevExpress.XtraEditors.LabelControl()
        Me.teUninstallPasswordConfirm = New DevExpress.XtraEditors.TextEdit()
        Me.teUninstallPassword = New DevExpress.XtraEditors.TextEdit()
        Me.lcConfirmPassword = New DevExpress.XtraEditors.LabelControl()
        Me.lcPassword = New DevExpress.XtraEditors.LabelControl()
        Me.lcTitleDescription = New DevExpress.XtraEditors.LabelControl()
        Me.lcTitleDeployer = New DevExpress.XtraEditors.LabelControl()
        Me.lcUseProxy = New DevExpress.XtraEditors.LabelControl()
        Me.tsUseProxy = New SysaNex.ToggleSwitch()
        Me.lcDeployer = New DevExpress.XtraEditors.LabelControl()
        Me.lueDeployer = New DevExpress.XtraEditors.LookUpEdit()
        Me.lcProxyServer = New DevExpress.XtraEditors.LabelControl()
        Me.lcProxyPort = New DevExpress.XtraEditors.LabelControl()
        Me.lcProxyUsername = New DevExpress.XtraEditors.LabelControl()
        Me.lcProxyPassword = New DevExpress.XtraEditors.LabelControl()
        Me.teProxyServer = New DevExpress.XtraEditors.TextEdit()
        Me.teProxyPort = New DevExpress.XtraEditors.TextEdit()
        Me.teProxyUsername = New DevExpress.XtraEditors.TextEdit()
        Me.teProxyPassword = New DevExpress.XtraEditors.TextEdit()
        CType(Me.teUninstallPasswordConfirm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teUninstallPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueDeployer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teProxyServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teProxyPort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teProxyUsername.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teProxyPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lcTitle
        '
        Me.lcTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcTitle.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitle.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcTitle.LineColor = System.Drawing.Color.DarkGray
        Me.lcTitle.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.lcTitle.LineVisible = True
        Me.lcTitle.Location = New System.Drawing.Point(8, 9)
        Me.lcTitle.LookAndFeel.SkinName = "Office 2013"
        Me.lcTitle.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lcTitle.Name = "lcTitle"
        Me.lcTitle.Size = New System.Drawing.Size(479, 21)
        Me.lcTitle.TabIndex = 70
        Me.lcTitle.Text = "Installation Package"
        '
        'lcPackageStep
        '
        Me.lcPackageStep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcPackageStep.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lcPackageStep.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lcPackageStep.Enabled = False
        Me.lcPackageStep.Location = New System.Drawing.Point(418, 11)
        Me.lcPackageStep.Name = "lcPackageStep"
        Me.lcPackageStep.Size = New System.Drawing.Size(69, 16)
        Me.lcPackageStep.TabIndex = 121
        Me.lcPackageStep.Tag = ""
        Me.lcPackageStep.Text = "Part 6 of 7"
        '
        'lcTitleSettings
        '
        Me.lcTitleSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcTitleSettings.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitleSettings.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcTitleSettings.LineColor = System.Drawing.Color.DarkGray
        Me.lcTitleSettings.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.lcTitleSettings.LineVisible = True
        Me.lcTitleSettings.Location = New System.Drawing.Point(8, 313)
        Me.lcTitleSettings.LookAndFeel.SkinName = "Office 2013"
        Me.lcTitleSettings.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lcTitleSettings.Name = "lcTitleSettings"
        Me.lcTitleSettings.Size = New System.Drawing.Size(484, 21)
        Me.lcTitleSettings.TabIndex = 129
        Me.lcTitleSettings.Text = "Settings"
        '
        'lcSetUninstallPassword
        '
        Me.lcSetUninstallPassword.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcSetUninstallPassword.Location = New System.Drawing.Point(54, 341)
        Me.lcSetUninstallPassword.Name = "lcSetUninstallPassword"
        Me.lcSetUninstallPassword.Size = New System.Drawing.Size(129, 16)
        Me.lcSetUninstallPassword.TabIndex = 128
        Me.lcSetUninstallPassword.Tag = "packageOption"
        Me.lcSetUninstallPassword.Text = "Set uninstall password"
        '
        'ceSetUninstallpassword
        '
        Me.ceSetUninstallpassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.ceSetUninstallpassword.Location = New System.Drawing.Point(8, 340)
        Me.ceSetUninstallpassword.Name = "ceSetUninstallpassword"
        Me.ceSetUninstallpassword.Padding = New System.Windows.Forms.Padding(6)
        Me.ceSetUninstallpassword.Size = New System.Drawing.Size(40, 20)
        Me.ceSetUninstallpassword.TabIndex = 127
        Me.ceSetUninstallpassword.Tag = "packageOption"
        Me.ceSetUninstallpassword.Text = "Remove Competitors"
        Me.ceSetUninstallpassword.UseVisualStyleBackColor = True
        '
        'lcPasswordRequirements
        '
        Me.lcPasswordRequirements.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcPasswordRequirements.Appearance.ForeColor = System.Drawing.Color.DarkOrange
        Me.lcPasswordRequirements.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lcPasswordRequirements.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lcPasswordRequirements.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcPasswordRequirements.Enabled = False
        Me.lcPasswordRequirements.Location = New System.Drawing.Point(8, 433)
        Me.lcPasswordRequirements.Name = "lcPasswordRequirements"
        Me.lcPasswordRequirements.Size = New System.Drawing.Size(440, 50)
        Me.lcPasswordRequirements.TabIndex = 122
        Me.lcPasswordRequirements.Tag = "password"
        Me.lcPasswordRequirements.Text = "The password must contain at least six characters and comply with the following c" & _
    "omplexity: at least one digit, one upper case, one lower case and one special ch" & _
    "aracter."
        '
        'teUninstallPasswordConfirm
        '
        Me.teUninstallPasswordConfirm.EditValue = ""
        Me.teUninstallPasswordConfirm.Enabled = False
        Me.teUninstallPasswordConfirm.Location = New System.Drawing.Point(130, 403)
        Me.teUninstallPasswordConfirm.Name = "teUninstallPasswordConfirm"
        Me.teUninstallPasswordConfirm.Properties.HideSelection = False
        Me.teUninstallPasswordConfirm.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.teUninstallPasswordConfirm.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.teUninstallPasswordConfirm.Properties.NullText = "Confirm Password"
        Me.teUninstallPasswordConfirm.Properties.NullValuePrompt = "Confirm Password"
        Me.teUninstallPasswordConfirm.Properties.NullValuePromptShowForEmptyValue = True
        Me.teUninstallPasswordConfirm.Properties.ShowNullValuePromptWhenFocused = True
        Me.teUninstallPasswordConfirm.Properties.UseSystemPasswordChar = True
        Me.teUninstallPasswordConfirm.Size = New System.Drawing.Size(273, 20)
        Me.teUninstallPasswordConfirm.TabIndex = 126
        Me.teUninstallPasswordConfirm.Tag = "password"
        '
        'teUninstallPassword
        '
        Me.teUninstallPassword.EditValue = ""
        Me.teUninstallPassword.Enabled = False
        Me.teUninstallPassword.Location = New System.Drawing.Point(130, 374)
        Me.teUninstallPassword.Name = "teUninstallPassword"
        Me.teUninstallPassword.Properties.HideSelection = False
        Me.teUninstallPassword.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.teUninstallPassword.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.teUninstallPassword.Properties.NullText = "Enter Password"
        Me.teUninstallPassword.Properties.NullValuePrompt = "Enter Password"
        Me.teUninstallPassword.Properties.NullValuePromptShowForEmptyValue = True
        Me.teUninstallPassword.Properties.ShowNullValuePromptWhenFocused = True
        Me.teUninstallPassword.Properties.UseSystemPasswordChar = True
        Me.teUninstallPassword.Size = New System.Drawing.Size(273, 20)
        Me.teUninstallPassword.TabIndex = 123
        Me.teUninstallPassword.Tag = "password"
        '
        'lcConfirmPassword
        '
        Me.lcConfirmPassword.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcConfirmPassword.Enabled = False
        Me.lcConfirmPassword.Location = New System.Drawing.Point(8, 404)
        Me.lcConfirmPassword.Name = "lcConfirmPassword"
        Me.lcConfirmPassword.Size = New System.Drawing.Size(109, 16)
        Me.lcConfirmPassword.TabIndex = 125
        Me.lcConfirmPassword.Tag = "password"
        Me.lcConfirmPassword.Text = "Confirm password:"
        '
        'lcPassword
        '
        Me.lcPassword.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcPassword.Enabled = False
        Me.lcPassword.Location = New System.Drawing.Point(8, 378)
        Me.lcPassword.Name = "lcPassword"
        Me.lcPassword.Size = New System.Drawing.Size(60, 16)
        Me.lcPassword.TabIndex = 124
        Me.lcPassword.Tag = "password"
        Me.lcPassword.Text = "Password:"
        '
        'lcTitleDescription
        '
        Me.lcTitleDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcTitleDescription.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitleDescription.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lcTitleDescription.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lcTitleDescription.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcTitleDescription.Location = New System.Drawing.Point(8, 36)
        Me.lcTitleDescription.Name = "lcTitleDescription"
        Me.lcTitleDescription.Size = New System.Drawing.Size(484, 25)
        Me.lcTitleDescription.TabIndex = 130
        Me.lcTitleDescription.Text = "Set your preferences for installing and updating the Ixrotix security agent."
        '
        'lcTitleDeployer
        '
        Me.lcTitleDeployer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lcTitleDeployer.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitleDeployer.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lcTitleDeployer.LineColor = System.Drawing.Color.DarkGray
        Me.lcTitleDeployer.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.lcTitleDeployer.LineVisible = True
        Me.lcTitleDeployer.Location = New System.Drawing.Point(8, 79)
        Me.lcTitleDeployer.LookAndFeel.SkinName = "Office 2013"
        Me.lcTitleDeployer.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lcTitleDeployer.Name = "lcTitleDeployer"
        Me.lcTitleDeployer.Size = New System.Drawing.Size(484, 21)
        Me.lcTitleDeployer.TabIndex = 131
        Me.lcTitleDeployer.Text = "Deployer"
        '
        'lcUseProxy
        '
        Me.lcUseProxy.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcUseProxy.Location = New System.Drawing.Point(54, 151)
        Me.lcUseProxy.Name = "lcUseProxy"
        Me.lcUseProxy.Size = New System.Drawing.Size(166, 16)
        Me.lcUseProxy.TabIndex = 134
        Me.lcUseProxy.Tag = "packageOption"
        Me.lcUseProxy.Text = "Use proxy for communication"
        '
        'tsUseProxy
        '
        Me.tsUseProxy.Cursor = System.Windows.Forms.Cursors.Default
        Me.tsUseProxy.Location = New System.Drawing.Point(8, 150)
        Me.tsUseProxy.Name = "tsUseProxy"
        Me.tsUseProxy.Padding = New System.Windows.Forms.Padding(6)
        Me.tsUseProxy.Size = New System.Drawing.Size(40, 20)
        Me.tsUseProxy.TabIndex = 133
        Me.tsUseProxy.Tag = "packageOption"
        Me.tsUseProxy.Text = "Remove Competitors"
        Me.tsUseProxy.UseVisualStyleBackColor = True
        '
        'lcDeployer
        '
        Me.lcDeployer.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcDeployer.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lcDeployer.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lcDeployer.Location = New System.Drawing.Point(8, 109)
        Me.lcDeployer.Name = "lcDeployer"
        Me.lcDeployer.Size = New System.Drawing.Size(61, 16)
        Me.lcDeployer.TabIndex = 135
        Me.lcDeployer.Tag = "packageOption"
        Me.lcDeployer.Text = "Connect to"
        '
        'lueDeployer
        '
        Me.lueDeployer.EditValue = CType(1S, Short)
        Me.lueDeployer.Location = New System.Drawing.Point(130, 106)
        Me.lueDeployer.Name = "lueDeployer"
        Me.lueDeployer.Properties.AllowFocused = False
        Me.lueDeployer.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueDeployer.Properties.Appearance.Options.UseFont = True
        Me.lueDeployer.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lueDeployer.Properties.AppearanceDropDown.Options.UseFont = True
        Me.lueDeployer.Properties.AutoHeight = False
        Me.lueDeployer.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueDeployer.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("deployerId", "deployerId", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("deployer", "Deployer")})
        Me.lueDeployer.Properties.DropDownRows = 15
        Me.lueDeployer.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.lueDeployer.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lueDeployer.Properties.NullText = "No Deployer Selected"
        Me.lueDeployer.Properties.NullValuePrompt = "No Deployer Selected"
        Me.lueDeployer.Properties.NullValuePromptShowForEmptyValue = True
        Me.lueDeployer.Properties.PopupSizeable = False
        Me.lueDeployer.Properties.ShowFooter = False
        Me.lueDeployer.Properties.ShowHeader = False
        Me.lueDeployer.Size = New System.Drawing.Size(273, 25)
        Me.lueDeployer.TabIndex = 136
        Me.lueDeployer.Tag = "packageOption"
        '
        'lcProxyServer
        '
        Me.lcProxyServer.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcProxyServer.Enabled = False
        Me.lcProxyServer.Location = New System.Drawing.Point(8, 191)
        Me.lcProxyServer.Name = "lcProxyServer"
        Me.lcProxyServer.Size = New System.Drawing.Size(78, 16)
        Me.lcProxyServer.TabIndex = 137
        Me.lcProxyServer.Tag = "proxy"
        Me.lcProxyServer.Text = "Proxy Server:"
        '
        'lcProxyPort
        '
        Me.lcProxyPort.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcProxyPort.Enabled = False
        Me.lcProxyPort.Location = New System.Drawing.Point(8, 217)
        Me.lcProxyPort.Name = "lcProxyPort"
        Me.lcProxyPort.Size = New System.Drawing.Size(63, 16)
        Me.lcProxyPort.TabIndex = 138
        Me.lcProxyPort.Tag = "proxy"
        Me.lcProxyPort.Text = "Proxy Port:"
        '
        'lcProxyUsername
        '
        Me.lcProxyUsername.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcProxyUsername.Enabled = False
        Me.lcProxyUsername.Location = New System.Drawing.Point(8, 243)
        Me.lcProxyUsername.Name = "lcProxyUsername"
        Me.lcProxyUsername.Size = New System.Drawing.Size(98, 16)
        Me.lcProxyUsername.TabIndex = 139
        Me.lcProxyUsername.Tag = "proxy"
        Me.lcProxyUsername.Text = "Proxy Username:"
        '
        'lcProxyPassword
        '
        Me.lcProxyPassword.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lcProxyPassword.Enabled = False
        Me.lcProxyPassword.Location = New System.Drawing.Point(8, 269)
        Me.lcProxyPassword.Name = "lcProxyPassword"
        Me.lcProxyPassword.Size = New System.Drawing.Size(95, 16)
        Me.lcProxyPassword.TabIndex = 140
        Me.lcProxyPassword.Tag = "proxy"
        Me.lcProxyPassword.Text = "Proxy Password:"
        '
        'teProxyServer
        '
        Me.teProxyServer.EditValue = ""
        Me.teProxyServer.Enabled = False
        Me.teProxyServer.Location = New System.Drawing.Point(130, 190)
        Me.teProxyServer.Name = "teProxyServer"
        Me.teProxyServer.Properties.HideSelection = False
        Me.teProxyServer.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.teProxyServer.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.teProxyServer.Properties.ShowNullValuePromptWhenFocused = True
        Me.teProxyServer.Size = New System.Drawing.Size(273, 20)
        Me.teProxyServer.TabIndex = 141
        Me.teProxyServer.Tag = "proxy"
        '
        'teProxyPort
        '
        Me.teProxyPort.EditValue = ""
        Me.teProxyPort.Enabled = False
        Me.teProxyPort.Location = New System.Drawing.Point(130, 216)
        Me.teProxyPort.Name = "teProxyPort"
        Me.teProxyPort.Properties.HideSelection = False
        Me.teProxyPort.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.teProxyPort.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.teProxyPort.Properties.Mask.EditMask = "([1-9]|[1-5]?[0-9]{2,4}|6[0-4][0-9]{3}|65[0-4][0-9]{2}|655[0-2][0-9]|6553[0-5])"
        Me.teProxyPort.Properties.Mask.IgnoreMaskBlank = False
        Me.teProxyPort.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.teProxyPort.Properties.Mask.ShowPlaceHolders = False
        Me.teProxyPort.Properties.ShowNullValuePromptWhenFocused = True
        Me.teProxyPort.Size = New System.Drawing.Size(273, 20)
        Me.teProxyPort.TabIndex = 142
        Me.teProxyPort.Tag = "proxy"
        '
        'teProxyUsername
        '
        Me.teProxyUsername.EditValue = ""
        Me.teProxyUsername.Enabled = False
        Me.teProxyUsername.Location = New System.Drawing.Point(130, 242)
        Me.teProxyUsername.Name = "teProxyUsername"
        Me.teProxyUsername.Properties.HideSelection = False
        Me.teProxyUsername.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.teProxyUsername.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.teProxyUsername.Properties.ShowNullValuePromptWhenFocused = True
        Me.teProxyUsername.Size = New System.Drawing.Size(273, 20)
        Me.teProxyUsername.TabIndex = 143
        Me.teProxyUsername.Tag = "proxy"
        '
        'teProxyPassword
        '
        Me.teProxyPassword.EditValue = ""
        Me.teProxyPassword.Enabled = False
        Me.teProxyPassword.Location = New System.Drawing.Point(130, 268)
        Me.teProxyPassword.Name = "teProxyPassword"
        Me.teProxyPassword.Properties.HideSelection = False
        Me.teProxyPassword.Properties.LookAndFeel.SkinName = "Office 2013"
        Me.teProxyPassword.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.teProxyPassword.Properties.ShowNullValuePromptWhenFocused = True
        Me.teProxyPassword.Properties.UseSystemPasswordChar = True
        Me.teProxyPassword.Size = New System.Drawing.Size(273, 20)
        Me.teProxyPassword.TabIndex = 144
        Me.teProxyPassword.Tag = "proxy"
        '
        'ucPackageReviewStep2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.teProxyPassword)
        Me.Controls.Add(Me.teProxyUsername)
        Me.Controls.Add(Me.teProxyPort)
        Me.Controls.Add(Me.teProxyServer)
        Me.Controls.Add(Me.lcProxyPassword)
        Me.Controls.Add(Me.lcProxyUsername)
        Me.Controls.Add(Me.lcProxyPort)
        Me.Controls.Add(Me.lcProxyServer)
        Me.Controls.Add(Me.lueDeployer)
        Me.Controls.Add(Me.lcDeployer)
        Me.Controls.Add(Me.lcUseProxy)
        Me.Controls.Add(Me.tsUseProxy)
        Me.Controls.Add(Me.lcTitleDeployer)
        Me.Controls.Add(Me.lcTitleDescription)
        Me.Controls.Add(Me.lcTitleSettings)
        Me.Controls.Add(Me.lcSetUninstallPassword)
        Me.Controls.Add(Me.ceSetUninstallpassword)
        Me.Controls.Add(Me.lcPasswordRequirements)
        Me.Controls.Add(Me.teUninstallPasswordConfirm)
        Me.Controls.Add(Me.teUninstallPassword)
        Me.Controls.Add(Me.lcConfirmPassword)
        Me.Controls.Add(Me.lcPassword)
        Me.Controls.Add(Me.lcPackageStep)
        Me.Controls.Add(Me.lcTitle)
        Me.Name = "ucPackageReviewStep2"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(500, 494)
        CType(Me.teUninstallPasswordConfirm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teUninstallPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueDeployer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teProxyServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teProxyPort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teProxyUsername.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teProxyPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lcTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcPackageStep As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcTitleSettings As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcSetUninstallPassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ceSetUninstallpassword As ToggleSwitch
    Friend WithEvents lcPasswordRequirements As DevExpress.XtraEditors.LabelControl
    Friend WithEvents teUninstallPasswordConfirm As DevExpress.XtraEditors.TextEdit
    Friend WithEvents teUninstallPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lcConfirmPassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcPassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcTitleDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcTitleDeployer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcUseProxy As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tsUseProxy As ToggleSwitch
    Friend WithEvents lcDeployer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lueDeployer As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lcProxyServer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcProxyPort As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcProxyUsername As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcProxyPassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents teProxyServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents teProxyPort As DevExpress.XtraEditors.TextEdit
    Friend WithEvents teProxyUsername As DevExpress.XtraEditors.TextEdit
    Friend WithEvents teProxyPassword As DevExpress.XtraEditors.TextEdit
End Class
