' Shows the package-settings step of a company-sync wizard (language, protection modules, roles
' and the remove-competitors switch) and fills it from the package that applies to the product
' type and sync mode. On Load, the control sets the step caption and enables the switches only for
' a custom package, then calls loadDefaultPackageSettings. That method builds the language list,
' picks a package from the defaults service, the company's current package or the stored classic
' JSON, and passes the first two to loadPackageSettingsFrontend to set the switches. The
' _bLoadSettingsComplete flag is shared by the loaders and the switch handlers so that check
' changes made by code do not cascade.
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces

Public Class ucPackageReviewStep12

#Region "Global Variables"
    Dim _objHost As IControlCenter6
    Private _productType As ProductTypes
    ''' <summary>
    ''' Add-on flags from the license subscription; in loadPackageSettingsFrontend they decide which
    ''' add-on module rows are shown and whether those switches can be checked.
    ''' </summary>
    Private _selectedAddons As licenseSubscription
    Dim _configureType As ConfigureTypes
    Dim _syncType As FrmCompanySync.SyncTypes
    Dim _clientId As String
    Private _licenseInfo As BridaTix_API_Response_getLicenseInfo
    ''' <summary>
    ''' Public so the wizard can read the chosen package after this step; it is set by the
    ''' create-company, default-package and classic paths of loadDefaultPackageSettings.
    ''' </summary>
    Public defaultPackage As PackageDetails.Create
    ''' <summary>
    ''' Holds the stored default package JSON; it is assigned only on the classic path.
    ''' </summary>
    Public defaultPackageJSON As String = Nothing
    ''' <summary>
    ''' False while the loaders set switch states, and True otherwise. When it is True, toggling
    ''' Network Protection copies its state to Content Control and Network Attack Defense.
    ''' </summary>
    Private _bLoadSettingsComplete As Boolean = False
    ''' <summary>
    ''' Created once in the constructor from the host; it supplies default package settings on the
    ''' integration path.
    ''' </summary>
    Private ReadOnly _packageDefaultsService As PackageDefaultsService
    Private JSS As New JavaScriptSerializer
#End Region

    Public Sub New(
                  ByRef host As IControlCenter,
                  _selectedAddons As licenseSubscription,
                  _licenseInfo As BridaTix_API_Response_getLicenseInfo,
                  _productType As ProductTypes,
                  configureType As ConfigureTypes,
                  _syncType As FrmCompanySync.SyncTypes,
                  _clientId As String
              )

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _objHost = host
        ' The parameters have the same names as the fields, so the Me. qualifier is needed.
        ' Without it, each line would assign a parameter to itself and leave the field unset.
        Me._selectedAddons = _selectedAddons
        Me._productType = _productType
        Me._configureType = configureType
        Me._syncType = _syncType
        Me._clientId = _clientId
        Me._licenseInfo = _licenseInfo
        _packageDefaultsService = New PackageDefaultsService(host)
    End Sub

    ''' <summary>
    ''' Sizes the parent form to the bottom of the installation block plus 75, with a floor of 425.
    ''' For example, Y=300 gives 375, so the form is set to 425; Y=400 gives 475.
    ''' </summary>
    Public Sub AdjustHeight()
        ' This uses lcInstallation's current Y, so it must run after loadPackageSettingsFrontend
        ' has moved that block below layoutModules.
        Dim newHeight As Integer = lcInstallation.Location.Y + 75
        If newHeight > 425 Then
            ParentForm.Height = newHeight
        Else
            ParentForm.Height = 425
        End If
    End Sub

    ''' <summary>
    ''' package is late bound (Object), so members such as modules.atc and
    ''' settings.removeCompetitors are resolved at run time. It can be a PackageDetails.Create from
    ''' the defaults service or the result of a getPackageDetails response. Module flags are
    ''' compared to the integer 1.
    ''' </summary>
    Private Sub loadPackageSettingsFrontend(package As Object)
        'get the product type selected and show the corresponding layout and modules
        'also setting the defaults for each changed feature. 
        lue_Packages_Language.EditValue = package.language
        Select Case _productType
            ' BEST shows every module row first and then hides the add-on rows whose license flag
            ' is False. Antimalware is always checked; every other switch mirrors the package.
            Case ProductTypes.BEST
                lcEDRInfo.Visible = False
                lcTitleDescription.Text = "Select which modules to install with the Ixrotix security agent."
                LCI_PackageModule_AM.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LCI_PackageModule_ATC.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LCI_PackageModule_AE.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LCI_PackageModule_DeviceControl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LCI_PackageModule_EDR.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LCI_PackageModule_Encryption.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LCI_PackageModule_Firewall.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LCI_PackageModule_NetworkProtection.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LCI_PackageModule_ContentControl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LCI_PackageModule_NetworkAttackDefense.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LCI_PackageModule_PowerUser.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LCI_PackageModule_PatchManagement.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LCI_PackageRole_ExchangeProtection.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

                CE_Package_Module_AM.CheckState = CheckState.Checked

                If (package.modules.atc = 1) Then
                    CE_Package_Module_ATC.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_ATC.CheckState = CheckState.Unchecked
                End If

                If (package.modules.advancedAntiExploit = 1) Then
                    CE_Package_Module_AdvancedAntiExploit.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_AdvancedAntiExploit.CheckState = CheckState.Unchecked
                End If

                If (package.modules.firewall = 1) Then
                    CE_Package_Module_Firewall.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_Firewall.CheckState = CheckState.Unchecked
                End If

                If (package.modules.contentControl = 1) Then
                    CE_Package_Module_ContentControl.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_ContentControl.CheckState = CheckState.Unchecked
                End If

                If (package.modules.networkAttackDefense = 1) Then
                    CE_Package_Module_NetworkAttackDefense.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_NetworkAttackDefense.CheckState = CheckState.Unchecked
                End If

                If (package.modules.deviceControl = 1) Then
                    CE_Package_Module_DeviceControl.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_DeviceControl.CheckState = CheckState.Unchecked
                End If

                If (package.modules.powerUser = 1) Then
                    CE_Package_Module_PowerUser.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_PowerUser.CheckState = CheckState.Unchecked
                End If

                ' In this branch the setting is compared to True. The check after the Select
                ' compares it to 1.
                If (package.settings.removeCompetitors = True) Then
                    tsRemoveCompetitors.CheckState = CheckState.Checked
                Else
                    tsRemoveCompetitors.CheckState = CheckState.Unchecked
                End If

                If _selectedAddons.manageEncryption = False Then
                    LCI_PackageModule_Encryption.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                End If

                If _selectedAddons.managePatchManagement = False Then
                    LCI_PackageModule_PatchManagement.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                End If

                If _selectedAddons.manageEventCorrelator = False Then
                    LCI_PackageModule_EDR.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                End If

                If _selectedAddons.manageExchange = False Then
                    LCI_PackageRole_ExchangeProtection.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                End If

                ' An add-on switch is checked only if the add-on is licensed and the package
                ' enables it, so a hidden row always ends up unchecked.
                If _selectedAddons.manageEncryption = True AndAlso (package.modules.encryption = 1) Then
                    CE_Package_Modul_Encryption.CheckState = CheckState.Checked
                Else
                    CE_Package_Modul_Encryption.CheckState = CheckState.Unchecked
                End If

                If _selectedAddons.managePatchManagement = True AndAlso (package.modules.patchManagement = 1) Then
                    CE_Package_Module_PatchManagement.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_PatchManagement.CheckState = CheckState.Unchecked
                End If

                If _selectedAddons.manageEventCorrelator = True AndAlso (package.modules.edrSensor = 1) Then
                    CE_Package_Module_EDRSensor.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_EDRSensor.CheckState = CheckState.Unchecked
                End If

                If _selectedAddons.manageExchange = True AndAlso (package.roles.exchange = 1) Then
                    CE_Package_Role_ExchangeProtection.CheckState = CheckState.Checked
                Else
                    CE_Package_Role_ExchangeProtection.CheckState = CheckState.Unchecked
                End If

                ' These controls are made visible again here because the EDR branch hides them and
                ' the same control instance may be reloaded.
                lcInstallation.Visible = True
                tsRemoveCompetitors.Visible = True
                lcRemoveCompetitors.Visible = True


            ' EDR hides every module row except the EDR sensor and forces that sensor on and
            ' Antimalware off. It also hides the installation and remove-competitors controls.
            Case ProductTypes.EDR
                lcEDRInfo.Visible = True
                CE_Package_Module_AM.CheckState = CheckState.Unchecked
                LCI_PackageModule_AM.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LCI_PackageModule_ATC.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LCI_PackageModule_AE.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LCI_PackageModule_DeviceControl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LCI_PackageModule_EDR.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LCI_PackageModule_Encryption.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LCI_PackageModule_Firewall.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LCI_PackageModule_NetworkProtection.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LCI_PackageModule_ContentControl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LCI_PackageModule_NetworkAttackDefense.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LCI_PackageModule_PowerUser.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LCI_PackageModule_PatchManagement.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LCI_PackageRole_ExchangeProtection.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

                lcInstallation.Visible = False
                tsRemoveCompetitors.Visible = False
                lcRemoveCompetitors.Visible = False

                ' The switch is reset first, so it is checked only when the package's setting
                ' equals 1.
                tsRemoveCompetitors.CheckState = CheckState.Unchecked

                CE_Package_Module_EDRSensor.CheckState = CheckState.Checked

                If (package.settings.removeCompetitors = 1) Then
                    tsRemoveCompetitors.CheckState = CheckState.Checked
                End If
        End Select

        ' This runs for both product types but can only set the switch to Checked; it never
        ' unchecks it.
        If (package.settings.removeCompetitors = 1) Then
            tsRemoveCompetitors.CheckState = CheckState.Checked
        End If

        ' These lines place the installation and remove-competitors controls directly under
        ' layoutModules, whose height depends on how many rows are visible. AdjustHeight then
        ' sizes the form from the new position.
        lcInstallation.Location = New Point(lcInstallation.Location.X, layoutModules.Location.Y + layoutModules.Height)
        lcRemoveCompetitors.Location = New Point(lcRemoveCompetitors.Location.X, layoutModules.Location.Y + layoutModules.Height)
        tsRemoveCompetitors.Location = New Point(tsRemoveCompetitors.Location.X, layoutModules.Location.Y + layoutModules.Height)
    End Sub

    ''' <summary>
    ''' The flag is cleared at the start so that CheckedChanged events raised by the code below do
    ''' not cascade between the network switches.
    ''' </summary>
    Private Sub loadDefaultPackageSettings()
        _bLoadSettingsComplete = False
        Dim languages As DataTable = New DataTable()

        languages.Columns.Add("LanguageID", GetType(String))
        languages.Columns.Add("Language", GetType(String))

        languages.Rows.Add("cz_CZ", "Czech")
        languages.Rows.Add("de_DE", "German")
        languages.Rows.Add("en_US", "English")
        languages.Rows.Add("es_ES", "Spanish")
        languages.Rows.Add("fr_FR", "French")
        languages.Rows.Add("it_IT", "Italian")
        languages.Rows.Add("pl_PL", "Polish")
        languages.Rows.Add("pt_BR", "Brazilian")
        languages.Rows.Add("ro_RO", "Romanian")
        languages.Rows.Add("ru_RU", "Russian")

        lue_Packages_Language.Properties.DataSource = languages
        lue_Packages_Language.Properties.DisplayMember = "Language"
        lue_Packages_Language.Properties.ValueMember = "LanguageID"
        ' The drop-down shows at most 10 rows. With the 10 languages listed above, it is set to
        ' 10.
        If languages.Rows.Count < 10 Then
            lue_Packages_Language.Properties.DropDownRows = languages.Rows.Count
        Else
            lue_Packages_Language.Properties.DropDownRows = 10
        End If

        Dim serializer As JavaScriptSerializer = New JavaScriptSerializer()

        ' With the unified RMM registration active, a new company gets the service defaults. An
        ' existing company gets either its own package, fetched from the API, or the service
        ' defaults, depending on _configureType.
        If IntegrationStatusService.IsRmmUnificationRegistrationActive(_objHost) Then
            'merlin
            If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then
                defaultPackage = _packageDefaultsService.GetPackageDefaults()
                loadPackageSettingsFrontend(defaultPackage)
            Else
                'set the default package based on the setting on existing company
                If _configureType = ConfigureTypes.UseCustomPackage Then
                    Try
                        Dim packId As String = Nothing
                        ' The same API access URL and key read from the host are used both to look
                        ' up the company's package ID and to fetch that package's details.
                        Dim packageService As PackagesService = New PackagesService(_objHost, CStr(_getAPIACCESSURL(_objHost)), CStr(_getAPIKEY(_objHost)))
                        packId = packageService.GetCurrentPackageIdForCompany(_clientId)

                        Dim pDet As getPackageDetails_Params = New getPackageDetails_Params
                        pDet.packageId = packId
                        Dim getPackageDetailsResp As bridaTix_API_Response_getPackageDetails = BridaTix_API.getPackageDetails(CStr(_getAPIACCESSURL(_objHost)), CStr(_getAPIKEY(_objHost)), pDet)
                        ' result is passed as is to the late-bound loader, so its shape must
                        ' expose the same members as PackageDetails.Create.
                        loadPackageSettingsFrontend(getPackageDetailsResp.result)
                    Catch ex As Exception
                        ' The switches keep their designer states, so the user is told that they
                        ' are not the company's package.
                        LogEvent("DEBUG: Exception in ucPackageReviewStep12.loadDefaultPackageSettings")
                        LogEvent("DEBUG: " & ex.Message)
                        MsgBox("The current package of this company could not be loaded; the settings shown are not its own." & vbCrLf & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
                    End Try

                    LogEvent("DEBUG: package details2:" & serializer.Serialize(defaultPackage))

                ElseIf _configureType = ConfigureTypes.UseDefaultPackage Then
                    defaultPackage = _packageDefaultsService.GetPackageDefaults()
                    loadPackageSettingsFrontend(defaultPackage)
                End If
            End If
        Else
            'classic
            defaultPackageJSON = CStr(_getDEFAULTPACKAGE(_objHost))
            ' On the classic path the stored JSON is only deserialized.
            ' loadPackageSettingsFrontend is not called, so the switches keep their designer
            ' states and lcInstallation is not moved before AdjustHeight runs.
            defaultPackage = serializer.Deserialize(Of PackageDetails.Create)(defaultPackageJSON)
        End If

        AdjustHeight()
        ' Set last, so user toggles of Network Protection take effect only after loading has
        ' finished.
        _bLoadSettingsComplete = True
    End Sub

    Private Sub ucPackageReview_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any exception during caption setup or loading is logged and the control stays as it is.
        ' The Finally block logs completion in every case.
        Try

            'if settings cant be changed disable textboxes 
            Select Case _productType
                Case ProductTypes.BEST
                    ' Option and module controls are enabled only when a custom package is being
                    ' configured. The module switches inside layoutModules are handled by a
                    ' separate call on that container's Controls collection.
                    SetEnabledState(Me.Controls, "packageOption", _configureType.Equals(ConfigureTypes.UseCustomPackage))
                    SetEnabledState(Me.Controls, "packageModule", _configureType.Equals(ConfigureTypes.UseCustomPackage))
                    SetEnabledState(Me.layoutModules.Controls, "packageModule", _configureType.Equals(ConfigureTypes.UseCustomPackage))

                    ' GetValueOrDefault treats a missing EDR add-on flag as False. The caption's
                    ' total count grows by one when the EDR add-on is licensed and by one when
                    ' creating a company. The part number moves from 4 to 5 when the license lists
                    ' more than one additional product type.
                    If _selectedAddons.manageEventCorrelator.GetValueOrDefault = True Then
                        If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then
                            ' The property is checked first because additionalProductTypes may be
                            ' absent from the license result. If it is absent, the lower part and
                            ' total are used.
                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    ' For example, BEST with the EDR add-on, creating a company
                                    ' and two additional product types gives "Part 5 of 8".
                                    lcPackageStep.Text = "Part 5 of 8"
                                Else
                                    lcPackageStep.Text = "Part 4 of 7"
                                End If
                            Else
                                lcPackageStep.Text = "Part 4 of 7"
                            End If
                        Else
                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageStep.Text = "Part 5 of 7"
                                Else
                                    lcPackageStep.Text = "Part 4 of 6"
                                End If
                            Else
                                lcPackageStep.Text = "Part 4 of 6"
                            End If
                        End If
                    Else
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
                    End If
                Case ProductTypes.EDR
                    SetEnabledState(Me.Controls, "packageOption", _configureType.Equals(ConfigureTypes.UseCustomPackage))
                    ' For EDR, module switches are always disabled, whatever the configure type.
                    SetEnabledState(Me.Controls, "packageModule", False)
                    SetEnabledState(Me.layoutModules.Controls, "packageModule", False)
                    If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then
                        lcPackageStep.Text = "Part 4 of 7"
                    Else
                        lcPackageStep.Text = "Part 4 of 6"
                    End If
            End Select

            loadDefaultPackageSettings()
        Catch ex As Exception
            LogEvent("DEBUG: Exception in ucPackageReviewStep12.loadDefaultPackageSettings")
            LogEvent("DEBUG: " & ex.Message)
        Finally
            LogEvent("DEBUG-ALL: FINISH ucPackageReviewStep12.loadDefaultPackageSettings")
        End Try
    End Sub

    ''' <summary>
    ''' Network Protection is checked whenever either child switch is checked. The flag is cleared
    ''' around the change so that the Network Protection handler does not copy its new state back
    ''' onto both children.
    ''' </summary>
    Private Sub CE_Package_Module_NetworkAttackDefense_CheckedChanged(sender As Object, e As EventArgs) Handles _
        CE_Package_Module_NetworkAttackDefense.CheckedChanged,
        CE_Package_Module_ContentControl.CheckedChanged
        Try
            _bLoadSettingsComplete = False
            If (CE_Package_Module_ContentControl.Checked Or CE_Package_Module_NetworkAttackDefense.Checked) Then
                CE_Package_Module_NetworkProtection.CheckState = CheckState.Checked
            Else
                CE_Package_Module_NetworkProtection.CheckState = CheckState.Unchecked
            End If
            _bLoadSettingsComplete = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CE_Package_Module_NetworkProtection_CheckedChanged(sender As Object, e As EventArgs) Handles CE_Package_Module_NetworkProtection.CheckedChanged
        ' This handler acts only on user changes after loading. It then drives both child switches
        ' to match Network Protection.
        If _bLoadSettingsComplete Then
            If TryCast(sender, ToggleSwitch).Checked Then
                CE_Package_Module_ContentControl.CheckState = CheckState.Checked
                CE_Package_Module_NetworkAttackDefense.CheckState = CheckState.Checked
            Else
                CE_Package_Module_ContentControl.CheckState = CheckState.Unchecked
                CE_Package_Module_NetworkAttackDefense.CheckState = CheckState.Unchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes the remove-competitors label a click target that toggles its switch through
    ''' ToggleCheckboxState.
    ''' </summary>
    Private Sub lcRemoveCompetitors_Click(sender As Object, e As EventArgs) Handles lcRemoveCompetitors.Click
        ToggleCheckboxState(tsRemoveCompetitors)
    End Sub
End Class
