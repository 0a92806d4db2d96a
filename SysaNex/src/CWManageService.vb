' Implements ICWManageService by combining plugin data held in the local repository with calls to
' the stub through CWManageApiHttpClient. Register fills a registration DTO with the host's API
' key, server address and callback URL, posts it and stores the registration id the stub returns.
' The configuration and mapping reads merge stub answers with local plugin status, so the result
' counts as enabled only when both sides agree. The credential lookups send Manage credentials as
' request headers and swallow failures, returning empty lists or Nothing. GetStubStatus turns a
' health answer or an HTTP failure into a ComponentStatus.
Imports Newtonsoft.Json

Friend NotInheritable Class CWManageService
    Implements ICWManageService
    Private ReadOnly _pluginRepository As ICWManagePluginRepository

    Private ReadOnly _controlCenter As LabTech.Interfaces.IControlCenter

    Private ReadOnly _callbackService As CallbackService

    Public Sub New(controlCenter As LabTech.Interfaces.IControlCenter)
        ' Builds the production dependencies from the same host. The second constructor accepts
        ' them directly so they can be substituted.
        Me.New(controlCenter, New CWManagePluginRepository(controlCenter), CreateCallbackService(controlCenter))
    End Sub

    Public Sub New(controlCenter As LabTech.Interfaces.IControlCenter, pluginRepository As ICWManagePluginRepository, callbackService As CallbackService)
        _controlCenter = controlCenter
        _pluginRepository = pluginRepository
        _callbackService = callbackService
    End Sub

    ''' <summary>
    ''' Overwrites the key, address, callback URL and integration mode on the caller's DTO in place,
    ''' so the caller sees these values after the call.
    ''' </summary>
    Public Sub Register(cwManageRegistrationDto As CWManageRegistrationDto) Implements ICWManageService.Register
        Dim apiKey As String = _getAPIKEY(_controlCenter)
        Dim serverAddress As String = _getAPIACCESSURL(_controlCenter)
        Dim callbackUrl As String = _callbackService.GetCallbackUrl

        cwManageRegistrationDto.GzApiKey = apiKey
        cwManageRegistrationDto.GzServerAddress = serverAddress
        cwManageRegistrationDto.CallbackUrl = callbackUrl
        cwManageRegistrationDto.IntegrationMode = CWManageIntegrationModesDto.ConnectWiseAutomatePlugin

        Dim integrationDetails = New With {.ConnectWiseAutomateServerAddress = New Uri(callbackUrl).GetLeftPart(UriPartial.Authority)}

        cwManageRegistrationDto.IntegrationDetailsJson = JsonConvert.SerializeObject(integrationDetails)

        Dim registrationResponse As CWManageRegistrationResponseDTO = CWManageApiHttpClient.PostRequest(Of CWManageRegistrationResponseDTO)(_controlCenter, CWManageApis.RegistrationApi, cwManageRegistrationDto)

        ' The id is saved only after the post succeeds. An exception from PostRequest leaves the
        ' stored id unchanged.
        _pluginRepository.SaveRegistrationId(registrationResponse.RegistrationId)
    End Sub

    Public Function GetPluginStatus() As CWManagePluginStatusDto Implements ICWManageService.GetPluginStatus
        Return _pluginRepository.GetPluginStatus()
    End Function

    ''' <summary>
    ''' Fills the result from the local repository first and contacts the stub only when company id,
    ''' Manage URL and stub URL are all non-empty.
    ''' </summary>
    Public Function GetPluginConfiguration() As CWManagePluginConfigurationDto Implements ICWManageService.GetPluginConfiguration
        LogDebugEvent("GetPluginConfiguration")

        Dim configuration As CWManagePluginConfigurationDto = New CWManagePluginConfigurationDto()
        configuration.PluginStatus = Me._pluginRepository.GetPluginStatus()

        Dim manageUrl As String = _pluginRepository.GetPluginUrl()
        Dim companyId As String = _pluginRepository.GetManageCompanyId()
        configuration.ManageCompanyId = companyId
        configuration.ManageUrl = manageUrl

        LogDebugEvent("companyId: " & companyId)
        LogDebugEvent("manageUrl: " & manageUrl)

        Dim cwManageStubUrl = GetCWManageStubUrl()

        LogDebugEvent("_stubUri: " & cwManageStubUrl)

        If String.IsNullOrEmpty(companyId) Or String.IsNullOrEmpty(manageUrl) Or String.IsNullOrEmpty(cwManageStubUrl) Then
            ' If any one of the three values is empty, the returned status shows the plugin as
            ' neither installed nor enabled, whatever the repository reported.
            configuration.PluginStatus.IsInstalled = False
            configuration.PluginStatus.IsEnabled = False

            LogDebugEvent("PluginStatus: Not installed not enabled. returning...")
            Return configuration
        End If

        LogDebugEvent("getting configuration from stub...")

        ' No extra headers are passed, so GetRequest adds only the registration-id header and the
        ' auth headers.
        Dim configurationFromStub As CWManagePluginConfigurationDto = CWManageApiHttpClient.GetRequest(Of CWManagePluginConfigurationDto)(Me._controlCenter, CWManageApis.ConfigurationApi, Nothing, Nothing)

        configuration.DefaultAgreementTypeId = configurationFromStub.DefaultAgreementTypeId
        configuration.DefaultProductId = configurationFromStub.DefaultProductId
        configuration.PublicKey = configurationFromStub.PublicKey

        configuration.AvailableProducts = configurationFromStub.AvailableProducts
        configuration.AvailableAgreementTypes = configurationFromStub.AvailableAgreementTypes
        configuration.AvailableServicePriorities = configurationFromStub.AvailableServicePriorities

        ' Both conditions must hold. A plugin installed locally but disabled on the stub gives
        ' False, and so does one enabled on the stub but not installed.
        configuration.IsEnabled = configuration.PluginStatus.IsInstalled AndAlso configurationFromStub.IsEnabled

        configuration.AgreementStatuses = configurationFromStub.AgreementStatuses
        configuration.NotifyMissingActiveAgreementViaTicket = configurationFromStub.NotifyMissingActiveAgreementViaTicket
        configuration.TicketPriorityId = configurationFromStub.TicketPriorityId

        configuration.AreCredentialsValid = configurationFromStub.AreCredentialsValid

        Return configuration
    End Function

    Private Function GetCWManageStubUrl() As String
        Return _getCWManageStubUrl(_controlCenter)
    End Function

    ''' <summary>
    ''' Credentials travel as headers named after the CWManageCredentialsDto properties, for example
    ''' ManageUrl and PrivateKey. Errors are logged and swallowed, so the caller gets an empty list,
    ''' or Nothing if the stub answered 404.
    ''' </summary>
    Public Function GetAgreements(manageUrl As String, companyId As String, publicKey As String, privateKey As String) As List(Of CWManageAgreementTypeDto) Implements ICWManageService.GetAgreements
        Dim agreements As New List(Of CWManageAgreementTypeDto)

        Dim headers = New Dictionary(Of String, String) From {
                {NameOf(CWManageCredentialsDto.ManageUrl), manageUrl},
                {NameOf(CWManageCredentialsDto.CompanyId), companyId},
                {NameOf(CWManageCredentialsDto.PublicKey), publicKey},
                {NameOf(CWManageCredentialsDto.PrivateKey), privateKey}
            }

        Try
            agreements = CWManageApiHttpClient.GetRequest(Of List(Of CWManageAgreementTypeDto))(_controlCenter, $"{CWManageApis.ConfigurationApi}/agreements", Nothing, headers)
        Catch ex As Exception
            LogEvent("ERROR: " & ex.Message)
        End Try

        Return agreements
    End Function

    ''' <summary>
    ''' Uses the same credential headers and error handling as GetAgreements, against the products
    ''' endpoint.
    ''' </summary>
    Public Function GetProducts(manageUrl As String, companyId As String, publicKey As String, privateKey As String) As List(Of CWManageProductDto) Implements ICWManageService.GetProducts
        Dim products As New List(Of CWManageProductDto)

        Dim headers = New Dictionary(Of String, String) From {
                {NameOf(CWManageCredentialsDto.ManageUrl), manageUrl},
                {NameOf(CWManageCredentialsDto.CompanyId), companyId},
                {NameOf(CWManageCredentialsDto.PublicKey), publicKey},
                {NameOf(CWManageCredentialsDto.PrivateKey), privateKey}
            }

        Try
            products = CWManageApiHttpClient.GetRequest(Of List(Of CWManageProductDto))(_controlCenter, $"{CWManageApis.ConfigurationApi}/products", Nothing, headers)

        Catch ex As Exception
            LogEvent("ERROR: " & ex.Message)

        End Try

        Return products
    End Function

    ''' <summary>
    ''' Uses the same credential headers and error handling as GetAgreements, against the service
    ''' priorities endpoint.
    ''' </summary>
    Public Function GetServicePriorities(manageUrl As String, companyId As String, publicKey As String, privateKey As String) As List(Of CWManageServicePriorityDto) Implements ICWManageService.GetServicePriorities
        Dim priorities As New List(Of CWManageServicePriorityDto)

        Dim headers = New Dictionary(Of String, String) From {
            {NameOf(CWManageCredentialsDto.ManageUrl), manageUrl},
            {NameOf(CWManageCredentialsDto.CompanyId), companyId},
            {NameOf(CWManageCredentialsDto.PublicKey), publicKey},
            {NameOf(CWManageCredentialsDto.PrivateKey), privateKey}
        }
        Try
            priorities = CWManageApiHttpClient.GetRequest(Of List(Of CWManageServicePriorityDto))(_controlCenter, $"{CWManageApis.ConfigurationApi}/servicePriorities", Nothing, headers)
        Catch ex As Exception
            LogEvent("ERROR: " & ex.Message)
        End Try

        Return priorities
    End Function

    ''' <summary>
    ''' Returns Nothing instead of an object when the call fails or the stub answers 404, so callers
    ''' must check for Nothing. The message is written to both the debug log and the normal log.
    ''' </summary>
    Public Function CheckCredentials(manageUrl As String, companyId As String, publicKey As String, privateKey As String) As CredentialsTestResponseDto Implements ICWManageService.CheckCredentials
        Dim response As CredentialsTestResponseDto = Nothing

        Dim headers = New Dictionary(Of String, String) From {
                {NameOf(CWManageCredentialsDto.ManageUrl), manageUrl},
                {NameOf(CWManageCredentialsDto.CompanyId), companyId},
                {NameOf(CWManageCredentialsDto.PublicKey), publicKey},
                {NameOf(CWManageCredentialsDto.PrivateKey), privateKey}
            }

        Try
            response = CWManageApiHttpClient.GetRequest(Of CredentialsTestResponseDto)(_controlCenter, $"{CWManageApis.ConfigurationApi}/testcredentials", Nothing, headers)
        Catch ex As Exception
            LogDebugEvent(ex.Message)
            LogEvent("ERROR: " & ex.Message)
        End Try

        Return response
    End Function

    Public Function GetMappingsForDisplay() As CWManageCompanyMappingResponseDto Implements ICWManageService.GetMappingsForDisplay
        ' Nothing is passed as manageIds here, and whatever mapping the repository returns for
        ' that is posted as the request body.
        Dim maps As IDictionary(Of Integer, Integer) = _pluginRepository.GetManageToAutomateMapping(Nothing)

        Dim pluginStatus As CWManagePluginStatusDto = _pluginRepository.GetPluginStatus()

        Dim response As CWManageCompanyMappingResponseDto = CWManageApiHttpClient.PostRequest(Of CWManageCompanyMappingResponseDto)(
            _controlCenter,
            CWManageApis.CompanyMappingsApi,
            maps)

        'Replace automateIds in display objects with current company names from Automate
        Dim automateNames = _pluginRepository.GetAutomateCompanyNames(response.DisplayItems.Select(Function(map) map.AutomateId))
        ' Items whose AutomateId has no name in the host lookup keep the AutomateName the stub
        ' sent.
        For Each displayItem In response.DisplayItems
            Dim val As String = Nothing
            If automateNames.TryGetValue(displayItem.AutomateId, val) Then
                displayItem.AutomateName = val
            End If

            ' Issues are computed for each item against the configuration issues returned in the
            ' same stub response.
            displayItem.Issues = HasIssueHelper.GetIssues(displayItem, response.ConfigurationIssues)
        Next

        LogDebugEvent($"response.IsEnabled: {response.IsEnabled}")
        LogDebugEvent($"pluginStatus.IsEnabled: {pluginStatus.IsEnabled}")
        LogDebugEvent($"pluginStatus.IsInstalled: {pluginStatus.IsInstalled}")

        ' And evaluates all three operands. The display is enabled only when the stub flag, the
        ' local enabled flag and the local installed flag are all True.
        response.IsEnabled = response.IsEnabled And pluginStatus.IsEnabled And pluginStatus.IsInstalled

        Return response
    End Function

    Public Function GetManageToAutomateMapping(manageIds() As Integer) As IDictionary(Of Integer, Integer) Implements ICWManageService.GetManageToAutomateMapping
        Return _pluginRepository.GetManageToAutomateMapping(manageIds)
    End Function

    ''' <summary>
    ''' This method is Private but bound through Implements, so it can be called only through an
    ''' ICWManageService reference.
    ''' </summary>
    Private Sub ICWManageService_SaveMappings(mapping As List(Of CWManageCompanyMappingDisplayDto)) Implements ICWManageService.SaveMappings
        ' IIf returns Object, so the selected enum value is converted back to the type of the
        ' Usage property. UsedForBilling False maps to None.
        Dim cwManageCompanyMappingDtos As List(Of CWManageCompanyMappingDto) =
                mapping.Select(Function(m) New CWManageCompanyMappingDto() With {
                                   .AutomateId = m.AutomateId,
                                   .ManageId = m.ManageId,
                                   .BridaTixId = m.BridaTixId,
                                   .Usage = IIf(m.UsedForBilling, CWManageUsageTypeDto.Billing, CWManageUsageTypeDto.None)
                                        }).ToList()
        ' Exceptions from the post propagate to the caller, unlike in the credential lookups
        ' above.
        Dim response As CWManageSaveCompanyMappingsResponseDto = CWManageApiHttpClient.PostRequest(Of CWManageSaveCompanyMappingsResponseDto)(_controlCenter, CWManageApis.SaveCompanyMappingsApi, cwManageCompanyMappingDtos)
    End Sub

    ''' <summary>
    ''' Builds the callback service's dependencies from the host in order: the push settings
    ''' repository, then the alerts configuration service, then CallbackService.
    ''' </summary>
    Private Shared Function CreateCallbackService(controlCenter As LabTech.Interfaces.IControlCenter) As CallbackService
        Dim pushSettingsRepository As PushSettingsRepository = New PushSettingsRepository(controlCenter)
        Dim alertsConfigurationService As AlertsConfigurationService = New AlertsConfigurationService(controlCenter,
            pushSettingsRepository)

        Return New CallbackService(controlCenter, alertsConfigurationService)
    End Function

    ''' <summary>
    ''' The checks run in order: a stub that cannot reach the server gives InboundConnectionError,
    ''' then any health status other than Healthy gives ServiceDegraded, and otherwise the result is
    ''' Healthy.
    ''' </summary>
    Public Function GetStubStatus() As ComponentStatus Implements ICWManageService.GetStubStatus

        Try
            Dim healthCheckDto As HealthCheckDto = CWManageApiHttpClient.GetRequest(Of HealthCheckDto)(Me._controlCenter, CWManageApis.HealthApi, Nothing, Nothing)

            If Not healthCheckDto.CanConnectToCWAServer Then Return ComponentStatus.InboundConnectionError

            If healthCheckDto.HealthStatus <> HealthStatus.Healthy Then Return ComponentStatus.ServiceDegraded

            Return ComponentStatus.Healthy
        Catch ex As Net.Http.HttpRequestException
            ' Matches the message text that EnsureSuccessStatusCode produces, so a 503 from the
            ' stub, including one on the 401 retry, counts as degraded rather than unreachable.
            ' Any other HTTP failure is reported as an outbound connection error.
            If ex.Message.Contains("Response status code does not indicate success: 503") Then
                Return ComponentStatus.ServiceDegraded
            End If

            Return ComponentStatus.OutboundConnectionError
        Catch ex As Exception
            LogEvent($"DEBUG: HTTP request to Ixrotix CW Stub failed {ex}")

            Return ComponentStatus.OutboundConnectionError
        End Try
    End Function
End Class
