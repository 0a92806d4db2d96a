' A wizard step that loads the default package settings into a deployer lookup and
' uninstall-password editors, then sets which controls are enabled and which step label is shown.
' The constructor stores the host, configure type, product type, add-ons, license info and sync
' type. The Load handler uses them after LoadDefaultPackageSettings has run. The defaults come
' either from PackageDefaultsService or from a JSON string deserialized into a Create object.
' _bLoadSettingsComplete stays False while loading, so the checkbox handlers ignore the change
' events that loading raises. Password editors are tinted LavenderBlush when a value fails
' validation or the two entries differ.
Imports System.Web.Script.Serialization
Imports SysaNex.PackageDetails

Public Class ucPackageReviewStep2
    ''' <summary>
    ''' Defaults to UNDEFINED, which the Load handler treats like SyncWithPolicy by disabling the
    ''' proxy and password controls.
    ''' </summary>
    Public Property ConfigureTypes As ConfigureTypes = ConfigureTypes.UNDEFINED

    Public defaultPackage As Create
    ''' <summary>
    ''' Only set on the non-unified branch of LoadDefaultPackageSettings; on the service branch it
    ''' keeps its earlier value.
    ''' </summary>
    Public defaultPackageJSON As [String] = Nothing
    ''' <summary>
    ''' Guards the two CheckedChanged handlers so that changes made while settings load do not clear
    ''' fields or change enabled state.
    ''' </summary>
    Dim _bLoadSettingsComplete As Boolean = False
    Private ReadOnly _packageDefaultsService As PackageDefaultsService


    ''' <summary>
    ''' Sizes the parent form to fit the password requirements item plus 50 pixels, with 425 as the
    ''' minimum. For example, Y=400 and Height=30 give 480, which is used; Y=300 and Height=30 give
    ''' 380, so 425 is used. ParentForm must be set.
    ''' </summary>
    Public Sub AdjustHeight()
        Dim _iHeight As Integer = lcPasswordRequirements.Location.Y + lcPasswordRequirements.Height + 50
        If _iHeight > 425 Then
            Me.ParentForm.Height = _iHeight
        Else
            Me.ParentForm.Height = 425
        End If
    End Sub

    Private Sub LoadDefaultPackageSettings()
        ' Cleared first so that setting CheckState below does not run the checkbox handler's
        ' clearing logic.
        _bLoadSettingsComplete = False
        Dim _dtData As New DataTable()

        _dtData.Columns.Add("deployerId", GetType(Integer))
        _dtData.Columns.Add("deployer", GetType(String))

        _dtData.Rows.Add(DeploymentTypes.IxrotixCloud, "Ixrotix Cloud")

        lueDeployer.Properties.DataSource = _dtData
        lueDeployer.Properties.DisplayMember = "deployer"
        lueDeployer.Properties.ValueMember = "deployerId"

        ' The drop-down shows one row per deployer, up to 10; with the single row added here it
        ' shows 1.
        If _dtData.Rows.Count < 10 Then
            lueDeployer.Properties.DropDownRows = _dtData.Rows.Count
        Else
            lueDeployer.Properties.DropDownRows = 10
        End If

        '/// get and set package defaults ///
        Dim _oSerializer As New JavaScriptSerializer()
        ' Under RMM unification the defaults come from the service; otherwise they come from a
        ' JSON string fetched through the host and deserialized.
        If IntegrationStatusService.IsRmmUnificationRegistrationActive(Me._objHost) Then
            defaultPackage = _packageDefaultsService.GetPackageDefaults()
        Else
            '/// get the Ixrotix package default JSON value ///
            defaultPackageJSON = _getDEFAULTPACKAGE(Me._objHost)
            '/// convert package JSON string to object ///
            defaultPackage = _oSerializer.Deserialize(Of Create)(defaultPackageJSON)
        End If

        ' The same key as the only row added above, so the lookup shows "Ixrotix Cloud".
        lueDeployer.EditValue = DeploymentTypes.IxrotixCloud

        ' If uninstallPassword is Nothing, neither branch runs, so the checkbox and editors keep
        ' their designer state. A non-null empty string unchecks the box and clears both editors.
        If defaultPackage.settings.uninstallPassword IsNot Nothing Then
            If defaultPackage.settings.uninstallPassword.Length > 0 Then
                ' Setting EditValue on the next lines raises the unguarded EditValueChanged
                ' handlers, which colour the editors by validation and match.
                ceSetUninstallpassword.CheckState = CheckState.Checked
                teUninstallPassword.EditValue = defaultPackage.settings.uninstallPassword
                teUninstallPasswordConfirm.EditValue = defaultPackage.settings.uninstallPassword
            Else
                ceSetUninstallpassword.CheckState = CheckState.Unchecked
                teUninstallPassword.EditValue = Nothing
                teUninstallPasswordConfirm.EditValue = Nothing
            End If
        End If

        ' From here on, checkbox changes enable and disable controls and clear fields.
        _bLoadSettingsComplete = True
    End Sub

    Private _objHost As LabTech.Interfaces.IControlCenter6
    Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter, _configureTypes As ConfigureTypes, _productType As ProductTypes, _selectedAddons As licenseSubscription, _licenseInfo As SysaNex.BridaTix_API_Response_getLicenseInfo, _syncType As FrmCompanySync.SyncTypes)
        InitializeComponent()
        ' CType throws InvalidCastException if the host does not implement IControlCenter6. The
        ' Load logic reads this field, while the service below receives the original host.
        Me._objHost = CType(host, LabTech.Interfaces.IControlCenter6)
        Me.ConfigureTypes = _configureTypes
        Me._productType = _productType
        Me._selectedAddons = _selectedAddons
        Me._syncType = _syncType
        Me._licenseInfo = _licenseInfo
        Me._packageDefaultsService = New PackageDefaultsService(host)
    End Sub

    Private _productType As ProductTypes
    Private _syncType As FrmCompanySync.SyncTypes
    Private _selectedAddons As licenseSubscription
    Private _licenseInfo As BridaTix_API_Response_getLicenseInfo
    ''' <summary>
    ''' Any exception, including one from LoadDefaultPackageSettings, is logged and skips the
    ''' remaining enable and label steps. The finish message is always logged.
    ''' </summary>
    Private Sub ucPackageReviewOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Functions.LogEvent("DEBUG-ALL: START ucPackageReviewStep2.loadDefaultPackageSettings")
            LoadDefaultPackageSettings()

            ' Controls grouped under "packageOption" are enabled only for UseCustomPackage.
            SetEnabledState(Me.Controls, "packageOption", Me.ConfigureTypes.Equals(ConfigureTypes.UseCustomPackage))

            ' UNDEFINED and SyncWithPolicy apply the same lockdown: the controls found by the
            ' proxy server's tag and all four password items are disabled.
            If Me.ConfigureTypes = ConfigureTypes.UNDEFINED Then
                SetEnabledState(Me.Controls, teProxyServer.Tag, False)

                lcPassword.Enabled = False
                lcConfirmPassword.Enabled = False
                teUninstallPassword.Enabled = False
                teUninstallPasswordConfirm.Enabled = False
            End If

            If Me.ConfigureTypes = ConfigureTypes.UseCustomPackage Then
                ' For a custom package, the password group follows the checkbox as loaded from the
                ' defaults.
                SetEnabledState(Me.Controls, teUninstallPassword.Tag, ceSetUninstallpassword.Checked)

            End If

            If Me.ConfigureTypes = ConfigureTypes.SyncWithPolicy Then
                SetEnabledState(Me.Controls, teProxyServer.Tag, False)

                lcPassword.Enabled = False
                lcConfirmPassword.Enabled = False
                teUninstallPassword.Enabled = False
                teUninstallPasswordConfirm.Enabled = False
            End If

            ' The label's total grows by one for the add-on and by one for CreateCompany. Having
            ' more than one additional product type adds one to both position and total. For
            ' example, BEST with the add-on, CreateCompany and two additional types gives "Part 6
            ' of 8"; without the property or with one type it gives "Part 5 of 7". Other product
            ' types leave the label unchanged.
            Select Case _productType
                Case ProductTypes.BEST

                    If _selectedAddons.manageEventCorrelator Then
                        If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then
                            ' The property is checked before Count is read, so a license result
                            ' without additionalProductTypes falls back to the lower numbering.
                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageStep.Text = "Part 6 of 8"
                                Else
                                    lcPackageStep.Text = "Part 5 of 7"
                                End If
                            Else
                                lcPackageStep.Text = "Part 5 of 7"
                            End If

                        Else
                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageStep.Text = "Part 6 of 7"
                                Else
                                    lcPackageStep.Text = "Part 5 of 6"
                                End If
                            Else
                                lcPackageStep.Text = "Part 5 of 6"
                            End If

                        End If
                    Else
                        If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then
                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageStep.Text = "Part 6 of 7"
                                Else
                                    lcPackageStep.Text = "Part 5 of 6"
                                End If
                            Else
                                lcPackageStep.Text = "Part 5 of 6"
                            End If
                        Else
                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageStep.Text = "Part 6 of 6"
                                Else
                                    lcPackageStep.Text = "Part 5 of 5"
                                End If
                            Else
                                lcPackageStep.Text = "Part 5 of 5"
                            End If
                        End If
                    End If
                ' EDR uses the same rule as BEST without the add-on, but with the position one
                ' lower, for example "Part 4 of 5" for a non-create sync with no extra types.
                Case ProductTypes.EDR
                    If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then
                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                lcPackageStep.Text = "Part 5 of 7"
                            Else
                                lcPackageStep.Text = "Part 4 of 6"
                            End If
                        Else
                            lcPackageStep.Text = "Part 4 of 6"
                        End If
                    Else
                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                lcPackageStep.Text = "Part 5 of 6"
                            Else
                                lcPackageStep.Text = "Part 4 of 5"
                            End If
                        Else
                            lcPackageStep.Text = "Part 4 of 5"
                        End If
                    End If
            End Select
        Catch ex As Exception
            Functions.LogEvent("DEBUG: Exception in ucPackageReviewStep2.loadDefaultPackageSettings")
            Functions.LogEvent("DEBUG: " & ex.Message)
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH ucPackageReviewStep2.loadDefaultPackageSettings")
        End Try
    End Sub
    
    ''' <summary>
    ''' After loading, the proxy group follows the toggle. Turning it off clears server, port,
    ''' username and password and removes any validation tint.
    ''' </summary>
    Private Sub tsUseProxy_CheckedChanged(sender As Object, e As EventArgs) Handles tsUseProxy.CheckedChanged
        If _bLoadSettingsComplete Then
            SetEnabledState(Me.Controls, lcProxyServer.Tag, tsUseProxy.Checked)

            If tsUseProxy.CheckState = CheckState.Unchecked Then
                teProxyServer.EditValue = Nothing
                teProxyPort.EditValue = Nothing
                teProxyUsername.EditValue = Nothing
                teProxyPassword.EditValue = Nothing
                teProxyServer.ResetBackColor()
                teProxyPort.ResetBackColor()
                teProxyUsername.ResetBackColor()
                teProxyPassword.ResetBackColor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the uninstall password. Unchecking clears both entries and their tints, so
    ''' no stale password remains once the feature is turned off.
    ''' </summary>
    Private Sub ceSetUninstallpassword_CheckedChanged(sender As Object, e As EventArgs) Handles ceSetUninstallpassword.CheckedChanged
        If _bLoadSettingsComplete Then
            SetEnabledState(Me.Controls, teUninstallPassword.Tag, ceSetUninstallpassword.Checked)

            If ceSetUninstallpassword.CheckState = CheckState.Unchecked Then
                teUninstallPassword.EditValue = Nothing
                teUninstallPasswordConfirm.EditValue = Nothing
                teUninstallPassword.ResetBackColor()
                teUninstallPasswordConfirm.ResetBackColor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each change is validated with the same arguments the confirm field uses. The match check
    ''' runs only when this field passes or the checkbox is off.
    ''' </summary>
    Private Sub teUninstallPassword_EditValueChanged(sender As Object, e As EventArgs) Handles teUninstallPassword.EditValueChanged

        ' An invalid entry is tinted only while the password option is checked; with the option
        ' off the field is always reset.
        If Not ValidatePassword(teUninstallPassword.EditValue, 6, 1, 1, 1, 1) AndAlso ceSetUninstallpassword.CheckState = CheckState.Checked Then
            teUninstallPassword.BackColor = Color.LavenderBlush
        Else
            teUninstallPassword.ResetBackColor()
            ' Compares the two EditValue objects with =, so the confirm field is tinted whenever
            ' it differs from this one.
            If teUninstallPasswordConfirm.EditValue = teUninstallPassword.EditValue Then
                teUninstallPasswordConfirm.ResetBackColor()
            Else
                teUninstallPasswordConfirm.BackColor = Color.LavenderBlush
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the password handler but tints only the confirm field. It is reset first, then
    ''' re-tinted if the two values still differ.
    ''' </summary>
    Private Sub teUninstallPasswordConfirm_EditValueChanged(sender As Object, e As EventArgs) Handles teUninstallPasswordConfirm.EditValueChanged

        If Not ValidatePassword(teUninstallPasswordConfirm.EditValue, 6, 1, 1, 1, 1) AndAlso ceSetUninstallpassword.CheckState = CheckState.Checked Then
            teUninstallPasswordConfirm.BackColor = Color.LavenderBlush
        Else
            teUninstallPasswordConfirm.ResetBackColor()
            If teUninstallPasswordConfirm.EditValue = teUninstallPassword.EditValue Then
                teUninstallPasswordConfirm.ResetBackColor()
            Else
                teUninstallPasswordConfirm.BackColor = Color.LavenderBlush
            End If
        End If
    End Sub

End Class
