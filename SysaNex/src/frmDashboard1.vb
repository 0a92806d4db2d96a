' Holds the state of a dashboard form built on the DevExpress XtraForm: designer-placed controls
' for ticket, deployment and computer-event settings, plus the child forms, user controls,
' services and cached lookup lists that the form's logic works with. The DesignerGenerated
' attribute tells the Windows Forms designer that it may manage this part of the class, so control
' fields here can be rewritten when the form is edited in the designer. Every field is an instance
' member, so each open dashboard keeps its own controls, services and caches.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Container for components that need disposal; disposing the container disposes every
    ''' component that was added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend WithEvents lets procedures declared with Handles on this field attach to it, and
    ''' assigning a new instance to the field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents checkEditAgrStatusExpired As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents checkEditPSATicketIfNoAgr As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents SeparatorControl2 As DevExpress.XtraEditors.SeparatorControl
    Friend WithEvents LabelControl46 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SeparatorControl1 As DevExpress.XtraEditors.SeparatorControl
    Friend WithEvents LabelControl45 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SeparatorControl3 As DevExpress.XtraEditors.SeparatorControl
    Friend WithEvents LabelControl47 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTicketPriorityFailover As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lueTicketPriority As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblTicketPriority As DevExpress.XtraEditors.LabelControl
    Friend WithEvents XTP_Deployment_Settings As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XTP_ComputerEvents As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl36 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl37 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl38 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' Each RadioGroup offers a fixed set of choices, so only one option per group can be selected
    ''' at a time.
    ''' </summary>
    Friend WithEvents RG_RogueEndpointFoundAuto As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents RG_DestinationDeletedAuto As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents RG_DestinationMovedAuto As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl40 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RG_SynchronizeEndpointMode As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl41 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl33 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' GridControl and GridView are separate objects: the control hosts the grid, while the view
    ''' and its columns decide how rows are shown.
    ''' </summary>
    Friend WithEvents GC_ComputerEvents As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_ComputerEvents As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LabelControl34 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl35 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lueDownloadTimeout As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl39 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CE_Deployment_AutomaticReboot As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl44 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControlDownloadTimeout As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControlComputerDeployment As DevExpress.XtraEditors.PanelControl
    Friend WithEvents StackPanel1 As DevExpress.Utils.Layout.StackPanel
    Friend WithEvents PanelControlAutomaticDeploymentRetry As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl5 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblDeployRetry As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lueDeployRetry As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents PanelControlEnableSetupDownloader As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControlInstallOptions As DevExpress.XtraEditors.PanelControl
    ''' <summary>
    ''' ToggleSwitch is written without a namespace, so it resolves through the project's imports
    ''' rather than a full DevExpress path like the other controls.
    ''' </summary>
    Friend WithEvents tsUseSetupDownloader As ToggleSwitch
    Friend WithEvents LabelControl42 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents StackPanel2 As DevExpress.Utils.Layout.StackPanel
    Friend WithEvents LabelControl48 As DevExpress.XtraEditors.LabelControl

    ''' <summary>
    ''' Look-and-feel object for the form, kept separate from the controls declared above.
    ''' </summary>
    Private LF As DevExpress.LookAndFeel.UserLookAndFeel
    ''' <summary>
    ''' Child forms and user controls held for reuse; each field is Nothing until it is assigned, so
    ''' any code that shows one must create it first or check for Nothing.
    ''' </summary>
    Private F_CA As FrmCompanySync
    Private F_RW_EDR As FrmRuleEDR
    Private F_FCE As frmFixCompanyEvent
    Private F_FEE As frmFixComputerEvent
    Private UC_MD As ucManualDeployment
    Private UC_DH As ucHistory
    Private UC_DE As ucDeploymentExclusions
    Private UC_PS As ucPluginStatus
    Private UC_RULES_EDR As ucRulesEDR
    ''' <summary>
    ''' Service fields start as Nothing and carry no instance until something assigns them, so every
    ''' member that calls one depends on that assignment having run first.
    ''' </summary>
    Private _alertsConfigurationService As AlertsConfigurationService
    ''' <summary>
    ''' Typed by interface rather than by class, so any implementation of IPushSettingsRepository or
    ''' ICWManageService can be assigned.
    ''' </summary>
    Private _pushSettingsRepository As IPushSettingsRepository
    Private _autoDeploymentService As AutoDeploymentService
    Private _autoDeploymentTakeoverService As AutoDeploymentTakeoverService
    Private _packagesService As PackagesService
    Private _clientMappingsService As ClientMappingsService
    Private _clientSubscriptionsService As ClientSubscriptionsService
    Private _packageDefaultsService As PackageDefaultsService
    Private _productTypeService As ProductTypeService
    Private _clientEventsService As ClientEventsService
    Private _inventoryService As InventoryService
    Private _edrRulesService As EdrRulesService
    Private _auditInfoService As AuditInfoService
    Private _callbackService As CallbackService
    Private _apiKeyService As ApiKeyService
    Private _cwManageService As ICWManageService
    Private _endpointManagementTenantService As EndpointManagementTenantService
    Private _computerEventsService As ComputerEventsService
    Private _deploymentSettingsService As DeploymentSettingsService
    Private frmChangePackage As frmChangePackage
    ''' <summary>
    ''' Results of an API key check and a plugin connectivity test are stored on the form, so later
    ''' steps can read them without repeating the call.
    ''' </summary>
    Private validateApiKeyResponse As ApiKeyValidateResponseDto
    Private _pluginConnectivityResult As ConnectivityResult
    Private defaultPackage As PackageDetails.Create
    Private defaultPackageJSON As String
    ''' <summary>
    ''' Underscore-prefixed credential and URL strings are Nothing until set, and an empty string is
    ''' a different value from Nothing.
    ''' </summary>
    Private _APIKEY As String
    Private _ACCESSURL As String
    Private response_getCompanyDetails As BridaTix_API_Response_getCompanyDetails
    ''' <summary>
    ''' Lookup caches start as Nothing, so a cache that was never loaded is distinct from one that
    ''' was loaded but came back as an empty list.
    ''' </summary>
    Private _manageProductsCache As List(Of CWManageProductDto)
    Private _manageAgreementsCache As List(Of CWManageAgreementTypeDto)
    Private _manageServicePrioritiesCache As List(Of CWManageServicePriorityDto)
End Class
