''' <summary>
''' Runs the plugin's recurring synchronisation with the host. Initialize builds the services
''' against the host, runs one Syncronize pass at once, then records the assembly version as the
''' DBAGENT setting. Once the API is validated, each Syncronize pass rechecks the key and sends
''' integration statistics. It then removes plugin rows whose clients, locations or computers are
''' gone, purges old malware history and normalises the default package. It also refreshes the
''' package and EDR rule caches and, with RMM unification active, syncs endpoints with policies.
''' Every pass not ended early by a rejected key or an exception then stores whether the callback
''' URL is valid.
''' </summary>
Public Class iSync : Implements LabTech.Interfaces.ISync

    ''' <summary>
    ''' Set by Initialize and cleared by Decommision. Syncronize reads it throughout, so Initialize
    ''' must run first.
    ''' </summary>
    Private Property objHost As LabTech.Interfaces.IControlCenter
    Private Property _apiKeyService As ApiKeyService
    Private Property _callbackService As CallbackService
    Private Property _alertsConfigurationService As AlertsConfigurationService
    ''' <summary>
    ''' Also handed to AlertsConfigurationService in Initialize.
    ''' </summary>
    Private Property _pushSettingsRepository As IPushSettingsRepository
    Private Property _syncWithPolicyService As SyncWithPolicyService
    Private Property _integrationStatisticsService As IntegrationStatisticsService

    Public ReadOnly Property Name As String Implements LabTech.Interfaces.ISync.Name
        Get
            Return "IxrotixGZ-iSync"
        End Get
    End Property

    Public Sub Decommision() Implements LabTech.Interfaces.ISync.Decommision
        objHost = Nothing
    End Sub

    Public Sub Initialize(host As LabTech.Interfaces.IControlCenter) Implements LabTech.Interfaces.ISync.Initialize
        ' Construction order matters: the alerts service takes the push settings repository, and
        ' the callback service takes the alerts service, so each must exist before its consumer.
        objHost = host
        _pushSettingsRepository = New PushSettingsRepository(objHost)
        _apiKeyService = New ApiKeyService(objHost)
        _alertsConfigurationService = New AlertsConfigurationService(objHost, _pushSettingsRepository)
        _callbackService = New CallbackService(objHost, _alertsConfigurationService)
        _syncWithPolicyService = New SyncWithPolicyService
        _integrationStatisticsService = New IntegrationStatisticsService(objHost)
        ' The first pass runs synchronously inside Initialize, before the version row below is
        ' written.
        Syncronize()

        Dim params As New List(Of LabTech.Interfaces.IQueryParameter)(
            {
                New LabTech.Interfaces.QueryParameter("@DBAVersion", System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString())
            }
        )

        ' MySQL REPLACE deletes any row that collides on a unique key and inserts a new one, so
        ' DBAGENT holds the version of the assembly that last ran Initialize.
        Database.setSQLValue(objHost, "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES ('DBAGENT', @DBAVersion)", params)
    End Sub

    ''' <summary>
    ''' Each step decides what happens next. An unvalidated API skips straight to the callback
    ''' check, and a rejected key ends the pass. Failures in statistics or policy sync are
    ''' contained, so later steps still run.
    ''' </summary>
    Public Sub Syncronize() Implements LabTech.Interfaces.ISync.Syncronize
        Try
            Functions.LogEvent("DEBUG-ALL: START iSync Syncronize", False)
            Functions.LogEvent("DEBUG: START iSync Syncronize", False)
            AppInsightsLogger.LogInfo(objHost, "START isync")
            ' generateHash runs on every pass, even before the API is known to be validated.
            generateHash(objHost)
            If (_getAPIValidated(objHost) = True) Then
                Functions.LogEvent("DEBUG: Validating API Key", False)
                Dim apiKeyMessageResult = _apiKeyService.ValidateApiKey(New ApiKeyValidateDto With {.ApiKey = _getAPIKEY(objHost), .ServerAddress = _getAPIACCESSURL(objHost)})
                ' Any result other than Success stores an encrypted "False" in APIVALIDATED. Exit
                ' Sub still runs the Finally block, so the finish logging happens, but the
                ' callback check is skipped.
                If apiKeyMessageResult.ApiKeyValidationResultType <> ApiKeyValidationResultType.Success Then
                    Dim params0 As New List(Of LabTech.Interfaces.IQueryParameter)({New LabTech.Interfaces.QueryParameter("@ApiKeyValidated", AesEncrypt(objHost, "False"))})
                    setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('APIVALIDATED', @ApiKeyValidated) ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)", params0)
                    Exit Sub
                End If

                ' Kept in its own Try so that a statistics failure does not stop the cleanup and
                ' cache refresh below.
                Try
                    LogEvent("DEBUG: " & "Gathering integration statistics", False)
                    AppInsightsLogger.LogInfo(objHost, "Gathering integration statistics")
                    _integrationStatisticsService.SendIntegrationStatistics()
                Catch ex As Exception
                    LogEvent($"DEBUG: Error at gathering integration statistics: {ex.Message}", False)
                    AppInsightsLogger.LogError(objHost, $"Error at gathering integration statistics: {ex}")
                End Try

                'This code does House Keeping
                Functions.LogEvent("DEBUG: " & "Performing cleanup on stale data", False)
                ' Client mappings are only pruned while RMM unification registration is inactive;
                ' while it is active, mappings for clients missing from Clients are kept.
                If Not IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                    Database.setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_clientmapping` WHERE ClientID NOT IN (SELECT `ClientID` FROM `Clients`)")
                End If
                Database.setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_deployment` WHERE ClientID NOT IN (SELECT `ClientID` FROM `Clients`)")
                ' Rows with LocationID 0 are exempt from this location check and can only be
                ' removed by the client check above.
                Database.setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_deployment` WHERE LocationID NOT IN (SELECT `LocationID` FROM `Locations`) AND locationId != 0")
                Database.setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_computers` WHERE computerId NOT IN (SELECT `ComputerID` FROM `Computers`)")
                ' Runs after the computers cleanup, so details for endpoints removed on the line
                ' above are dropped in the same pass.
                Database.setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_computers_gzdetails` WHERE endpointId NOT IN (SELECT `endpointId` FROM `plugin_ixrotix_gz_computers`)")

                'This code does History Table maintenance
                Functions.LogEvent("DEBUG: " & "Performing cleanup on event history", False)
                ' MAX over no matching rows yields NULL, so IFNULL makes a missing
                ' KEEPEVENTHISTORY setting default to 30 days.
                Dim KeepEventHistory As Integer = getSQLValue(objHost, "SELECT IFNULL(MAX(`Value`),30) as `Value` FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'KEEPEVENTHISTORY'")

                ' Zero or a negative value disables the purge, and only the malware history table
                ' is purged. With 30, rows whose timestamp is earlier than the current UTC time
                ' minus 30 days, formatted as YYYY-MM-DDThh:mm:ssZ, are deleted.
                If (KeepEventHistory > 0) Then
                    Dim query As New LabTech.Interfaces.ParameterizedQuery

                    Dim params As New List(Of LabTech.Interfaces.IQueryParameter)({
                        New LabTech.Interfaces.QueryParameter("@KeepDays", KeepEventHistory)
                    })

                    setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_history_malware` WHERE `timestamp` < DATE_FORMAT(DATE_ADD(UTC_TIMESTAMP(), INTERVAL -@KeepDays DAY), '%Y-%m-%dT%TZ')", params)
                End If

                'This code forces all configuration options to integers
                Dim defaultpackage As String = getSQLValue(objHost, "SELECT `Value` FROM `plugin_ixrotix_gz_settings` WHERE `name` = 'DEFAULTPACKAGE'")

                ' The stored value is encrypted, so it is decrypted, edited as text and encrypted
                ' again. For example, "removeCompetitors":true becomes "removeCompetitors":1. Only
                ' that exact spelling, with no space after the colon, is matched, and a later pass
                ' finds nothing left to change.
                If defaultpackage IsNot Nothing Then
                    defaultpackage = AesDecrypt(objHost, defaultpackage)
                    defaultpackage = defaultpackage.Replace("""removeCompetitors"":true", """removeCompetitors"":1")
                    defaultpackage = defaultpackage.Replace("""removeCompetitors"":false", """removeCompetitors"":0")
                    defaultpackage = defaultpackage.Replace("""scanBeforeInstall"":true", """scanBeforeInstall"":1")
                    defaultpackage = defaultpackage.Replace("""scanBeforeInstall"":false", """scanBeforeInstall"":0")
                    defaultpackage = AesEncrypt(objHost, defaultpackage)

                    Dim params0 As New List(Of LabTech.Interfaces.IQueryParameter)({New LabTech.Interfaces.QueryParameter("@DEFAULTPACKAGE", defaultpackage)})
                    setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('DEFAULTPACKAGE', @DEFAULTPACKAGE) ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)", params0)
                End If

                'This code pulls in settings from Ixrotix for Installation Packages
                _getPackageListCache(objHost, _getAPIACCESSURL(objHost), _getAPIKEY(objHost)) 'Pre-populate the Package List
                customRulesCRUD(objHost, _getAPIACCESSURL(objHost), _getAPIKEY(objHost), 0, 0, Nothing) 'Pre-populate the EDR Custom Rules List

                ' Policy sync runs only while RMM unification is active. When no endpoint IDs come
                ' back, Exit Try skips the sync, but the Finally block still logs its end.
                If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                    AppInsightsLogger.LogInfo(objHost, "START Sync with policies")
                    Try
                        Dim endpointInfos As List(Of EndpointInfo) = _syncWithPolicyService.GetComputerAndGzEndpointIds(objHost)
                        If endpointInfos.Count = 0 Then
                            Exit Try
                        End If

                        _syncWithPolicyService.SyncEndpointsWithPolicy(objHost, endpointInfos)
                    Catch ex As Exception
                        ' Failures here are logged and reported without a computer, then swallowed
                        ' so the callback check below still runs.
                        LogEvent("DEBUG: " & ex.Message, False)
                        Dim computerCommandService As New ComputerCommandService(objHost)
                        computerCommandService.SendErrorMessageWithoutComputer("[Recurrent sync with policy] " + ex.Message.ToString())
                    Finally
                        LogEvent("DEBUG-ALL: FINISH iSync Sync with endpoint with policies", False)
                        AppInsightsLogger.LogInfo(objHost, "END Sync with policies")
                    End Try
                End If

            Else
                Functions.LogEvent("DEBUG: Plugin setup has not yet completed; skipping process", False)
            End If
            'Handle case change in pushed URL from the server
            Dim calbackValidationResult = _callbackService.ValidateCallbackUrl(Nothing)
            ' The callback check above runs on every pass that gets this far, whether or not the
            ' API is validated. The stored flag is rewritten only when it is missing or differs
            ' from that result.
            Dim callbackUrlValidated = getSQLValue(objHost, "SELECT `value` FROM `plugin_ixrotix_gz_settings` WHERE `name` = 'CallbackUrlValidated'")
            If callbackUrlValidated Is Nothing OrElse callbackUrlValidated <> calbackValidationResult.IsValid Then
                Dim params As New List(Of LabTech.Interfaces.IQueryParameter)({New LabTech.Interfaces.QueryParameter("@CallbackUrlValidated", calbackValidationResult.IsValid)})
                setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('CallbackUrlValidated', @CallbackUrlValidated) ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)", params)
            End If
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False)
            ' Any other failure in the pass is logged and reported through ComputerCommandService,
            ' in the same way as policy-sync failures.
            Dim computerCommandService As New ComputerCommandService(objHost)
            computerCommandService.SendErrorMessageWithoutComputer("[Recurrent sync with policy] " + ex.Message.ToString())
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH iSync Synchronize", False)
            AppInsightsLogger.LogInfo(objHost, "FINISH iSync")
        End Try

    End Sub


End Class
