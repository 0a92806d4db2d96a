' Implements the host's ISync2 hook. Initialize stores the control-center host, and each
' Syncronize run does nothing further unless the API is validated. When it is, Syncronize pushes
' inventory and computer data, optionally checks connectivity and tenant registration, then
' reloads the access URL, API key and Linux flag into fields. While endpoint-management
' registration is inactive, it then runs the legacy steps in a fixed order: map computers to
' BridaTix endpoints by MAC, queue installs, run Linux and macOS detection, send a command to
' agents in install states 2 or 4, and start a background thread for endpoint detail updates. Each
' step catches its own exceptions, so one failing step does not stop the next.
Imports System.Collections.Specialized
Imports System.Diagnostics.CodeAnalysis
Imports System.IO
Imports LabTech.Interfaces
Imports System.Threading


Public Class iSync2
    Implements LabTech.Interfaces.ISync2

    'Disable warning for unimplemented ISync2 method that is not used.
    <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>
    ReadOnly Property Name As String Implements LabTech.Interfaces.ISync2.Name
        Get
            Return "IxrotixGZ-iSync2"
        End Get
    End Property

    Public _dbHost As IDatabaseAgent

    ''' <summary>
    ''' Set only by Initialize; every method here dereferences it, so Syncronize must not run before
    ''' Initialize.
    ''' </summary>
    Private Property objHost As IControlCenter
    ''' <summary>
    ''' _ACCESSURL and _APIKEY are filled only inside Syncronize after validation; the private
    ''' helpers and the background thread read them from these fields rather than taking them as
    ''' arguments.
    ''' </summary>
    Private Property _ACCESSURL As String
    Private Property _APIKEY As String
    ''' <summary>
    ''' Read at Initialize and again on each sync, so a changed setting takes effect on the next
    ''' run.
    ''' </summary>
    Private Property enableLinux As Boolean

    Public Sub Decommision() Implements LabTech.Interfaces.ISync2.Decommision
        'Nothing for now
    End Sub
    Public Sub Initialize(host As IControlCenter) Implements LabTech.Interfaces.ISync2.Initialize
        objHost = host
        enableLinux = Functions._getEnableLinux(objHost)
    End Sub
    Public Sub Syncronize() Implements LabTech.Interfaces.ISync2.Syncronize
        Try
            Functions.LogEvent("DEBUG-ALL: START iSync2", False, Nothing)
            AppInsightsLogger.LogInfo(objHost, "START iSync2")
            ' When validation fails, only the start and finish logs in Finally run.
            If Functions._getAPIValidated(objHost) Then
                Dim pushService As New PushConnectWiseDataService(objHost)
                AppInsightsLogger.LogInfo(objHost, "START RMMI data sync")
                ' The four push checks run in sequence on one service instance; an exception in
                ' any of them goes to the outer Catch and skips every later step in this run.
                pushService.CheckForInventoryUpdates()
                pushService.CheckForComputersUpdates()
                pushService.CheckPushComputersInfo()
                pushService.CheckAutoDeploymentInfo()
                AppInsightsLogger.LogInfo(objHost, "FINISH RMMI data sync")
                ' The connectivity check is built only while RMM unification is active; the
                ' callback service receives an alerts configuration service that shares the same
                ' settings repository.
                If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                    Dim settingsRepo = New PushSettingsRepository(objHost)
                    Dim callbackService = New CallbackService(objHost, New AlertsConfigurationService(objHost, settingsRepo))
                    Dim connection As New ConnectivityService(objHost, callbackService)
                    connection.CheckConnectivity(True)
                End If
                ' This status call returns a number rather than a Boolean; any nonzero value
                ' triggers tenant registration.
                If IntegrationStatusService.ShouldRegisterTenantInEndpointManagement(objHost) <> 0 Then
                    Dim tenantService As New EndpointManagementTenantService(objHost)
                    tenantService.EnsureTenantRegistrationInEndpointManagement(Globals.IntegrationStatus.RdOnly)
                End If
                ' The credentials are loaded after the push and registration steps, which take
                ' only objHost; the legacy steps below depend on these fields.
                _ACCESSURL = Functions._getAPIACCESSURL(objHost)
                _APIKEY = Functions._getAPIKEY(objHost)
                enableLinux = Functions._getEnableLinux(objHost)
                ' The new-location check runs only when RMM unification is not active.
                If (Not IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost)) Then
                    Functions.NewLocationCheck(objHost, _ACCESSURL, _APIKEY, True)
                End If
                If (Not IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost)) Then
                    ' These legacy steps run one after another on this thread, and only while
                    ' endpoint-management registration is inactive.
                    AutomaticComputerMapping_ClientList() 'BAU
                    InstallCheck() 'BAU(should be deprecated after new process is deployed)
                    If enableLinux Then DetectInstallLinux() 'BAU(should be deprecated after new process is deployed)
                    DetectInstallMacOS() 'BAU(should be deprecated after new process is deployed)
                    TriggerSystemInfoForUpdatingAgentsInstallationState()
                    ' The thread is started and not joined, so Syncronize and its FINISH log can
                    ' complete before the detail updates do; the thread reads _ACCESSURL and
                    ' _APIKEY from the shared fields.
                    Dim thrUpdateDetailsCheck As New Thread(AddressOf UpdateDetailsCheck)
                    thrUpdateDetailsCheck.Start()
                End If
            End If
        Catch ex As Exception
            ' The exception is logged to both sinks and not rethrown, so the host sees a normal
            ' return.
            Functions.LogEvent("DEBUG: " + ex.Message, False, Nothing)
            AppInsightsLogger.LogError(objHost, $"iSync2 Error:{ex}")
        Finally
            AppInsightsLogger.LogInfo(objHost, "FINISH iSync2")
            Functions.LogEvent("DEBUG-ALL: FINISH iSync2", False, Nothing)
        End Try
    End Sub

    Private Sub InstallCheck()
        Try
            Functions.LogEvent("DEBUG-ALL: START GZInstallCheck", False, Nothing)
            AppInsightsLogger.LogInfo(objHost, "START GZInstallCheck")
            Functions.LogEvent("DEBUG: Checking for any devices that require Ixrotix BridaTix deployment.", False, Nothing)
            ' With no deployRetry row, MAX yields NULL and IFNULL supplies 1440 minutes; if
            ' several rows exist, the largest value is used.
            Dim deployRetry As Integer = Database.getSQLValue(objHost, "SELECT IFNULL(MAX(`Value`),1440) as DEPLOYMENTRETRY FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'deployRetry'", Nothing)
            Functions.LogEvent($"DEBUG: Deployment Retry Time :: {deployRetry} minutes", False, Nothing)

            Dim psql As New ParameterizedQuery
            ' @CmdID is fixed at 1070 and passed along with the retry window to the embedded
            ' InstallCheck query, which decides which ComputerIDs come back.
            Dim params As New List(Of IQueryParameter) From {
                    New QueryParameter() With {.Name = "@CmdID", .Data = 1070},
                    New QueryParameter() With {.Name = "@deployRetry", .Data = deployRetry}
                }

            Using reader As StreamReader = New StreamReader(Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.InstallCheck.sql"))
                psql.Parameters = params
                ' The reader is disposed before the query runs; psql keeps only the text that was
                ' read.
                psql.Query = reader.ReadToEnd
            End Using

            Dim rs As DataSet = objHost.ParameterizedQuery(psql)
            ' Each returned row gets an install call; an exception on one computer leaves the loop
            ' through the Catch, so the remaining rows are skipped.
            For Each r As DataRow In rs.Tables(0).Rows
                Functions.installSysaNex(objHost, _ACCESSURL, _APIKEY, r.Item("ComputerID"), True)
            Next
        Catch ex As Exception
            Functions.LogEvent("DEBUG:  " + ex.Message, False, Nothing)
            AppInsightsLogger.LogError(objHost, $"Install check error: {ex}")
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH GZInstallCheck", False, Nothing)
            AppInsightsLogger.LogInfo(objHost, "FINISH GZInstallCheck")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on its own thread, started from Syncronize; no caller waits for it or sees its errors
    ''' except through the logs.
    ''' </summary>
    Private Sub UpdateDetailsCheck()
        Try
            Functions.LogEvent("DEBUG-ALL: START updateDetailsCheck", False, Nothing)
            Functions.LogEvent("DEBUG: Checking for device that need Details updated from BridaTix Console", False, Nothing)
            Dim psql As New ParameterizedQuery

            ' This query takes no parameters; the resource text alone selects rows carrying
            ' computerId and endpointId.
            Using reader As StreamReader = New StreamReader(Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.updateDetailsCheck.sql"))
                psql.Query = reader.ReadToEnd
            End Using
            Dim rs As DataSet = objHost.ParameterizedQuery(psql)
            For Each r As DataRow In rs.Tables(0).Rows
                ' Rows are processed in order, and an exception on one row stops the rows after
                ' it.
                Functions.UpdateManagedEndpointDetails(objHost, _ACCESSURL, _APIKEY, r.Item("computerId"), r.Item("endpointId"))
            Next
        Catch ex As Exception
            Functions.LogEvent("DEBUG: Error in iSync2.updateDetailsCheck", False, Nothing)
            Functions.LogEvent("DEBUG:  " + ex.Message, False, Nothing)
            AppInsightsLogger.LogError(objHost, $"UpdateDetailsCheck error:{ex}")
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH updateDetailsCheck", False, Nothing)
        End Try
    End Sub

    Private Sub DetectInstallMacOS()
        Try
            Functions.LogEvent("DEBUG-ALL: START installCheckMacOS", False, Nothing)
            Functions.LogEvent("DEBUG: Checking for MAC devices that to run Detection proccess", False, Nothing)

            Dim psql As New ParameterizedQuery

            Using reader As StreamReader = New StreamReader(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("SysaNex.DetectInstallMacOS.sql"))
                psql.Query = reader.ReadToEnd()
            End Using

            Dim rs As DataSet = objHost.ParameterizedQuery(psql)

            For Each r As DataRow In rs.Tables(0).Rows
                ' Each computerId from the query is resolved to a ComputerInfo, so the download
                ' URL and the log line can use its ID and name.
                Dim cinfo As ComputerInfo = objHost.GetComputer(r.Item("computerId"))
                Dim gzp As New GZInstallParams With {
                    .DownloadURLRMMTool = Functions.getDownloadURLEPSRMM(objHost, cinfo.ComputerID)
                }

                Functions.LogEvent("DEBUG: Checking if Ixrotix BridaTix is installed on " & cinfo.Name & " (ComputerID: " & cinfo.ComputerID & ")", False, Nothing)
                ' The helper receives this computer's install parameters and the shared
                ' credentials; its installCheck does the per-computer work.
                Dim helper As New helperMacOS(objHost, cinfo, gzp, _ACCESSURL, _APIKEY)
                helper.installCheck()
            Next
        Catch ex As Exception
            ' Only the message is logged here, unlike InstallCheck, which also sends the error to
            ' AppInsightsLogger.
            Functions.LogEvent("DEBUG: " + ex.Message, False, Nothing)
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH installCheckMacOS", False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as DetectInstallMacOS, except that each computer's tracking row is upserted before
    ''' its helper runs.
    ''' </summary>
    Private Sub DetectInstallLinux()
        Try
            Functions.LogEvent("DEBUG-ALL: START installCheckLinux", False, Nothing)
            Functions.LogEvent("DEBUG: Checking for Linux devices that to run Detection proccess", False, Nothing)

            Dim psql As New ParameterizedQuery

            Using reader As StreamReader = New StreamReader(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("SysaNex.DetectInstallLinux.sql"))
                psql.Query = reader.ReadToEnd()
            End Using

            Dim rs As DataSet = objHost.ParameterizedQuery(psql)

            For Each r As DataRow In rs.Tables(0).Rows
                Dim cinfo As ComputerInfo = objHost.GetComputer(r.Item("computerId"))
                Dim gzp As New GZInstallParams With {
                    .DownloadURLRMMTool = Functions.getDownloadURLEPSRMM(objHost, cinfo.ComputerID)
                }

                Functions.LogEvent("DEBUG: Checking if Ixrotix BridaTix is installed on " & cinfo.Name & " (ComputerID: " & cinfo.ComputerID & ")", False, Nothing)

                Dim params As New List(Of IQueryParameter) From {
                    New QueryParameter("@computerId", r.Item("computerId"))
                }
                ' When computerId already has a row, only lastUpdated is refreshed; otherwise a
                ' new row is created with the current time.
                Database.setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`computerId`, `lastUpdated`) VALUES (@computerId, NOW()) ON DUPLICATE KEY UPDATE `lastUpdated` = VALUES(lastUpdated)", params)

                Dim helper As New helperLinux(objHost, cinfo, gzp, _ACCESSURL, _APIKEY)
                helper.installCheck()
            Next
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " + ex.Message, False, Nothing)
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH installCheckLinux", False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the list of clients whose computers still need an endpoint mapping, then maps each
    ''' one through AutomaticComputerMapping_ComputerList with its BridaTix customer ID.
    ''' </summary>
    Private Sub AutomaticComputerMapping_ClientList()
        Try
            Functions.LogEvent("DEBUG-ALL: START AutomaticComputerMapping_ClientList", False, Nothing)
            Functions.LogEvent("DEBUG: Checking for any clients that have computers that require mapping", False, Nothing)

            Dim psql As New ParameterizedQuery
            Dim params As New List(Of IQueryParameter)
            psql.Parameters = params

            If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                ' Selects clients with at least one computer in installState 1 or 2 and no
                ' endpointId above 0; the two LEFT JOINs with IS NOT NULL and IS NULL act as a
                ' semi-join and an anti-join. For example, a computer with installState 2 and
                ' endpointId 0 qualifies, while one with endpointId 17 does not.
                psql.Query =
                    "SELECT DISTINCT ClientID " &
                    "FROM `Computers` " &
                    "LEFT JOIN (SELECT `ComputerID` FROM `plugin_ixrotix_gz_computers` WHERE `installState` IN (1,2)) gzc USING (`ComputerID`) " &
                    "LEFT JOIN (SELECT `ComputerID` FROM `plugin_ixrotix_gz_computers` WHERE `endpointId` > 0 ) gzm USING (`ComputerID`) " &
                    "WHERE gzc.`ComputerID` IS NOT NULL AND gzm.`ComputerID` IS NULL"
            Else
                Using reader As New StreamReader(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("SysaNex.ComputerMappingClientListSQL.txt"))
                    psql.Query = reader.ReadToEnd()
                End Using
            End If

            Dim rs As DataSet = objHost.ParameterizedQuery(psql)

            ' In unification mode, the BridaTix company comes from the client-association API,
            ' which is fetched once for all rows; otherwise the resource query supplies
            ' GZCustomerID directly.
            If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                Dim associations = ClientApiHttpClient.GetRequest(Of List(Of CompanyAssociationDto))(objHost, "/api/clientassociations", Nothing)
                For Each r As DataRow In rs.Tables(0).Rows
                    Dim clientId As Object = r.Item("ClientID")
                    ' SingleOrDefault throws if two associations share one RmmCompanyId, which
                    ' ends the loop through the Catch; a client with no association is skipped.
                    Dim association = associations.SingleOrDefault(Function(ca) ca.RmmCompanyId = clientId)

                    If association Is Nothing = False Then
                        AutomaticComputerMapping_ComputerList(clientId, association.BridaTixCompanyId)
                    End If
                Next
            Else
                For Each r As DataRow In rs.Tables(0).Rows
                    AutomaticComputerMapping_ComputerList(r.Item("ClientID"), r.Item("GZCustomerID"))
                Next
            End If
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " + ex.Message, False, Nothing)
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH AutomaticComputerMapping_ClientList", False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Matches BridaTix managed endpoints under one customer to this client's computers by MAC, and
    ''' stores the endpointId for each unambiguous match.
    ''' </summary>
    Private Sub AutomaticComputerMapping_ComputerList(ClientID As Integer, GZCustomerID As String)
        Try
            Functions.LogEvent("DEBUG-ALL: START AutomaticComputerMapping_ComputerList", False, Nothing)
            Functions.LogEvent("DEBUG: Checking for any computers that need to be mapped to BridaTix for Client ID (" & ClientID & ")", False, Nothing)

            Dim psql As New ParameterizedQuery
            Dim params As New List(Of IQueryParameter)
            ' NameValueCollection keeps several values under one key, so computers that share a
            ' MAC are all kept under that MAC.
            Dim computers As New NameValueCollection
            params.Add(New QueryParameter() With {.Name = "@ClientID", .Data = ClientID})

            Using reader As New StreamReader(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("SysaNex.ComputerMappingComputerListSQL.txt"))
                psql.Parameters = params
                psql.Query = reader.ReadToEnd()
            End Using

            Dim rs As DataSet = objHost.ParameterizedQuery(psql)

            For Each row As DataRow In rs.Tables(0).Rows
                computers.Add(row.Item("MAC"), row.Item("ComputerID"))
            Next

            Functions.LogEvent("DEBUG-ALL: Fetching Computer List from BridaTix", False, Nothing)

            Dim filters As New getEndpointsList_Params_Filters With {
                    .depth = New Filters_Depth With {
                        .allItemsRecursively = True
                    }
                }

            ' Requests managed endpoints under the customer, recursing through all nested items,
            ' 30 per page, starting at page 1.
            Dim getEndpointsList_Params As New getEndpointsList_Params With {
                    .parentId = GZCustomerID,
                    .perPage = 30,
                    .page = 1,
                    .isManaged = True,
                    .filters = filters
                }

            Dim getEndpointsList_Response As bridaTix_API_Response_getEndpointsList = BridaTix_API.getEndpointsList(_ACCESSURL, _APIKEY, getEndpointsList_Params)

            Functions.LogEvent("DEBUG-ALL: Validating API Call did not Error", False, Nothing)
            ' An error property on the first response makes the method log its details and return
            ' without writing anything.
            If Functions.checkPropertyExists(getEndpointsList_Response, "error") Then
                Functions.LogEvent(getEndpointsList_Response.error.data.details, False, Nothing)
                Exit Sub
            End If

            Dim i As Integer = 0
            Functions.LogEvent("DEBUG-ALL: Processing Results", False, Nothing)
            ' The first response only supplies pagesCount, and the loop fetches page 1 again
            ' before advancing. For example, with pagesCount 3 the loop fetches pages 1, 2 and 3
            ' while i counts from 0 to 2.
            While (i < getEndpointsList_Response.result.pagesCount)
                getEndpointsList_Response = BridaTix_API.getEndpointsList(_ACCESSURL, _APIKEY, getEndpointsList_Params)
                For Each item As getEndpointsList_Item In getEndpointsList_Response.result.items
                    ' Only the first MAC of each endpoint is looked up; GetValues returns Nothing
                    ' for an unknown key.
                    Dim matchingComputerIDs As String() = computers.GetValues(item.macs(0))
                    ' A MAC held by two or more local computers counts as ambiguous and is
                    ' skipped, so only a one-to-one match is written.
                    Dim matchingComputerID As String = If(matchingComputerIDs IsNot Nothing AndAlso matchingComputerIDs.Length = 1, matchingComputerIDs(0), Nothing)
                    If matchingComputerID IsNot Nothing Then
                        Dim params2 As New List(Of IQueryParameter)
                        params2.Add(New QueryParameter("@endpointId", item.id))
                        params2.Add(New QueryParameter("@ComputerID", matchingComputerID))
                        ' Upsert keyed on ComputerID: an existing row has its endpointId
                        ' overwritten and both timestamps refreshed.
                        Database.setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`ComputerID`, `endpointId`, `lastUpdated`, `lastModified`) VALUES (@ComputerID, @endpointId, NOW(), NOW()) ON DUPLICATE KEY UPDATE `endpointId` = VALUES(`endpointId`), `lastUpdated` = VALUES(`lastUpdated`), `lastModified` = VALUES(`lastModified`)", params2)
                    End If
                Next
                i += 1
                ' The next page number comes from the page the server reports, not from i.
                getEndpointsList_Params.page = getEndpointsList_Response.result.page + 1
            End While
        Catch ex As Exception
            Functions.LogEvent("DEBUG:  " + ex.Message, False, Nothing)
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH AutomaticComputerMapping_ComputerList", False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends host command 123 to every computer whose installState is 2 or 4; each send has its own
    ''' Try, so one failing computer does not stop the rest.
    ''' </summary>
    Private Sub TriggerSystemInfoForUpdatingAgentsInstallationState()
        Functions.LogEvent("DEBUG-ALL: START TriggerSystemInfoForUpdatingAgentsInstallationState", False, Nothing)

        Try
            Dim computersPsql As New ParameterizedQuery3 With {.Query = "SELECT `computerId` FROM `plugin_ixrotix_gz_computers` WHERE `installState` IN (2,4)"}
            ' Only the Query text of ParameterizedQuery3 is used; it runs through
            ' Database.GetSQLDataSet without parameters.
            Dim computersRs As DataSet = Database.GetSQLDataSet(objHost, computersPsql.Query, Nothing)

            For Each computerRow As DataRow In computersRs.Tables(0).Rows
                Try
                    Functions.LogEvent($"DEBUG: Send command to computer id: {computerRow.Item("computerId")}.", False, Nothing)
                    objHost.SendCommand(computerRow.Item("computerId"), 123, "")
                Catch ex As Exception
                    Functions.LogEvent($"DEBUG: Could not send command to computer id: {computerRow.Item("computerId")}. Exception: {ex.Message}", False, Nothing)
                End Try
            Next

        Catch ex As Exception
            Functions.LogEvent("DEBUG: " + ex.Message, False, Nothing)
        End Try

        Functions.LogEvent("DEBUG-ALL: END TriggerSystemInfoForUpdatingAgentsInstallationState", False, Nothing)
    End Sub

End Class
