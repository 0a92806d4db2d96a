''' <summary>
''' Holds shared string constants for integration code: component names, base HTTPS addresses and
''' tenant identifiers for the remote services, and relative API routes. Nothing here runs or keeps
''' state. The routes in Paths carry no host, so a full request address needs one of the base URLs
''' from RmmIntegrationConfiguration in front of it.
''' </summary>
Public Module PluginComponents
    ''' <summary>
    ''' Each value spells out its own constant name exactly.
    ''' </summary>
    Public Const AuthServer As String = "AuthServer"
    Public Const CwStub As String = "CwStub"
    Public Const CwPsaStub As String = "CwPsaStub"
End Module

Public Module RmmIntegrationConfiguration
    ''' <summary>
    ''' The base URLs end without a trailing slash, so a Paths route that starts with a slash can be
    ''' appended directly without doubling the separator.
    ''' </summary>
    Public Const CWStubUrl = "https://cwautomate-api.rmm.example"
    Public Const CWManageStubUrl = "https://cwpsa.rmm.example"
    Public Const AuthServerUrl = "https://authorization-service.rmm.example"
    ''' <summary>
    ''' The tenant identifiers are kept apart from the URLs, so the authorization tenant and the
    ''' endpoint operations tenant can be set independently.
    ''' </summary>
    Public Const AuthTenant = "YOUR_AUTH_TENANT_ID"
    Public Const AuthEndpointOpsTenant = "YOUR_AUTH_ENDPOINT_OPS_TENANT_ID"
End Module

''' <summary>
''' Most routes start with a slash. The two CompanyId segments also end with one, and the two GetBy
''' values have neither, so code that joins these values must supply the missing separators itself.
''' </summary>
Friend Module Paths
    Public Const ClientMappings = "/api/clientmappings"
    Public Const ClientSubscriptions = "/api/clientsubscriptions"
    Public Const PackageDefaults = "/api/packagedefaults"
    Public Const InventoryEvents = "/api/inventory/events"
    Public Const ClientAssociations = "/api/clientassociations"
    ''' <summary>
    ''' Tenant is also the leading part of TenantDataTransfer, so any code that matches routes by
    ''' prefix will match both.
    ''' </summary>
    Public Const Tenant = "/api/tenant"
    Public Const EndpointManagementTenant = "/api/endpoints/tenant"
    Public Const RmmCompanyClientAssociationsPath = "/RmmCompanyId/"
    Public Const BridaTixCompanyClientAssociationsPath = "/BridaTixCompanyId/"
    Public Const AuditInfos = "/api/auditinfos"
    Public Const TenantDataTransfer = "/api/tenant/datatransfer"
    Public Const HealthChecking = "/api/health"
    Public Const VerifyConnection = "/api/verifyconnection"
    ''' <summary>
    ''' Apart from the CompanyId and GetBy segments, this is the only route outside /api and the
    ''' only one ending in a file extension.
    ''' </summary>
    Public Const LabtechCallback = "/Labtech/callback.aspx"
    Public Const Alerts = "/api/alerts"
    Public Const ApiKeyValidateWithOldKey As String = "/api/apikey/validatewitholdkey"
    Public Const ApiKeyValidateWithTenant As String = "/api/apikey/validatewithtenant"
    Public Const Policies = "/api/policies"
    Public Const ComputerCompetitorRemovalResult = "/api/logging/competitors"
    Public Const ComputerLogResult = "/api/logging/fastinstall"
    Public Const Logging = "/api/logging/pluginlog"
    Public Const EndpointManagementOnDemandSync = "/api/endpoints/ondemandsync"
    Public Const UninstallEndpoints = "/api/endpoints/uninstall"
    Public Const RmmEndpointComputerAssociationsPath = "GetByRmmEndpointId"
    Public Const BridaTixEndpointComputerAssociationsPath = "GetByBridaTixEndpointId"
    Public Const ComputerCommandResult = "/api/computercommandresult"
    Public Const ComputerAssociations = "/api/computers/associations"
    Public Const ComputerEvents = "/api/computers/events"
    Public Const ComputerExclusions = "/api/computers/exclusions"
    Public Const AutoDeploymentInfos = "/api/deploymentinfos"
    ''' <summary>
    ''' This is the only route with a version segment.
    ''' </summary>
    Public Const LatestAutoDeploymentInfosTakeover = "/api/v2/deploymentinfos/latest"
    Public Const ComputerInstallStates = "/api/computers/installstates"
    Public Const SyncComputerStatus = "/api/computers/status"
    Public Const IntegrationStatistics = "/api/integrationstatistics"
    Public Const AdjustInstallerXmlLinkWithRedirectSettings = "/api/installparameter/adjustinstallerxmlurl"
End Module
