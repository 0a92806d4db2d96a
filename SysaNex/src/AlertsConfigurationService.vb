' Stores alert and push-event settings, and the severity score thresholds for ticket categories.
' ConfigureAlerts and ReconfigureCallbackUrl both check
' IntegrationStatusService.IsRmmUnificationRegistrationActive to pick a path. When it is active,
' settings are posted to the client API at /api/alerts. When it is not, ConfigureAlerts saves only
' locally and ReconfigureCallbackUrl edits the settings through the BridaTix API. Thresholds live
' in rows of plugin_ixrotix_gz_category_mapping keyed by category GUID, so
' SaveScoreCategoryThreshold and GetCategoryThresholdModel must agree on which GUIDs they touch.
Imports LabTech.Interfaces

Public Class AlertsConfigurationService
    Private ReadOnly _controlCenter As IControlCenter
    Private ReadOnly _pushSettingsRepository As IPushSettingsRepository

    Public Sub New(controlCenter As IControlCenter, pushSettingsRepository As IPushSettingsRepository)
        _controlCenter = controlCenter
        _pushSettingsRepository = pushSettingsRepository
    End Sub

    Public Sub ConfigureAlerts(alertsConfiguration As AlertsConfigurationDto)
        ' The local save runs first and unconditionally, so the repository keeps the push settings
        ' and history retention even when registration is inactive or the later POST throws.
        _pushSettingsRepository.SavePushEventsSettings(alertsConfiguration.PushEvents, alertsConfiguration.KeepHistoryDays)
        If IntegrationStatusService.IsRmmUnificationRegistrationActive(_controlCenter) Then
            ClientApiHttpClient.PostRequest(Of AlertsConfigurationDto)(_controlCenter, "/api/alerts", alertsConfiguration)
        End If

    End Sub

    Public Function GetAlertsConfiguration() As AlertsConfigurationDto
        ' Unlike the write methods, this read does not check registration status and always goes
        ' to the client API.
        Return ClientApiHttpClient.GetRequest(Of AlertsConfigurationDto)(_controlCenter, "/api/alerts", Nothing)
    End Function

    Public Sub ReconfigureCallbackUrl(callbackUrl As String)
        Dim apiKey = Functions._getAPIKEY(_controlCenter)
        ' The header is built once and shared by both branches, so either path stores the same
        ' Bearer value derived from the API key.
        Dim authHeader = $"Bearer {_pushSettingsRepository.GetAuthorizationHeader(CStr(apiKey))}"

        If IntegrationStatusService.IsRmmUnificationRegistrationActive(_controlCenter) Then
            ' Only PushEvents is populated, with the new callback URL and header; any other
            ' property of the DTO is sent with its default value.
            Dim alerts = New AlertsConfigurationDto() With {
                .PushEvents = New PushEventsConfigurationDto With {
                    .AuthorizationHeader = authHeader,
                    .CallbackUrl = callbackUrl
                }
            }
            ClientApiHttpClient.PostRequest(Of AlertsConfigurationDto)(_controlCenter, "/api/alerts", alerts)
        Else
            Dim accessUrl = Functions._getAPIACCESSURL(_controlCenter)
            Dim pushEventSettingsResponse As BridaTix_API_Response_getPushEventSettings = BridaTix_API.getPushEventSettings(CStr(accessUrl), CStr(apiKey))
            If (pushEventSettingsResponse.error IsNot Nothing) Then
                ' A response saying push settings were never set is treated as a normal state and
                ' not logged, while any other error is logged; both cases return without changing
                ' the remote settings.
                If (Not pushEventSettingsResponse.error.data.details.Contains("Settings for event push service were not set")) Then
                    LogEvent($"DEBUG-ALL: {pushEventSettingsResponse.error.data.details}", False, Nothing)
                End If

                Exit Sub
            End If

            ' This is a read-modify-write: the fetched settings are edited and sent back, so
            ' service type, status and the company and event-type subscriptions keep their current
            ' values and only the URL and authorization change.
            pushEventSettingsResponse.result.serviceSettings.url = callbackUrl
            pushEventSettingsResponse.result.serviceSettings.authorization = authHeader

            Dim pushEventParams = New setPushEventSettings_Params() With {
            .serviceSettings = pushEventSettingsResponse.result.serviceSettings,
            .serviceType = pushEventSettingsResponse.result.serviceType,
            .status = pushEventSettingsResponse.result.status,
            .subscribeToCompanies = pushEventSettingsResponse.result.subscribeToCompanies,
            .subscribeToEventTypes = pushEventSettingsResponse.result.subscribeToEventTypes}

            BridaTix_API.setPushEventSettings(CStr(accessUrl), CStr(apiKey), pushEventParams)

            LogEvent($"DEBUG-ALL: Callback URL was changed for Push Events", False, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Issues three separate UPDATEs, one per severity category GUID. Low is always written as 0
    ''' whatever the model holds, while medium and high take the model's values as strings; e.g.
    ''' MediumThreshold 40 and HighThreshold 75 leave the rows at Low=0, Medium=40, High=75.
    ''' </summary>
    Public Sub SaveScoreCategoryThreshold(model As TicketCategoryThresholdModel)
        Dim sqlQueryParameters = New List(Of IQueryParameter) From {
                New QueryParameter() With {.Name = "@categoryGuid", .Data = TicketCategories.TicketCategory_Ixrotix_Severity_Low.GUID.ToString},
                New QueryParameter() With {.Name = "@scoreThreshold", .Data = CStr(0)}
            }

        setSQLValue(_controlCenter, "UPDATE `plugin_ixrotix_gz_category_mapping` SET `scoreThreshold` = @scoreThreshold WHERE `categoryGuid` = @categoryGuid", sqlQueryParameters)

        sqlQueryParameters = New List(Of IQueryParameter) From {
            New QueryParameter() With {.Name = "@categoryGuid", .Data = TicketCategories.TicketCategory_Ixrotix_Severity_Medium.GUID.ToString},
            New QueryParameter() With {.Name = "@scoreThreshold", .Data = CStr(model.MediumThreshold)}
        }

        setSQLValue(_controlCenter, "UPDATE `plugin_ixrotix_gz_category_mapping` SET `scoreThreshold` = @scoreThreshold WHERE `categoryGuid` = @categoryGuid", sqlQueryParameters)

        sqlQueryParameters = New List(Of IQueryParameter) From {
           New QueryParameter() With {.Name = "@categoryGuid", .Data = TicketCategories.TicketCategory_Ixrotix_Severity_High.GUID.ToString},
           New QueryParameter() With {.Name = "@scoreThreshold", .Data = CStr(model.HighThreshold)}
       }

        setSQLValue(_controlCenter, "UPDATE `plugin_ixrotix_gz_category_mapping` SET `scoreThreshold` = @scoreThreshold WHERE `categoryGuid` = @categoryGuid", sqlQueryParameters)
    End Sub

    Public Function GetCategoryThresholdModel() As TicketCategoryThresholdModel
        Dim sqlQueryParameters = New List(Of IQueryParameter) From {
            New QueryParameter() With {.Name = "@mediumCategoryGuid", .Data = TicketCategories.TicketCategory_Ixrotix_Severity_Medium.GUID.ToString},
            New QueryParameter() With {.Name = "@highCategoryGuid", .Data = TicketCategories.TicketCategory_Ixrotix_Severity_High.GUID.ToString}
        }

        Dim sql = "SELECT * FROM plugin_ixrotix_gz_category_mapping WHERE categoryGuid in (@mediumCategoryGuid, @highCategoryGuid)"
        Dim result = GetSQLData(Of TicketCategoryDatabaseModel)(_controlCenter, sql, sqlQueryParameters)

        LogEvent($"DEBUG-ALL: COUNT {result.Count}", False, Nothing)

        ' Only the medium and high rows are fetched. First throws InvalidOperationException if
        ' either row is missing, so both mapping rows must exist before this is called.
        Dim mediumThreshold = result.First(Function(m) m.CategoryGuid = TicketCategories.TicketCategory_Ixrotix_Severity_Medium.GUID).ScoreThreshold
        Dim highThreshold = result.First(Function(m) m.CategoryGuid = TicketCategories.TicketCategory_Ixrotix_Severity_High.GUID).ScoreThreshold

        Return New TicketCategoryThresholdModel(mediumThreshold, highThreshold)
    End Function
End Class
