' Runs a multi-page dialog that walks the user through creating, updating or reconfiguring a
' company. It loads license data, shows one user-control page at a time and records the product,
' add-ons, configuration mode and deployment package chosen along the way. The sync type given to
' the constructor picks the first page. After that, syncStep holds the current page, and the
' Continue and Back handlers switch on it to build the next page with a Load...UC method before
' removing the current one. Pages are created once and reused until disposed. Results are left in
' public properties such as ProductType, ConfigureTypes, SelectedAddons and DeploymentPackageJSON.
Imports LabTech.Interfaces
Imports System.Text
Imports Newtonsoft.Json

Public Class FrmCompanySync
    ''' <summary>
    ''' The host client whose association, mapping row, license and custom rules are looked up. It
    ''' is not a constructor argument, so it has to be assigned before the form's Load event runs;
    ''' otherwise every lookup uses 0.
    ''' </summary>
    Public Property clientId As Integer = 0
    Private objHost As LabTech.Interfaces.IControlCenter6
    Private _ACCESSURL As String
    Private _APIKEY As String
    Private _SOURCE As Integer
    ''' <summary>
    ''' The current wizard page. Each Load...UC method sets it as its last step, and the Continue
    ''' and Back handlers switch on it, so a page load that throws partway leaves the previous step
    ''' in place.
    ''' </summary>
    Private syncStep As SyncSteps = SyncSteps.Undefiend
    ''' <summary>
    ''' Fixed at construction. It selects the first page in the Load handler and several later
    ''' branches, such as whether Deployment Settings follows the package review.
    ''' </summary>
    Private syncType As SyncTypes = SyncTypes.Undefined
    Private _CompaniesToCreate As List(Of String)

    ''' <summary>
    ''' Wizard pages. PackageReviewStep12 is the custom-package page shown between
    ''' PackageReviewStep1 and PackageReviewStep2 when UseCustomPackage is chosen.
    ''' </summary>
    Private Enum SyncSteps
        Undefiend = 0
        StartCreate = 1
        StartUpdate = 2
        StartReconfigure = 3
        ProductSelect = 4
        AddonSelect = 5
        PackageReviewStep1 = 6
        PackageReviewStep12 = 7
        PackageReviewStep2 = 8
        DeploymentSettings = 9
        RuleSelect = 10
    End Enum

    ''' <summary>
    ''' The kind of run requested by the caller. CreateCompany starts at StartCreate, UpdateCompany
    ''' at StartUpdate and ReconfigureCompany at StartReconfigure. Undefined matches no Case in the
    ''' Load handler, so no start page is shown.
    ''' </summary>
    Public Enum SyncTypes
        Undefined = 0
        CreateCompany = 1
        UpdateCompany = 2
        ReconfigureCompany = 3
    End Enum

    ''' <summary>
    ''' License data for the target. For CreateCompany it is the same object as
    ''' ParentLicenseInformation; otherwise it is the result fetched for the company mapped to
    ''' clientId. It stays unchanged when the API answer carries an error.
    ''' </summary>
    Public GZLicenseInformation As BridaTix_API_Response_getLicenseInfo
    ''' <summary>
    ''' Result of getLicenseInfo called without company parameters. The add-on page reads it to
    ''' decide which options to show, and the package builder reads it to gate optional modules.
    ''' </summary>
    Public ParentLicenseInformation As BridaTix_API_Response_getLicenseInfo

    ''' <summary>
    ''' The product chosen in the wizard, as opposed to _ExistingProductType, which the caller
    ''' supplies for the company's current product.
    ''' </summary>
    Private _ProductType As ProductTypes = ProductTypes.UNDEFINED
    Private _ExistingProductType As ProductTypes = ProductTypes.UNDEFINED
    ''' <summary>
    ''' The configuration mode already in effect, derived in LoadExistingConfigureType. It decides
    ''' the caption on the first package review page, whereas _ConfigureTypes holds the mode picked
    ''' on that page.
    ''' </summary>
    Private _ExistingConfigureTypes As ConfigureTypes = ConfigureTypes.UNDEFINED
    Private _SelectedAddons As licenseSubscription
    Private _ConfigureTypes As ConfigureTypes = ConfigureTypes.UNDEFINED
    ''' <summary>
    ''' Created once per form and mutated in place on each pass through PackageReviewStep2, so
    ''' members that a later pass does not assign keep their earlier values.
    ''' </summary>
    Private _DeploymentPackage As PackageDetails.Create = New PackageDetails.Create
    ''' <summary>
    ''' JSON form of DeploymentPackage, produced when leaving PackageReviewStep2. It stays Nothing
    ''' on paths that never pass through that page.
    ''' </summary>
    Private _DeploymentPackageJSON As String
    Private ReadOnly _packagesService As PackagesService
    Private ReadOnly _packageDefaultsService As PackageDefaultsService


    ''' <summary>
    ''' Names handed to the StartCreate page; LoadStartCreateUC replaces Nothing with an empty list.
    ''' </summary>
    Public Property CompaniesToCreate As List(Of String)
        Get
            Return _CompaniesToCreate
        End Get
        Set(value As List(Of String))
            _CompaniesToCreate = value
        End Set
    End Property

    Public Property ProductType As ProductTypes
        Get
            Return _ProductType
        End Get
        Set(value As ProductTypes)
            _ProductType = value
        End Set
    End Property

    Public Property ExistingProductType As ProductTypes
        Get
            Return _ExistingProductType
        End Get
        Set(value As ProductTypes)
            _ExistingProductType = value
        End Set
    End Property

    Public Property ExistingConfigureTypes As ConfigureTypes
        Get
            Return _ExistingConfigureTypes
        End Get
        Set(value As ConfigureTypes)
            _ExistingConfigureTypes = value
        End Set
    End Property

    Public Property SelectedAddons As licenseSubscription
        Get
            Return _SelectedAddons
        End Get
        Set(value As licenseSubscription)
            _SelectedAddons = value
        End Set
    End Property

    Public Property ConfigureTypes As ConfigureTypes
        Get
            Return _ConfigureTypes
        End Get
        Set(value As ConfigureTypes)
            _ConfigureTypes = value
        End Set
    End Property

    Public Property DeploymentPackage As PackageDetails.Create
        Get
            Return _DeploymentPackage
        End Get
        Set(value As PackageDetails.Create)
            _DeploymentPackage = value
        End Set
    End Property

    Public Property DeploymentPackageJSON As String
        Get
            Return _DeploymentPackageJSON
        End Get
        Set(value As String)
            _DeploymentPackageJSON = value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the host, credentials and sync type; all data loading waits for the Load event.
    ''' </summary>
    Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter, ACCESSURL As String, APIKEY As String, type As SyncTypes)
        ' This call is required by the designer.
        InitializeComponent()
        objHost = host
        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        syncType = type
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Update and reconfigure runs load the existing configure type and the license data before
    ''' their start page is built; create runs load only the license data. Either way, the page
    ''' constructors receive the values on hand at that moment. Afterwards the background job calls
    ''' LoadLicenseInformation a second time behind a wait form, and pages created after it
    ''' completes see its values.
    ''' </summary>
    Private Sub FrmCompanySync_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = My.Resources.Resources.favicon
        Select Case syncType
            Case SyncTypes.UpdateCompany
                LoadModalConfiguration()
                LoadStartUpdateUC()
            Case SyncTypes.CreateCompany
                LoadLicenseInformation()
                LoadStartCreateUC()
            Case SyncTypes.ReconfigureCompany
                LoadModalConfiguration()
                LoadStartReconfigureUC()
        End Select
        ' The IsBusy check means the reload is skipped, rather than started, while BW is still
        ' running a job.
        If (Not (Me.BW.IsBusy)) Then
            BW.RunWorkerAsync("loadLicenseInformation")
        End If
    End Sub

    ''' <summary>
    ''' Maps the company's current state to a configure type. Only with
    ''' IsRmmUnificationRegistrationActive true, an update or reconfigure run and a defined
    ''' ExistingProductType does the association decide. BEST with FeaturesSyncMode.Policy gives
    ''' SyncWithPolicy, and BEST with None or EDR gives UseCustomPackage. A BEST company with any
    ''' other sync mode, or any other product type, leaves the value as it was. Every remaining case
    ''' gives UseCustomPackage.
    ''' </summary>
    Public Sub LoadExistingConfigureType()
        Try
            LogEvent("DEBUG-ALL:LoadExistingConfigureType", False, Nothing)
            If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                Dim associationService As CompanyAssociationsService = New CompanyAssociationsService(objHost)
                ' The association is fetched before the sync type is checked. If the lookup
                ' throws, or returns Nothing so that reading FeaturesSyncMode throws, the Catch
                ' shows the message and ExistingConfigureTypes keeps its previous value.
                Dim association = associationService.GetClientAssociation(clientId.ToString())
                Dim GetGZPolicyLock = association.FeaturesSyncMode

                If (syncType = SyncTypes.UpdateCompany Or syncType = SyncTypes.ReconfigureCompany) AndAlso ExistingProductType <> ProductTypes.UNDEFINED Then
                    Select Case ExistingProductType
                        Case ProductTypes.BEST
                            Select Case GetGZPolicyLock
                                Case FeaturesSyncMode.Policy
                                    ExistingConfigureTypes = ConfigureTypes.SyncWithPolicy
                                Case FeaturesSyncMode.None
                                    ExistingConfigureTypes = ConfigureTypes.UseCustomPackage
                            End Select
                        Case ProductTypes.EDR
                            ExistingConfigureTypes = ConfigureTypes.UseCustomPackage
                    End Select
                Else
                    ExistingConfigureTypes = ConfigureTypes.UseCustomPackage
                End If
            Else
                ExistingConfigureTypes = ConfigureTypes.UseCustomPackage
            End If

        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Always fetches the parent license first. For CreateCompany that result becomes
    ''' GZLicenseInformation. For other runs the company id is resolved, through the association
    ''' service when registration is active or otherwise from the client mapping table, and a second
    ''' call fetches that company's license.
    ''' </summary>
    Public Sub LoadLicenseInformation()
        Try
            Dim parentLicenseInfo As BridaTix_API_Response_getLicenseInfo = BridaTix_API.getLicenseInfo(_ACCESSURL, _APIKEY, Nothing)

            If syncType = SyncTypes.CreateCompany Then
                ' An answer that checkPropertyExists reports as carrying an error is shown and not
                ' stored, so GZLicenseInformation keeps its previous value, which is Nothing on
                ' the first call.
                If checkPropertyExists(parentLicenseInfo, "error") Then
                    Using New CenteredMessageBoxForm(Me)
                        MsgBox(parentLicenseInfo.error.data.details, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                    End Using
                Else
                    GZLicenseInformation = parentLicenseInfo
                End If
            Else
                'Load BridaTix Company License Information
                Dim queryParams As New List(Of LabTech.Interfaces.IQueryParameter) From {
                    New LabTech.Interfaces.QueryParameter With {.Name = "@ClientID", .Data = clientId}}
                Dim companyId As String = Nothing
                If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                    Dim associationService As CompanyAssociationsService = New CompanyAssociationsService(objHost)
                    companyId = associationService.GetBridaTixCompanyIdByAssociation(clientId.ToString())
                Else
                    ' Without registration, the id comes from the plugin's client mapping table
                    ' keyed by ClientID.
                    companyId = Database.getSQLValue(objHost, "SELECT GZCustomerID from `plugin_ixrotix_gz_clientmapping` where ClientID = @ClientID", queryParams)
                End If
                Dim companyCfg As New getLicenseInfo_Params With {.companyId = companyId}
                Dim companyLicenseInfo As BridaTix_API_Response_getLicenseInfo = BridaTix_API.getLicenseInfo(_ACCESSURL, _APIKEY, companyCfg)
                ' The whole response is serialized with JSS into the debug log before the error
                ' check, so failed responses are logged too.
                LogEvent("DEBUG-ALL: licenseInformation" & JSS.Serialize(companyLicenseInfo), False, Nothing)

                If checkPropertyExists(companyLicenseInfo, "error") Then
                    Using New CenteredMessageBoxForm(Me)
                        MsgBox(companyLicenseInfo.error.data.details, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                    End Using
                Else
                    GZLicenseInformation = companyLicenseInfo
                End If
            End If
            ' Runs whether or not either response had an error; only an exception thrown earlier
            ' skips this assignment.
            ParentLicenseInformation = parentLicenseInfo
        Catch ex As Exception
            ' Exceptions, for example from a getLicenseInfo call or the mapping query, are shown
            ' and swallowed. The fields not yet assigned in this call keep their earlier values.
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Used for update and reconfigure runs. It fills ExistingConfigureTypes and then both license
    ''' fields before the Load handler builds the start page.
    ''' </summary>
    Public Sub LoadModalConfiguration()
        LoadExistingConfigureType()
        LoadLicenseInformation()
    End Sub

    ''' <summary>
    ''' Like every Load...UC method, it reuses the existing page unless that page is Nothing or
    ''' disposed. It then adds the page, sets the height to 550, centers the form, brings the page
    ''' to the front and records the step last; the caller removes the previous page afterwards.
    ''' Constructor arguments are passed only when a page is first created or recreated after
    ''' disposal.
    ''' </summary>
    Private Sub LoadStartCreateUC()
        If IsNothing(ucStartCreate) OrElse ucStartCreate.IsDisposed Then
            ' Substitutes an empty list when the caller set no companies.
            If IsNothing(CompaniesToCreate) Then
                CompaniesToCreate = New List(Of String)
            End If
            ucStartCreate = New ucStartCreate(CompaniesToCreate, GZLicenseInformation, ExistingProductType, syncType, ExistingConfigureTypes) With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}
        End If
        bbiContinue.Caption = "Continue"
        Me.Height = 550
        Me.Controls.Add(ucStartCreate)
        Me.CenterToParent()
        ucStartCreate.BringToFront()
        syncStep = SyncSteps.StartCreate
    End Sub

    Private Sub LoadStartUpdateUC()
        If IsNothing(ucStartUpdate) OrElse ucStartUpdate.IsDisposed Then
            ucStartUpdate = New ucStartUpdate(GZLicenseInformation, ExistingProductType, syncType, ExistingConfigureTypes) With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}
        End If
        bbiContinue.Caption = "Continue"
        Me.Height = 550
        Me.Controls.Add(ucStartUpdate)
        Me.CenterToParent()
        ucStartUpdate.BringToFront()
        syncStep = SyncSteps.StartUpdate
    End Sub

    Private Sub LoadStartReconfigureUC()
        If IsNothing(ucStartReconfigure) OrElse ucStartReconfigure.IsDisposed Then
            ucStartReconfigure = New ucStartReconfigure(GZLicenseInformation, ExistingProductType, syncType, ExistingConfigureTypes) With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}
        End If
        bbiContinue.Caption = "Continue"
        Me.Height = 550
        Me.Controls.Add(ucStartReconfigure)
        Me.CenterToParent()
        ucStartReconfigure.BringToFront()
        syncStep = SyncSteps.StartReconfigure
    End Sub

    ''' <summary>
    ''' Product choice page. Its radio buttons are read by the Continue handler to set ProductType.
    ''' </summary>
    Private Sub LoadProductSelectUC()
        If IsNothing(ucProductSelect) OrElse ucProductSelect.IsDisposed Then
            ucProductSelect = New ucProductSelect(GZLicenseInformation, ExistingProductType, syncType, ExistingConfigureTypes) With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}
        End If
        bbiContinue.Caption = "Continue"
        Me.Height = 550
        Me.Controls.Add(ucProductSelect)
        Me.CenterToParent()
        ' The preselection runs on every showing, not only on creation. In update mode, returning
        ' to this page therefore resets the radio choice to the existing product.
        If syncType = SyncTypes.UpdateCompany AndAlso ExistingProductType <> ProductTypes.UNDEFINED Then
            Select Case ExistingProductType
                Case ProductTypes.BEST
                    ucProductSelect.rbProductFullEndpointSecurity.Select()
                Case ProductTypes.EDR
                    ucProductSelect.rbProductIxrotixEDR.Select()
            End Select
        End If
        ucProductSelect.BringToFront()
        syncStep = SyncSteps.ProductSelect
    End Sub

    Private Sub LoadAddonSelectUC()
        If IsNothing(ucAddonSelect) OrElse ucAddonSelect.IsDisposed Then
            ' The visibility below is applied only when the page is created, from
            ' ParentLicenseInformation as it stood then. Each option row is shown when the parent
            ' license manages that feature and hidden otherwise.
            ucAddonSelect = New ucAddonSelect(ParentLicenseInformation, GZLicenseInformation, ExistingProductType, syncType, ExistingConfigureTypes) With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}

            If ParentLicenseInformation.result.manageExchange = True Then
                ucAddonSelect.LCI_SecurityForExchange.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                ucAddonSelect.LCI_SecurityForExchange.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If
            If ParentLicenseInformation.result.manageEncryption = True Then
                ucAddonSelect.LCI_FullDiskEncryption.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                ucAddonSelect.LCI_FullDiskEncryption.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If
            If ParentLicenseInformation.result.manageRemoteEnginesScanning = True Then
                ucAddonSelect.LCI_RemoteEnginesScanning.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                ucAddonSelect.LCI_RemoteEnginesScanning.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If
            If ParentLicenseInformation.result.manageHyperDetect = True Then
                ucAddonSelect.LCI_HyperDetect.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                ucAddonSelect.LCI_HyperDetect.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If
            If ParentLicenseInformation.result.manageSandboxAnalyzer = True Then
                ucAddonSelect.LCI_SandboxAnalyzer.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                ucAddonSelect.LCI_SandboxAnalyzer.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If
            If ParentLicenseInformation.result.managePatchManagement = True Then
                ucAddonSelect.LCI_PatchManagement.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                ucAddonSelect.LCI_PatchManagement.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If
            If ParentLicenseInformation.result.manageEventCorrelator = True Then
                ucAddonSelect.LCI_EventCorrelator.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                ucAddonSelect.LCI_EventCorrelator.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If
            If ParentLicenseInformation.result.manageEmailSecurity = True Then
                ucAddonSelect.LCI_EmailSecurity.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                ucAddonSelect.LCI_EmailSecurity.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If

            ' The advanced threat group is hidden only when the parent license manages neither
            ' HyperDetect nor the sandbox analyzer. For example, with manageHyperDetect True and
            ' manageSandboxAnalyzer False the expression is False And True, which is False, so the
            ' group is shown.
            Dim bHasAdvancedThreatSecurity As Boolean? = (Not ParentLicenseInformation.result.manageHyperDetect) And (Not ParentLicenseInformation.result.manageSandboxAnalyzer)
            If bHasAdvancedThreatSecurity Then
                ucAddonSelect.LCI_AdvancedThreatSecurity.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Else
                ucAddonSelect.LCI_AdvancedThreatSecurity.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            End If

            ' Set after all visibility changes, once per new page instance.
            ucAddonSelect.bLoadSettingsComplete = True
        End If
        bbiContinue.Caption = "Continue"
        Me.Height = 550
        Me.Controls.Add(ucAddonSelect)
        Me.CenterToParent()
        ucAddonSelect.BringToFront()
        syncStep = SyncSteps.AddonSelect
    End Sub

    Private Sub LoadPackageReviewStep1UC()
        ' Policy sync is not kept for EDR. The existing mode becomes UseCustomPackage before the
        ' page is built, and the change persists in ExistingConfigureTypes for the rest of the
        ' run.
        If ProductType = ProductTypes.EDR And ExistingConfigureTypes = ConfigureTypes.SyncWithPolicy Then
            ExistingConfigureTypes = ConfigureTypes.UseCustomPackage
        End If
        If IsNothing(ucPackageReviewStep1) OrElse ucPackageReviewStep1.IsDisposed Then
            ucPackageReviewStep1 = New ucPackageReviewStep1(objHost, SelectedAddons, ParentLicenseInformation, ProductType, _ACCESSURL, _APIKEY, syncType, ExistingConfigureTypes, bbiContinue) With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}
        End If
        Me.Controls.Add(ucPackageReviewStep1)
        ' The caption follows ExistingConfigureTypes, not the mode the user picks on this page. It
        ' reads Finish only for a defaults or policy mode with a non-EDR product and no event
        ' correlator. For example, BEST with SyncWithPolicy and an unchecked correlator gives
        ' Finish, while a checked correlator gives Continue.
        If ExistingConfigureTypes = ConfigureTypes.UsePackageDefaults Or ExistingConfigureTypes = ConfigureTypes.SyncWithPolicy Then
            ' A Nothing correlator flag is stored as False so the Or below works on a definite
            ' value.
            If SelectedAddons.manageEventCorrelator Is Nothing Then SelectedAddons.manageEventCorrelator = False
            If (ProductType = ProductTypes.EDR Or SelectedAddons.manageEventCorrelator) Then
                bbiContinue.Caption = "Continue"
            Else
                bbiContinue.Caption = "Finish"
            End If
        Else
            bbiContinue.Caption = "Continue"
        End If
        Me.Height = 550
        Me.CenterToParent()
        ucPackageReviewStep1.BringToFront()
        syncStep = SyncSteps.PackageReviewStep1
    End Sub

    ''' <summary>
    ''' Custom package page. Unlike the first review page, it receives ConfigureTypes (the mode the
    ''' user just chose) and clientId.
    ''' </summary>
    Private Sub LoadPackageReviewStep12UC()
        If IsNothing(ucPackageReviewStep12) OrElse ucPackageReviewStep12.IsDisposed Then
            ucPackageReviewStep12 = New ucPackageReviewStep12(objHost, SelectedAddons, ParentLicenseInformation, ProductType, ConfigureTypes, syncType, clientId) With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}
        End If
        Me.Controls.Add(ucPackageReviewStep12)
        bbiContinue.Caption = "Continue"
        Me.Height = 550
        Me.CenterToParent()
        ucPackageReviewStep12.BringToFront()
        syncStep = SyncSteps.PackageReviewStep12
    End Sub

    ''' <summary>
    ''' Page for proxy and uninstall settings. Exceptions here are only logged, and because syncStep
    ''' is set last, the wizard stays on the previous step if anything throws.
    ''' </summary>
    Private Sub LoadPackageReviewStep2UC()
        Try
            If IsNothing(ucPackageReviewStep2) OrElse ucPackageReviewStep2.IsDisposed Then
                ucPackageReviewStep2 = New ucPackageReviewStep2(objHost, ConfigureTypes, ProductType, SelectedAddons, ParentLicenseInformation, syncType) With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}
            End If
            Me.Controls.Add(ucPackageReviewStep2)
            ' The caption depends on ProductType compared with 0 and on an explicit False
            ' correlator. With the correlator unchecked, a create run still shows Continue because
            ' Deployment Settings follows, and other runs show Finish. A Nothing or True flag
            ' shows Continue. A ProductType matching neither branch leaves the caption unchanged.
            If ProductType = 0 Then
                If SelectedAddons.manageEventCorrelator IsNot Nothing AndAlso SelectedAddons.manageEventCorrelator = False Then
                    If syncType = SyncTypes.CreateCompany Then
                        bbiContinue.Caption = "Continue"
                    Else
                        bbiContinue.Caption = "Finish"
                    End If
                Else
                    bbiContinue.Caption = "Continue"
                End If
            ElseIf ProductType = ProductTypes.EDR Then
                bbiContinue.Caption = "Continue"
            End If
            Me.Height = 550
            Me.CenterToParent()
            ucPackageReviewStep2.BringToFront()
            syncStep = SyncSteps.PackageReviewStep2
        Catch ex As Exception
            LogEvent("DEBUG: Exception in frmCompanySync.LoadPackageReviewStep2UC", False, Nothing)
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        End Try
    End Sub

    Private Sub LoadDeploymentSettings()
        If IsNothing(ucDeploymentSettings) OrElse ucDeploymentSettings.IsDisposed Then
            ucDeploymentSettings = New ucDeploymentSettings(objHost, ConfigureTypes, ProductType, SelectedAddons, ParentLicenseInformation, syncType) With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}
        End If
        Me.Controls.Add(ucDeploymentSettings)
        ' With ProductType 0, the Linux and macOS auto-deploy options are enabled, and the caption
        ' reads Finish only when the correlator is explicitly False. For EDR, both options are
        ' disabled, and Continue leads to rule selection.
        If ProductType = 0 Then
            ucDeploymentSettings.CE_AutoDeployLinux.Enabled = True
            ucDeploymentSettings.CE_AutoDeployMacOS.Enabled = True
            If SelectedAddons.manageEventCorrelator IsNot Nothing AndAlso SelectedAddons.manageEventCorrelator = False Then
                bbiContinue.Caption = "Finish"
            Else
                bbiContinue.Caption = "Continue"
            End If
        ElseIf ProductType = ProductTypes.EDR Then
            ucDeploymentSettings.CE_AutoDeployLinux.Enabled = False
            ucDeploymentSettings.CE_AutoDeployMacOS.Enabled = False
            bbiContinue.Caption = "Continue"
        End If
        Me.Height = 550
        Me.CenterToParent()
        ucDeploymentSettings.BringToFront()
        syncStep = SyncSteps.DeploymentSettings
    End Sub

    ''' <summary>
    ''' Last page, so the caption is always Finish. The rule list is loaded by the background job;
    ''' if BW is still busy with another job, no load is started for this showing.
    ''' </summary>
    Private Sub LoadRuleSelectUC()
        If IsNothing(ucRuleSelect) OrElse ucRuleSelect.IsDisposed Then
            ucRuleSelect = New ucRuleSelect(objHost, ConfigureTypes, ProductType, syncType, SelectedAddons, ParentLicenseInformation) With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}
        End If
        Me.Controls.Add(ucRuleSelect)
        bbiContinue.Caption = "Finish"
        Me.Height = 550
        Me.CenterToParent()
        ucRuleSelect.BringToFront()
        If (Not (Me.BW.IsBusy)) Then
            BW.RunWorkerAsync("loadCustomRules")
        End If
        syncStep = SyncSteps.RuleSelect
    End Sub

    ''' <summary>
    ''' Checks the proxy and uninstall password fields of PackageReviewStep2, adding to errorCnt and
    ''' errorMsg for the caller to show together. Server and port are checked only with the proxy
    ''' switch on, and the proxy password only when a username was typed.
    ''' </summary>
    Private Sub ValidatePackageDetails(ByRef errorCnt As Integer, ByRef errorMsg As StringBuilder)
        If ucPackageReviewStep2.tsUseProxy.CheckState = CheckState.Checked Then
            validateData("Proxy Server", True, ucPackageReviewStep2.teProxyServer, errorCnt, errorMsg, 0, 0, 0, False)
            validateData("Proxy Port", True, ucPackageReviewStep2.teProxyPort, errorCnt, errorMsg, 0, 0, 1, False)
            If ucPackageReviewStep2.teProxyUsername.EditValue.length > 0 Then
                validateData("Proxy Password", True, ucPackageReviewStep2.teProxyPassword, errorCnt, errorMsg, 0, 0, 0, False)
            End If
        End If
        If ucPackageReviewStep2.ceSetUninstallpassword.CheckState = CheckState.Checked Then
            validateData("Uninstall Password", True, ucPackageReviewStep2.teUninstallPassword, errorCnt, errorMsg, 0, 0, 0, False)
            validateData("Uninstall Password Confirmation", True, ucPackageReviewStep2.teUninstallPasswordConfirm, errorCnt, errorMsg, 0, 0, 0, False)
            ' The uninstall password checks stop at the first failure: a mismatch returns before
            ' complexity is tested.
            If (ucPackageReviewStep2.teUninstallPassword.EditValue <> ucPackageReviewStep2.teUninstallPasswordConfirm.EditValue) Then
                errorCnt += 1
                errorMsg.Append("Uninstall password do not match")
                Exit Sub
            Else
                ' On a complexity failure the field is tinted and the method returns. On success,
                ' any tint left from an earlier failed attempt is reset.
                If ValidatePassword(ucPackageReviewStep2.teUninstallPassword.EditValue, 6, 1, 1, 1, 1) = False Then
                    errorCnt += 1
                    errorMsg.Append("The uninstall password does not meet the minimum complexity requirements")
                    ucPackageReviewStep2.teUninstallPassword.BackColor = Color.LavenderBlush
                    Exit Sub
                Else
                    ucPackageReviewStep2.teUninstallPassword.ResetBackColor()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The argument names the job and is echoed into e.Result so the completion handler knows which
    ''' job ran. All three buttons stay disabled until BW_RunWorkerCompleted re-enables them.
    ''' </summary>
    Private Sub BW_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        Dim type As String = CStr(e.Argument)
        e.Result = type
        bbiBack.Enabled = False
        bbiContinue.Enabled = False
        bbiCancel.Enabled = False
        Try
            If type = "loadLicenseInformation" Then
                SSM.ShowWaitForm()
                SSM.SetWaitFormCaption("Please Wait")
                SSM.SetWaitFormDescription("Loading License Entitlements")
                ' Reloads both license fields behind the wait form. On form load this is the
                ' second call, after the synchronous one.
                LoadLicenseInformation()
            ElseIf type = "loadCustomRules" Then
                ' An overlay covers only the rule panel while LoadCustomRulesList fetches the
                ' rules for clientId, and it is closed once the call returns.
                Dim overlayHandle = DevExpress.XtraSplashScreen.SplashScreenManager.ShowOverlayForm(ucRuleSelect.pcRules, New DevExpress.XtraSplashScreen.OverlayWindowOptions(True, True, Color.White, Nothing, 0.39215686274509803, Nothing, Nothing, "Basic", Nothing, Nothing, Nothing, DevExpress.XtraSplashScreen.WaitAnimationType.Line))
                ucRuleSelect.LoadCustomRulesList(clientId)
                overlayHandle.Close()
            End If
        Catch ex As Exception
            ' On failure the wait form is closed here. e.Result was already set, so the completion
            ' handler still re-enables the buttons for the right job.
            SSM.CloseWaitForm()
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Re-enables the buttons and closes the wait form if it is still visible. After a rules load
    ''' it applies the default rule selection, which therefore runs only once the list load has
    ''' returned.
    ''' </summary>
    Private Sub BW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        Try
            Dim type As String = CStr(e.Result)
            bbiBack.Enabled = True
            bbiContinue.Enabled = True
            bbiCancel.Enabled = True
            If SSM.IsSplashFormVisible Then
                SSM.CloseWaitForm()
            End If
            If type = "loadCustomRules" Then
                ucRuleSelect.SelectDefaultRules()
            End If
        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Advances one page based on syncStep. It stores what the current page decides, loads the next
    ''' page and only then removes the current one. Controls.Remove detaches a page without
    ''' disposing it, so later steps can still read it. Setting DialogResult ends the wizard, and
    ''' layout is resumed on every exit path.
    ''' </summary>
    Private Sub bbiContinue_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiContinue.ItemClick
        Try
            Me.SuspendLayout()
            Dim errorCnt As Integer = 0
            Dim errorMsg As New StringBuilder
            Select Case syncStep
                Case SyncSteps.Undefiend
                Case SyncSteps.StartCreate
                    ' The product page appears only when additionalProductTypes lists more than
                    ' one entry. For example, a count of 2 goes to product selection, while a
                    ' count of 1 sets BEST and goes straight to add-ons. When the member is
                    ' absent, add-ons follow with ProductType left unchanged.
                    If checkPropertyExists(GZLicenseInformation.result, "additionalProductTypes") Then
                        Dim pCount As Integer = GZLicenseInformation.result.additionalProductTypes.Count
                        If pCount > 1 Then
                            LoadProductSelectUC()
                        Else
                            ProductType = ProductTypes.BEST
                            LoadAddonSelectUC()
                        End If
                    Else
                        LoadAddonSelectUC()
                    End If
                    Me.Controls.Remove(ucStartCreate)
                Case SyncSteps.StartUpdate
                    LoadProductSelectUC()
                    Me.Controls.Remove(ucStartUpdate)
                ' Reconfigure runs skip product selection and treat the product as BEST.
                Case SyncSteps.StartReconfigure
                    ProductType = ProductTypes.BEST
                    LoadAddonSelectUC()
                    Me.Controls.Remove(ucStartReconfigure)
                Case SyncSteps.ProductSelect
                    ' If neither radio is checked, ProductType keeps its previous value.
                    If ucProductSelect.rbProductFullEndpointSecurity.Checked Then
                        ProductType = ProductTypes.BEST
                    End If
                    If ucProductSelect.rbProductIxrotixEDR.Checked Then
                        ProductType = ProductTypes.EDR
                    End If
                    ' Choosing the existing product in an update only informs the user; the wizard
                    ' still proceeds.
                    If (syncType = SyncTypes.UpdateCompany) AndAlso (ExistingProductType = ProductType) Then
                        Using New CenteredMessageBoxForm(Me)
                            MsgBox("The Product Type selected matches the existing Product Type.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                        End Using
                    End If

                    ' EDR skips the add-on page, so SelectedAddons keeps whatever it already held.
                    Select Case ProductType
                        Case ProductTypes.BEST
                            LoadAddonSelectUC()
                        Case ProductTypes.EDR
                            LoadPackageReviewStep1UC()
                    End Select
                    Me.Controls.Remove(ucProductSelect)
                Case SyncSteps.AddonSelect
                    ' A new subscription object is created each time, so add-on choices from an
                    ' earlier pass are replaced rather than merged.
                    SelectedAddons = New licenseSubscription
                    SelectedAddons.manageExchange = ucAddonSelect.CE_AddonExchange.Checked
                    SelectedAddons.manageEncryption = ucAddonSelect.CE_AddonFullDiskEncryption.Checked
                    SelectedAddons.manageRemoteEnginesScanning = ucAddonSelect.CE_AddonRemoteEnginesScanning.Checked
                    SelectedAddons.managePatchManagement = ucAddonSelect.CE_AddonPatchManagement.Checked
                    SelectedAddons.manageHyperDetect = ucAddonSelect.CE_AddonHyperDetect.Checked
                    SelectedAddons.manageSandboxAnalyzer = ucAddonSelect.CE_AddonSandboxAnalyzer.Checked
                    SelectedAddons.manageEventCorrelator = ucAddonSelect.CE_AddonEventCorrelator.Checked
                    SelectedAddons.manageEmailSecurity = ucAddonSelect.CE_AddonEmailSecurity.Checked
                    LoadPackageReviewStep1UC()
                    Me.Controls.Remove(ucAddonSelect)
                Case SyncSteps.PackageReviewStep1
                    ' Indexes 0, 1 and 2 of the radio group map to package defaults, custom
                    ' package and policy sync; any other index leaves ConfigureTypes as it was.
                    If ucPackageReviewStep1.RG_UseDefaultPackage.SelectedIndex.Equals(0) Then
                        ConfigureTypes = ConfigureTypes.UsePackageDefaults
                    End If
                    If ucPackageReviewStep1.RG_UseDefaultPackage.SelectedIndex.Equals(1) Then
                        ConfigureTypes = ConfigureTypes.UseCustomPackage
                    End If
                    If ucPackageReviewStep1.RG_UseDefaultPackage.SelectedIndex.Equals(2) Then
                        ConfigureTypes = ConfigureTypes.SyncWithPolicy
                    End If
                    ' Defaults and policy sync take the same route. Create runs go to Deployment
                    ' Settings. Other runs with ProductType 0 end here unless the event correlator
                    ' was chosen, and EDR runs go to rule selection. Only the custom package mode
                    ' visits PackageReviewStep12 and PackageReviewStep2.
                    Select Case ConfigureTypes
                        Case ConfigureTypes.UsePackageDefaults
                            If syncType = SyncTypes.CreateCompany Then
                                LoadDeploymentSettings()
                            Else
                                If ProductType = 0 Then
                                    If SelectedAddons.manageEventCorrelator Then
                                        LoadRuleSelectUC()
                                    Else
                                        DialogResult = System.Windows.Forms.DialogResult.OK
                                    End If
                                ElseIf ProductType = ProductTypes.EDR Then
                                    LoadRuleSelectUC()
                                End If
                            End If
                        Case ConfigureTypes.UseCustomPackage
                            LoadPackageReviewStep12UC()
                        Case ConfigureTypes.SyncWithPolicy
                            If syncType = SyncTypes.CreateCompany Then
                                LoadDeploymentSettings()
                            Else
                                If ProductType = 0 Then
                                    If SelectedAddons.manageEventCorrelator Then
                                        LoadRuleSelectUC()
                                    Else
                                        DialogResult = System.Windows.Forms.DialogResult.OK
                                    End If
                                ElseIf ProductType = ProductTypes.EDR Then
                                    LoadRuleSelectUC()
                                End If
                            End If
                    End Select

                    Me.Controls.Remove(ucPackageReviewStep1)
                Case SyncSteps.PackageReviewStep12
                    ' The first review page was removed but not disposed, so its radio selection
                    ' is still readable here and in the later steps.
                    If ucPackageReviewStep1.RG_UseDefaultPackage.SelectedIndex.Equals(0) Then
                        ConfigureTypes = ConfigureTypes.UsePackageDefaults
                    End If
                    If ucPackageReviewStep1.RG_UseDefaultPackage.SelectedIndex.Equals(1) Then
                        ConfigureTypes = ConfigureTypes.UseCustomPackage
                    End If
                    If ucPackageReviewStep1.RG_UseDefaultPackage.SelectedIndex.Equals(2) Then
                        ConfigureTypes = ConfigureTypes.SyncWithPolicy
                    End If
                    LoadPackageReviewStep2UC()
                    Me.Controls.Remove(ucPackageReviewStep12)
                Case SyncSteps.PackageReviewStep2
                    If ucPackageReviewStep1.RG_UseDefaultPackage.SelectedIndex.Equals(0) Then
                        ConfigureTypes = ConfigureTypes.UsePackageDefaults
                    End If
                    If ucPackageReviewStep1.RG_UseDefaultPackage.SelectedIndex.Equals(1) Then
                        ConfigureTypes = ConfigureTypes.UseCustomPackage
                    End If
                    If ucPackageReviewStep1.RG_UseDefaultPackage.SelectedIndex.Equals(2) Then
                        ConfigureTypes = ConfigureTypes.SyncWithPolicy
                    End If

                    ' On any validation error all messages are shown at once and the wizard stays
                    ' on this page. ResumeLayout is called first because Exit Sub skips the call
                    ' at the end.
                    ValidatePackageDetails(errorCnt, errorMsg)
                    If errorCnt > 0 Then
                        Me.ResumeLayout()
                        Using New CenteredMessageBoxForm(Me)
                            MsgBox(errorMsg.ToString(), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                        End Using
                        Exit Sub
                    End If

                    ' Core modules come from the custom package page as 0 or 1, since
                    ' Convert.ToInt32 turns True into 1 and False into 0.
                    DeploymentPackage.language = ucPackageReviewStep12.lue_Packages_Language.EditValue
                    DeploymentPackage.modules.antimalware = Convert.ToInt32(ucPackageReviewStep12.CE_Package_Module_AM.Checked)
                    DeploymentPackage.modules.atc = Convert.ToInt32(ucPackageReviewStep12.CE_Package_Module_ATC.Checked)
                    DeploymentPackage.modules.advancedAntiExploit = Convert.ToInt32(ucPackageReviewStep12.CE_Package_Module_AdvancedAntiExploit.Checked)
                    DeploymentPackage.modules.firewall = Convert.ToInt32(ucPackageReviewStep12.CE_Package_Module_Firewall.Checked)
                    DeploymentPackage.modules.contentControl = Convert.ToInt32(ucPackageReviewStep12.CE_Package_Module_ContentControl.Checked)
                    DeploymentPackage.modules.networkAttackDefense = Convert.ToInt32(ucPackageReviewStep12.CE_Package_Module_NetworkAttackDefense.Checked)
                    DeploymentPackage.modules.deviceControl = Convert.ToInt32(ucPackageReviewStep12.CE_Package_Module_DeviceControl.Checked)
                    DeploymentPackage.modules.powerUser = Convert.ToInt32(ucPackageReviewStep12.CE_Package_Module_PowerUser.Checked)

                    ' Optional modules and the Exchange role are written only when the parent
                    ' license manages them; otherwise the member keeps the value DeploymentPackage
                    ' already had.
                    If ParentLicenseInformation.result.manageEncryption = True Then
                        DeploymentPackage.modules.encryption = Convert.ToInt32(ucPackageReviewStep12.CE_Package_Modul_Encryption.Checked)
                    End If
                    If ParentLicenseInformation.result.managePatchManagement = True Then
                        DeploymentPackage.modules.patchManagement = Convert.ToInt32(ucPackageReviewStep12.CE_Package_Module_PatchManagement.Checked)
                    End If
                    If ParentLicenseInformation.result.manageEventCorrelator = True Then
                        DeploymentPackage.modules.edrSensor = Convert.ToInt32(ucPackageReviewStep12.CE_Package_Module_EDRSensor.Checked)
                    End If

                    If ParentLicenseInformation.result.manageExchange = True Then
                        DeploymentPackage.roles.exchange = Convert.ToInt32(ucPackageReviewStep12.CE_Package_Role_ExchangeProtection.Checked)
                    End If

                    ' Proxy details are copied only with the proxy switch on, and the credentials
                    ' only when a username was entered.
                    DeploymentPackage.deploymentOptions.type = Convert.ToInt32(ucPackageReviewStep2.lueDeployer.EditValue)
                    DeploymentPackage.deploymentOptions.useCommunicationProxy = Convert.ToInt32(ucPackageReviewStep2.tsUseProxy.Checked)
                    If ucPackageReviewStep2.tsUseProxy.Checked Then
                        DeploymentPackage.deploymentOptions.proxyServer = ucPackageReviewStep2.teProxyServer.EditValue
                        DeploymentPackage.deploymentOptions.proxyPort = Convert.ToInt32(ucPackageReviewStep2.teProxyPort.EditValue)
                        If ucPackageReviewStep2.teProxyUsername.EditValue.length > 0 Then
                            DeploymentPackage.deploymentOptions.proxyUsername = ucPackageReviewStep2.teProxyUsername.EditValue
                            DeploymentPackage.deploymentOptions.proxyPassword = ucPackageReviewStep2.teProxyPassword.EditValue
                        End If
                    End If
                    ' Competitor removal comes from the custom package page. The uninstall
                    ' password is taken from this page whether or not its checkbox is set.
                    DeploymentPackage.settings.removeCompetitors = Convert.ToInt32(ucPackageReviewStep12.tsRemoveCompetitors.Checked)
                    DeploymentPackage.settings.uninstallPassword = ucPackageReviewStep2.teUninstallPassword.EditValue

                    Dim JSONSerializerSettings As New Newtonsoft.Json.JsonSerializerSettings()
                    ' NullValueHandling.Include writes unset members as JSON null instead of
                    ' omitting them.
                    JSONSerializerSettings.NullValueHandling = Newtonsoft.Json.NullValueHandling.Include
                    DeploymentPackageJSON = Newtonsoft.Json.JsonConvert.SerializeObject(DeploymentPackage, JSONSerializerSettings)

                    ' Same routing as after the first review page: create runs go to Deployment
                    ' Settings, and other runs end or go to rule selection depending on the
                    ' product and the correlator.
                    If syncType = SyncTypes.CreateCompany Then
                        LoadDeploymentSettings()
                    Else
                        If ProductType = 0 Then
                            If SelectedAddons.manageEventCorrelator Then
                                LoadRuleSelectUC()
                            Else
                                DialogResult = System.Windows.Forms.DialogResult.OK
                            End If
                        ElseIf ProductType = ProductTypes.EDR Then
                            LoadRuleSelectUC()
                        End If
                    End If
                    Me.Controls.Remove(ucPackageReviewStep2)
                Case SyncSteps.DeploymentSettings
                    ' The mode is read again from the first review page before deciding how the
                    ' wizard ends.
                    If ucPackageReviewStep1.RG_UseDefaultPackage.SelectedIndex.Equals(0) Then
                        ConfigureTypes = ConfigureTypes.UsePackageDefaults
                    End If
                    If ucPackageReviewStep1.RG_UseDefaultPackage.SelectedIndex.Equals(1) Then
                        ConfigureTypes = ConfigureTypes.UseCustomPackage
                    End If
                    If ucPackageReviewStep1.RG_UseDefaultPackage.SelectedIndex.Equals(2) Then
                        ConfigureTypes = ConfigureTypes.SyncWithPolicy
                    End If
                    ' Matches the caption set in LoadDeploymentSettings. ProductType 0 ends here
                    ' unless the correlator was chosen, and EDR always continues to rule
                    ' selection.
                    If ProductType = 0 Then
                        If SelectedAddons.manageEventCorrelator Then
                            LoadRuleSelectUC()
                        Else
                            DialogResult = System.Windows.Forms.DialogResult.OK
                        End If
                    ElseIf ProductType = ProductTypes.EDR Then
                        LoadRuleSelectUC()
                    End If
                    Me.Controls.Remove(ucDeploymentSettings)
                Case SyncSteps.RuleSelect
                    ' When the form is shown with ShowDialog, setting DialogResult closes it. The
                    ' rule page is then only detached, so the public field still refers to it.
                    DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Controls.Remove(ucRuleSelect)
            End Select
            Me.ResumeLayout()
        Catch ex As Exception
            Me.ResumeLayout()
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Steps back one page based on syncStep; start pages have no Back target. Review, deployment
    ''' and rule pages are disposed before leaving, so moving forward again rebuilds them from the
    ''' current selections. Start, product and add-on pages are only removed and keep their state.
    ''' </summary>
    Private Sub bbiBack_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiBack.ItemClick
        Try
            Me.SuspendLayout()
            Select Case syncStep
                Case SyncSteps.Undefiend
                Case SyncSteps.StartCreate
                    'This is where users could exit the modal but just in case they get here, we want to make this not throw an error.
                Case SyncSteps.ProductSelect
                    Select Case syncType
                        Case SyncTypes.CreateCompany
                            LoadStartCreateUC()
                        Case SyncTypes.UpdateCompany
                            LoadStartUpdateUC()
                    End Select
                    Me.Controls.Remove(ucProductSelect)
                Case SyncSteps.AddonSelect
                    ' Mirrors the forward choice from the start page. With more than one
                    ' additional product type the product page is shown; otherwise the start page
                    ' for the current run type is shown.
                    If checkPropertyExists(GZLicenseInformation.result, "additionalProductTypes") Then
                        Dim pCount As Integer = GZLicenseInformation.result.additionalProductTypes.Count
                        If pCount > 1 Then
                            LoadProductSelectUC()
                        Else
                            Select Case syncType
                                Case SyncTypes.ReconfigureCompany
                                    LoadStartReconfigureUC()
                                Case SyncTypes.UpdateCompany
                                    LoadStartUpdateUC()
                                Case SyncTypes.CreateCompany
                                    LoadStartCreateUC()
                            End Select
                        End If
                    Else
                        Select Case syncType
                            Case SyncTypes.ReconfigureCompany
                                LoadStartReconfigureUC()
                            Case SyncTypes.UpdateCompany
                                LoadStartUpdateUC()
                            Case SyncTypes.CreateCompany
                                LoadStartCreateUC()
                        End Select
                    End If
                    Me.Controls.Remove(ucAddonSelect)
                Case SyncSteps.PackageReviewStep1
                    ' Disposing forces LoadPackageReviewStep1UC to build a fresh page next time,
                    ' with the current SelectedAddons and product. EDR returns to product
                    ' selection because it skipped the add-on page.
                    ucPackageReviewStep1.Dispose()
                    Select Case ProductType
                        Case ProductTypes.BEST
                            LoadAddonSelectUC()
                        Case ProductTypes.EDR
                            LoadProductSelectUC()
                    End Select
                    Me.Controls.Remove(ucPackageReviewStep1)
                Case SyncSteps.PackageReviewStep12
                    ' The first review page was not disposed on the way forward, so it is reused
                    ' with its earlier radio selection.
                    ucPackageReviewStep12.Dispose()
                    LoadPackageReviewStep1UC()
                    Me.Controls.Remove(ucPackageReviewStep12)
                Case SyncSteps.PackageReviewStep2
                    ucPackageReviewStep2.Dispose()
                    ' Returns to the page that led here, chosen by the mode picked on the first
                    ' review page.
                    Select Case ConfigureTypes
                        Case ConfigureTypes.UsePackageDefaults
                            LoadPackageReviewStep1UC()
                        Case ConfigureTypes.UseCustomPackage
                            LoadPackageReviewStep12UC()
                        Case ConfigureTypes.SyncWithPolicy
                            LoadPackageReviewStep1UC()
                    End Select
                    Me.Controls.Remove(ucPackageReviewStep2)
                Case SyncSteps.DeploymentSettings
                    ucDeploymentSettings.Dispose()
                    ' Custom package runs return to PackageReviewStep2, reused from the forward
                    ' pass; defaults and policy runs return to the first review page.
                    Select Case ConfigureTypes
                        Case ConfigureTypes.UsePackageDefaults
                            LoadPackageReviewStep1UC()
                        Case ConfigureTypes.UseCustomPackage
                            LoadPackageReviewStep2UC()
                        Case ConfigureTypes.SyncWithPolicy
                            LoadPackageReviewStep1UC()
                    End Select
                    Me.Controls.Remove(ucDeploymentSettings)
                Case SyncSteps.RuleSelect
                    ucRuleSelect.Dispose()
                    ' Create runs always pass through Deployment Settings before the rule page, so
                    ' that page is their Back target; other runs go by ConfigureTypes.
                    If syncType = SyncTypes.CreateCompany Then
                        LoadDeploymentSettings()
                    Else
                        Select Case ConfigureTypes
                            Case ConfigureTypes.UsePackageDefaults
                                LoadPackageReviewStep1UC()
                            Case ConfigureTypes.UseCustomPackage
                                LoadPackageReviewStep2UC()
                            Case ConfigureTypes.SyncWithPolicy
                                LoadPackageReviewStep1UC()
                        End Select
                    End If
                    Me.Controls.Remove(ucRuleSelect)
            End Select
            Me.ResumeLayout()
        Catch ex As Exception
            Me.ResumeLayout()
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Ends the wizard with Cancel regardless of the current step.
    ''' </summary>
    Private Sub BBI_Cancel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiCancel.ItemClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Page instances, created lazily by the Load...UC methods and reused until disposed; each
    ''' stays Nothing until its step is first reached.
    ''' </summary>
    Dim ucStartCreate As ucStartCreate
    Dim ucStartUpdate As ucStartUpdate
    Dim ucStartReconfigure As ucStartReconfigure
    Dim ucProductSelect As ucProductSelect
    Dim ucAddonSelect As ucAddonSelect
    Dim ucPackageReviewStep1 As ucPackageReviewStep1
    Dim ucPackageReviewStep2 As ucPackageReviewStep2
    Dim ucPackageReviewStep12 As ucPackageReviewStep12
    ''' <summary>
    ''' Public so code outside the form can reach the deployment and rule pages. The Continue
    ''' handler detaches these pages but never disposes them.
    ''' </summary>
    Public ucDeploymentSettings As ucDeploymentSettings
    Public ucRuleSelect As ucRuleSelect
    ''' <summary>
    ''' Used only to serialize the company license response for the debug log.
    ''' </summary>
    Private JSS As New System.Web.Script.Serialization.JavaScriptSerializer
End Class
