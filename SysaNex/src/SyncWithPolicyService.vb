' Finds the managed computers whose company is set to sync features from its policy, and queues a
' command on each one that installs the features its policy enables. GetComputerAndGzEndpointIds
' builds the computer-to-endpoint list, either from the client API or from a database query over
' the policy-mode companies that GetGzCompanyIds returns. SyncEndpointsWithPolicy then loads
' license, inventory and policy data once for the whole run, and walks the list one computer at a
' time. GetInstallFeaturesFromPolicy turns a policy's settings JSON into feature names and is also
' used by InstallFeatures, which serves a single computer in either package or policy mode.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class SyncWithPolicyService

    ''' <summary>
    ''' Returns one EndpointInfo per computer, pairing its RMM computer id with its endpoint id. The
    ''' result is empty when no company uses policy sync, and it may be partial if the database step
    ''' fails partway.
    ''' </summary>
    Public Function GetComputerAndGzEndpointIds(ByRef objHost As LabTech.Interfaces.IControlCenter) As List(Of EndpointInfo)
        Dim result As New List(Of EndpointInfo)

        ' When endpoint management registration is active, the associations come straight from the
        ' client API and the database query below is skipped. That branch does not filter by
        ' company sync mode or by operating system.
        If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
            Dim computerAssociations As List(Of ComputerAssociationDto) = ClientApiHttpClient.GetRequest(Of List(Of ComputerAssociationDto))(objHost, "/api/computers/associations", Nothing)
            ' RmmEndpointId is converted with CInt, so a value that is not numeric throws here,
            ' outside the Try below.
            result.AddRange(computerAssociations.Select(Function(ca) New EndpointInfo With {
                        .ComputerId = CInt(ca.RmmEndpointId),
                        .EndpointId = ca.BridaTixEndpointId
                    }))

            Return result
        End If

        Dim gzCompanyIds As List(Of String) = GetGzCompanyIds(objHost)

        ' Returning early here also avoids building an empty IN () list in the SQL below.
        If gzCompanyIds.Count = 0 Then
            Functions.LogEvent("DEBUG-ALL: No GZ companies with sync with policy", False, Nothing)
            Return result
        End If

        Try
            Dim parameters As List(Of LabTech.Interfaces.IQueryParameter) = New List(Of LabTech.Interfaces.IQueryParameter) From {
                New LabTech.Interfaces.QueryParameter("@gzCompanyIds", String.Join(", ", gzCompanyIds.ToArray))
            }
            ' The ids arrive already quoted from GetGzCompanyIds. Each one has its outer quotes
            ' trimmed, backslashes and single quotes doubled, and is then re-quoted. For example
            ' "'ab'c'" trims to "ab'c" and becomes "'ab''c'", and the list joins as "'x', 'y'".
            Dim safeCompanyIds As String = String.Join(", ", gzCompanyIds.Select(Function(companyId) "'" & companyId.Trim("'"c).Replace("\", "\\").Replace("'", "''") & "'").ToArray())
            Dim query As New LabTech.Interfaces.ParameterizedQuery3 With {
                .Query = "SELECT `gz_computers`.`computerId`, `gz_computers`.`endpointId` 
                    FROM `plugin_ixrotix_gz_computers` `gz_computers`
                    LEFT JOIN `inv_operatingsystem` `inv_opsystem` ON `gz_computers`.`computerId`=`inv_opsystem`.`ComputerID`
                    WHERE `gz_computers`.`customerId` IN (" + safeCompanyIds + ")
                    AND `inv_opsystem`.`Name` LIKE '%Microsoft%'",
                .Parameters = parameters
            }
            ' The query runs with no parameters, so the company list is built into the SQL text
            ' itself. The WHERE test on inv_opsystem.Name also drops computers with no
            ' operating-system row, because LIKE on a NULL name is never true.
            Dim dbResultSet As DataSet = Database.GetSQLDataSet(objHost, query.Query, Nothing)
            ' Every row is converted with CInt and CStr. A NULL or non-numeric value throws into
            ' the Catch, and rows added before it stay in the result.
            For Each row As DataRow In dbResultSet.Tables(0).Rows
                result.Add(New EndpointInfo() With {
                    .ComputerId = CInt(row("computerId")),
                    .EndpointId = CStr(row("endpointId"))
                })
            Next
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Dim commandService As New ComputerCommandService(objHost)
            commandService.SendErrorMessageWithoutComputer("[Recurrent sync with policy] " & ex.Message.ToString())
        End Try

        For Each endpointInfo As EndpointInfo In result
            Functions.LogEvent("DEBUG-ALL: List of installed endpoint ids: " & endpointInfo.EndpointId & " " & CType(endpointInfo.ComputerId, String), False, Nothing)
        Next

        Return result
    End Function

    ''' <summary>
    ''' The run follows a fixed order. It fetches licenses per company, then the inventory per
    ''' company, then only the policies that the inventory references, then one authorization token.
    ''' After that it visits each endpoint. Every lookup table is built before the loop, so the loop
    ''' itself makes no API calls except through helpers.
    ''' </summary>
    Public Sub SyncEndpointsWithPolicy(ByRef objHost As LabTech.Interfaces.IControlCenter, endpointInfoList As List(Of EndpointInfo))
        Functions.LogEvent("DEBUG-ALL: Called sync endpoints with policy", False, Nothing)

        Dim accessUrl As Object = Functions._getAPIACCESSURL(objHost)
        Dim apiKey As Object = Functions._getAPIKEY(objHost)
        Dim gzCompanyIds = GetGzCompanyIds(objHost)
        ' GetGzCompanyIds returns quoted ids, so every single quote is stripped here to get the
        ' raw form the API expects. For example "'abc'" becomes "abc". The licenses dictionary is
        ' keyed by this stripped form.
        Dim companyIds As List(Of String) = gzCompanyIds.Select(Function(companyId) String.Format("{0}", companyId.Replace("'", ""))).ToList()

        Dim availableLicensesDictionary As Dictionary(Of String, BridaTix_API_Response_getLicenseInfo) = GetAllAvailableLicensesWithDetails(CStr(accessUrl), CStr(apiKey), companyIds)

        Dim networkInventoryDetails = GetNetworkInventoryDetails(CStr(accessUrl), CStr(apiKey), companyIds, endpointInfoList)

        Dim availablePoliciesDictionary As Dictionary(Of String, BridaTix_API_Response_getPolicyDetails) = GetAllAvailablePoliciesWithDetails(CStr(accessUrl), CStr(apiKey), networkInventoryDetails.PolicyIds)

        Dim authTokenOperations As New List(Of String) From {"addfeatures", "removefeatures", "competitorproductsassessment", "competitorproductsremoval"}
        ' A single token, with its certificate, covers the four operations listed above. It is
        ' shared by every command sent in this run.
        Dim authTokenResponse As AuthService_API_Response_AuthToken = AuthService_Functions.getEndpointOperationsAuthorizationToken(objHost, authTokenOperations, Nothing)
        Dim commandService As New ComputerCommandService(objHost)

        For Each endpointInfo As EndpointInfo In endpointInfoList

            Try
                Dim endpointDetails As getNetworkInventoryItems_Item = Nothing
                ' Computers that are absent from the inventory are skipped. This covers endpoints
                ' outside the policy-mode companies and those that the inventory filters exclude.
                If Not networkInventoryDetails.EndpointDetailsDictionary.TryGetValue(endpointInfo.ComputerId, endpointDetails) Then
                    Functions.LogEvent("DEBUG-ALL: Could not find Ixrotix information for computer id: " & endpointInfo.ComputerId, False, Nothing)
                    Continue For
                End If

                Dim isRelay As Boolean = endpointDetails.details.managedRelay
                Dim isExchangeServer As Boolean = endpointDetails.details.managedExchangeServer
                ' The inventory was already filtered on these same flags, so this check guards the
                ' per-item details again. Relays and Exchange servers are never sent the command.
                If Not endpointDetails.details.managedWithBest Or isRelay = True Or isExchangeServer = True Then
                    Functions.LogEvent("DEBUG-ALL: endpoint is not installed or is relay or is exchange: " & endpointInfo.EndpointId, False, Nothing)
                    Continue For
                End If

                Dim policyDetails As BridaTix_API_Response_getPolicyDetails = Nothing
                ' Only policies whose fetch returned a result are in the dictionary, so an
                ' endpoint whose policy could not be loaded is skipped without an error message.
                If Not availablePoliciesDictionary.TryGetValue(endpointDetails.details.policy.id, policyDetails) Then
                    Continue For
                End If

                ' The typed settings object is serialized back to a JSON string so that
                ' GetInstallFeaturesFromPolicy can query it by path with JObject.
                Dim policySettingsString As String = (New Web.Script.Serialization.JavaScriptSerializer()).Serialize(policyDetails.result.settings)

                Functions.LogEvent("DEBUG-ALL: policyId " & policyDetails.result.id, False, Nothing)
                Functions.LogEvent("DEBUG-ALL: companyId " & endpointDetails.companyId, False, Nothing)

                Dim licenseInfo As BridaTix_API_Response_getLicenseInfo = Nothing
                ' This lookup uses the inventory's companyId. It only succeeds when that value
                ' matches the stripped id used as the license key.
                If Not availableLicensesDictionary.TryGetValue(endpointDetails.companyId, licenseInfo) Then
                    Continue For
                End If

                Functions.LogEvent("DEBUG-ALL: licenseInfo " & licenseInfo.id, False, Nothing)

                Dim features As List(Of String) = GetInstallFeaturesFromPolicy(objHost, endpointInfo.ComputerId, policySettingsString, licenseInfo)
                ' Nothing means GetInstallFeaturesFromPolicy caught an exception and already
                ' reported it. A second, sync-specific message is sent for the same computer.
                If features Is Nothing Then
                    Functions.LogEvent("DEBUG-ALL: Could not retrieve features from policy for computer: " & endpointInfo.ComputerId, False, Nothing)
                    commandService.SendErrorMessage("[Recurrent sync with policy] Could not retrieve features from policy", endpointInfo.ComputerId)
                    Continue For
                End If

                ' RemoveCompetitors is always True on this path, matching the competitor
                ' operations included in the token request.
                Dim paramsObject As New GZFeaturesParams() With {.Features = features, .AuthToken = authTokenResponse.message, .Certificate = authTokenResponse.certificate, .DownloadURLRMMTool = Functions.getDownloadURLEPSRMM(objHost, endpointInfo.ComputerId), .RemoveCompetitors = True}

                Functions.LogEvent("DEBUG-ALL: Setting parameters", False, Nothing)

                ' The parameters are serialized to JSON, Base64-encoded, then URL-encoded, in that
                ' order. The command handler receives this single string.
                Dim parameters As String = Web.HttpUtility.UrlEncode(Functions.EncodeBase64((New Web.Script.Serialization.JavaScriptSerializer()).Serialize(paramsObject)))

                Dim isComputerOnline As Boolean = CheckIfMachineIsOnline(objHost, endpointInfo.ComputerId)
                Functions.LogEvent($"DEBUG-ALL: Check if machine with computerId {endpointInfo.ComputerId} is online: {isComputerOnline}", False, Nothing)

                ' For an offline machine, queued copies of the same command, those with status 0
                ' or 1, are deleted first. That way repeated sync runs do not stack several
                ' pending 1077 commands that would all run once it reconnects.
                If Not isComputerOnline Then
                    DeletePendingCommands(objHost, endpointInfo.ComputerId, 1077)
                End If

                objHost.SendCommand(endpointInfo.ComputerId, 1077, parameters)
            Catch ex As Exception
                ' Errors are handled per endpoint. One failing computer is logged and reported,
                ' and the loop moves on to the next one.
                Functions.LogEvent("DEBUG: " & ex.Message, False, Nothing)
                commandService.SendErrorMessage("[Recurrent sync with policy] " & ex.Message.ToString(), endpointInfo.ComputerId)
                Continue For
            End Try

        Next

    End Sub

    ''' <summary>
    ''' The result always starts with the two base modules and gains one name per enabled setting.
    ''' Each setting is read as text and compared with "True", which is how Json.NET renders a
    ''' boolean true. Any missing path makes SelectToken return Nothing, so the following call
    ''' throws. The Catch then reports to the computer and returns Nothing for the whole policy.
    ''' </summary>
    Public Function GetInstallFeaturesFromPolicy(ByRef objHost As LabTech.Interfaces.IControlCenter, computerId As Integer, policySettings As String, licenseInfo As BridaTix_API_Response_getLicenseInfo) As List(Of String)
        Try
            Functions.LogEvent("DEBUG-ALL: START GetFeaturesFromPolicy", False, Nothing)

            Dim policySettingsJSON As JObject = JObject.Parse(policySettings)

            Dim features As New List(Of String) From {
                "FileScan", ' base module
                "VulnerabilityAssessment" ' base module
            }

            ' firewall
            Dim firewallEnabled As String = policySettingsJSON.SelectToken("firewall.settings.enable").ToString()
            If firewallEnabled = "True" Then
                features.Add("Firewall")
            End If

            ' hvi
            Dim behavioralScanEnabled As String = policySettingsJSON.SelectToken("antimalware.onAccess.virusControl.enable").ToString()
            If behavioralScanEnabled = "True" Then
                features.Add("BehavioralScan")
            End If

            ' device
            Dim dlpEnabled As String = policySettingsJSON.SelectToken("deviceControl.dataLossPrevention.enable").ToString()
            If dlpEnabled = "True" Then
                features.Add("DataLossPrevention")
            End If

            ' advanced
            Dim powerUser As String = policySettingsJSON.SelectToken("general.advanced.powerUser.enabled").ToString()
            If powerUser = "True" Then
                features.Add("PowerUser")
            End If

            ' edr
            Dim edrSensor As String = policySettingsJSON.SelectToken("edrSensor.general.enabled").ToString()
            ' Four features need both the policy switch and the matching license flag:
            ' EventCorrelator, VolumeEncryption, IntegrityMonitor and PatchManagement. For
            ' example, edrSensor "True" with manageEventCorrelator False leaves EventCorrelator
            ' out.
            If edrSensor = "True" And licenseInfo.result.manageEventCorrelator Then
                features.Add("EventCorrelator")
            End If

            ' encryption
            Dim manageEncryption As String = policySettingsJSON.SelectToken("encryption.enabled").ToString()
            If manageEncryption = "True" And licenseInfo.result.manageEncryption Then
                features.Add("VolumeEncryption")
            End If

            ' exploit
            Dim antiExploitEnabled As String = policySettingsJSON.SelectToken("antimalware.antiExploit.enable").ToString()
            If antiExploitEnabled = "True" Then
                features.Add("AntiExploit")
            End If

            ' incidents
            Dim managedIntegrityMonitoring As String = policySettingsJSON.SelectToken("integrityMonitor.realTime.enabled").ToString()
            If managedIntegrityMonitoring = "True" And licenseInfo.result.manageIntegrityMonitoring Then
                features.Add("IntegrityMonitor")
            End If

            ' patch managment
            Dim patchManagmentMaintenanceWindows As List(Of JToken) = policySettingsJSON.SelectToken("patchManagement.maintenanceWindows").ToList()
            ' Patch management has no on/off switch here. It is added when the policy has at least
            ' one maintenance window and the license allows it, so an empty window array means no
            ' PatchManagement.
            If patchManagmentMaintenanceWindows IsNot Nothing And patchManagmentMaintenanceWindows.Count > 0 And licenseInfo.result.managePatchManagement Then
                features.Add("PatchManagement")
            End If

            ' web
            Dim contentControlTrafficEnabled As String = policySettingsJSON.SelectToken("contentControl.traffic.enable").ToString()
            ' The four web-related features are only considered when traffic control is enabled.
            ' If it is not, none of the contentControl sub-settings are read at all.
            If contentControlTrafficEnabled = "True" Then

                Dim contentControlApplications As String = policySettingsJSON.SelectToken("contentControl.application.enable").ToString()
                Dim contentControlDataProtection As String = policySettingsJSON.SelectToken("contentControl.dataProtection.enable").ToString()
                Dim contentControlWebAccess As String = policySettingsJSON.SelectToken("contentControl.webAccess.enable").ToString()

                Dim isUserControlEnabled As New List(Of String) From {
                    contentControlApplications,
                    contentControlDataProtection,
                    contentControlWebAccess
                }

                ' Contains("True") makes UserControl depend on any one of the three switches. For
                ' example, only webAccess "True" is enough.
                If isUserControlEnabled.Contains("True") Then
                    features.Add("UserControl")
                End If

                Dim trafficScanWebTraffic As String = policySettingsJSON.SelectToken("contentControl.traffic.trafficScan.webTraffic").ToString()
                Dim trafficScanEmailTraffic As String = policySettingsJSON.SelectToken("contentControl.traffic.trafficScan.emailTraffic").ToString()

                Dim isTrafficScanEnabled As New List(Of String) From {
                    trafficScanWebTraffic,
                    trafficScanEmailTraffic
                }

                ' Either web or email traffic scanning being "True" adds TrafficScan.
                If isTrafficScanEnabled.Contains("True") Then
                    features.Add("TrafficScan")
                End If

                Dim contentControlAntiphishing As String = policySettingsJSON.SelectToken("contentControl.antiphishing.enable").ToString()
                If contentControlAntiphishing = "True" Then
                    features.Add("Antiphishing")
                End If

                Dim contentControlNetworkMonitor As String = policySettingsJSON.SelectToken("contentControl.networkMonitor.enable").ToString()
                If contentControlNetworkMonitor = "True" Then
                    features.Add("NetworkMonitor")
                End If
            End If

            Functions.LogEvent("DEBUG: Features to be installed from policy: " & String.Join(", ", features.ToArray()), False, Nothing)
            Return features
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Dim commandService As New ComputerCommandService(objHost)
            commandService.SendErrorMessage(ex.Message.ToString(), computerId)
            Return Nothing
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH GetFeaturesFromPolicy", False, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Returns the ids of companies whose association is set to policy sync, each wrapped in single
    ''' quotes for use in SQL. If the API call fails, the error is reported and an empty list is
    ''' returned, which callers treat as "no companies".
    ''' </summary>
    Private Function GetGzCompanyIds(ByRef objHost As LabTech.Interfaces.IControlCenter) As List(Of String)
        Dim companyIds As New List(Of String)

        Try
            Dim compAssoc As List(Of CompanyAssociationDto) = ClientApiHttpClient.GetRequest(Of List(Of CompanyAssociationDto))(objHost, "/api/clientassociations", Nothing)
            companyIds = compAssoc.Where(Function(ca) ca.FeaturesSyncMode = FeaturesSyncMode.Policy).Select(Function(ca) ca.BridaTixCompanyId).ToList()

        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Dim commandService As New ComputerCommandService(objHost)
            commandService.SendErrorMessageWithoutComputer(ex.Message.ToString())
        End Try

        ' For example, "abc" becomes "'abc'". SyncEndpointsWithPolicy strips these quotes again
        ' before calling the API.
        Dim gzCompanyIds = companyIds.Select(Function(companyId) String.Format("'{0}'", companyId)).ToList()

        Functions.LogEvent("DEBUG-ALL: List of company ids: " + String.Join(", ", gzCompanyIds.ToArray()), False, Nothing)

        Return gzCompanyIds
    End Function

    ''' <summary>
    ''' Installs features on one computer according to its client's sync mode. Package mode derives
    ''' modules and roles from the package details. Policy mode fetches the given policy and the
    ''' company license on each call, then reuses GetInstallFeaturesFromPolicy.
    ''' </summary>
    Public Sub InstallFeatures(ByRef objHost As LabTech.Interfaces.IControlCenter, computer As LabTech.Interfaces.ComputerInfo, endpointId As String, policyId As String, companyId As String)
        Functions.LogEvent($"DEBUG-ALL: InstallFeatures for client id {computer.ClientID}", False, Nothing)
        Dim compAssociationsService As New CompanyAssociationsService(objHost)
        Dim syncMode As FeaturesSyncMode = compAssociationsService.GetFeaturesSyncModeByAssociation(computer.ClientID.ToString())

        Dim removeCompetitorsService As New RemoveCompetitorsService()
        Dim manageFeaturesService As New ManageFeaturesService()
        Dim rawPackageResponse As bridaTix_API_Response_getPackageDetails = Nothing
        Dim features As List(Of String)
        If syncMode = FeaturesSyncMode.Package Then
            rawPackageResponse = removeCompetitorsService.GetPackageDetailsByComputerInfo(objHost, CStr(Functions._getAPIACCESSURL(objHost)), CStr(Functions._getAPIKEY(objHost)), computer.ClientID, computer.LocationID)
        End If

        If syncMode = FeaturesSyncMode.Policy Then

            Dim policyParams As New getPolicyDetails_Params() With {
                .policyId = policyId
            }
            Dim policy As BridaTix_API_Response_getPolicyDetails = BridaTix_API.getPolicyDetails(CStr(Functions._getAPIACCESSURL(objHost)), CStr(Functions._getAPIKEY(objHost)), policyParams)
            Dim policySettingsString As String = (New Web.Script.Serialization.JavaScriptSerializer()).Serialize(policy.result.settings)

            Dim companyParams As New getLicenseInfo_Params() With {
                .companyId = companyId
            }
            Dim licenseInfo As BridaTix_API_Response_getLicenseInfo = BridaTix_API.getLicenseInfo(CStr(Functions._getAPIACCESSURL(objHost)), CStr(Functions._getAPIKEY(objHost)), companyParams)

            Dim syncWithPolicy As New SyncWithPolicyService()
            features = syncWithPolicy.GetInstallFeaturesFromPolicy(objHost, computer.ComputerID, policySettingsString, licenseInfo)
            If features Is Nothing Then
                Functions.LogEvent("DEBUG-ALL: Could not retrieve features from policy for computer: " & computer.ComputerID, False, Nothing)
                ' Returning here sends no command. The failure was already reported to the
                ' computer inside GetInstallFeaturesFromPolicy.
                Return
            End If
        Else
            ' A package response that carries an error property stops the install before any of
            ' its result fields are read.
            If Functions.checkPropertyExists(rawPackageResponse, "error") Then
                Functions.LogEvent("DEBUG: Failed to get Package Details error - " & rawPackageResponse.error.data.details, False, Nothing)
                Return
            End If

            features = manageFeaturesService.GetPackageAvailableModules(objHost, computer.ComputerID, rawPackageResponse.result.modules, rawPackageResponse.result.productType)
            features.AddRange(manageFeaturesService.GetPackageAvailableRoles(objHost, computer.ComputerID, rawPackageResponse.result.roles))
        End If

        Dim featureParameters As String = manageFeaturesService.GetSetFeaturesParamsWithPackage(objHost, features, Functions.getDownloadURLEPSRMM(objHost, computer.ComputerID), True)

        ' Policy mode always sends 1076. Package mode sends 1076 only when the package asks to
        ' remove competitors, and 1074 otherwise.
        If syncMode = FeaturesSyncMode.Policy Then
            objHost.SendCommand(computer.ComputerID, 1076, featureParameters)
        Else
            If rawPackageResponse.result.settings.removeCompetitors Then
                objHost.SendCommand(computer.ComputerID, 1076, featureParameters)
            Else
                objHost.SendCommand(computer.ComputerID, 1074, featureParameters)
            End If
        End If

    End Sub

    ''' <summary>
    ''' A machine counts as online when its LastContact is at most 5 minutes before the current UTC
    ''' time. For example, a contact 4 minutes ago gives 4, so it is online, and 10 minutes gives
    ''' 10, so it is offline. A LastContact that is NULL or does not parse throws to the caller's
    ''' per-endpoint Catch.
    ''' </summary>
    Private Function CheckIfMachineIsOnline(ByRef objHost As LabTech.Interfaces.IControlCenter, computerId As Integer) As Boolean
        Dim parameters As List(Of LabTech.Interfaces.IQueryParameter) = New List(Of LabTech.Interfaces.IQueryParameter) From {
            New LabTech.Interfaces.QueryParameter("@ComputerID", CType(computerId, String))
        }
        Dim lastCheckin As DateTime = DateTime.Parse(CStr(Database.getSQLValue(objHost, "SELECT LastContact FROM `computers` where ComputerID = @ComputerID", parameters)), Globalization.CultureInfo.InvariantCulture)
        Functions.LogEvent($"DEBUG-ALL: Last contact for computerId {computerId}: {lastCheckin}", False, Nothing)
        Dim now As DateTime = DateTime.UtcNow
        Dim minutesSinceCheckin As Integer = CInt(DateDiff(DateInterval.Minute, lastCheckin, now))

        Return minutesSinceCheckin <= 5
    End Function

    ''' <summary>
    ''' Deletes only the rows for this computer and command number that have status 0 or 1. Rows in
    ''' other statuses are kept.
    ''' </summary>
    Private Sub DeletePendingCommands(ByRef objHost As LabTech.Interfaces.IControlCenter, computerId As Integer, commandId As Integer)
        Dim parameters As List(Of LabTech.Interfaces.IQueryParameter) = New List(Of LabTech.Interfaces.IQueryParameter) From {
            New LabTech.Interfaces.QueryParameter("@ComputerID", CType(computerId, String)),
            New LabTech.Interfaces.QueryParameter("@Command", CType(commandId, String))
        }
        Functions.LogEvent($"DEBUG-ALL: Deleting pending commands for computerId {computerId} and commandId {commandId}", False, Nothing)
        Database.setSQLValue(objHost, "DELETE FROM `commands` WHERE ComputerID = @ComputerID and (Status = 0 or Status = 1) and Command = @Command", parameters)
    End Sub

    ''' <summary>
    ''' Fetches each policy one by one and keeps only those with a non-null result. Callers pass
    ''' distinct ids, so Add never meets a duplicate key.
    ''' </summary>
    Private Function GetAllAvailablePoliciesWithDetails(accessUrl As String, apiKey As String, policyIds As List(Of String)) As Dictionary(Of String, BridaTix_API_Response_getPolicyDetails)
        Functions.LogEvent("DEBUG-ALL: Get all available policies", False, Nothing)

        Dim availablePolicyDetailsDictionary As Dictionary(Of String, BridaTix_API_Response_getPolicyDetails) = New Dictionary(Of String, BridaTix_API_Response_getPolicyDetails)()

        For Each policyId As String In policyIds
            Dim policyParams As New getPolicyDetails_Params() With {
                .policyId = policyId
            }
            Dim policy As BridaTix_API_Response_getPolicyDetails = BridaTix_API.getPolicyDetails(accessUrl, apiKey, policyParams)
            If policy.result IsNot Nothing Then
                availablePolicyDetailsDictionary.Add(policyId, policy)
            End If
        Next

        Return availablePolicyDetailsDictionary
    End Function

    ''' <summary>
    ''' Fetches license info for each company and stores it whatever its content, keyed by the id
    ''' exactly as passed in.
    ''' </summary>
    Private Function GetAllAvailableLicensesWithDetails(accessUrl As String, apiKey As String, companyIds As List(Of String)) As Dictionary(Of String, BridaTix_API_Response_getLicenseInfo)
        Functions.LogEvent("DEBUG-ALL: Get all available licenses", False, Nothing)

        Dim availableLicenseInfoDictionary As Dictionary(Of String, BridaTix_API_Response_getLicenseInfo) = New Dictionary(Of String, BridaTix_API_Response_getLicenseInfo)()

        For Each companyId As String In companyIds
            Dim companyParams As New getLicenseInfo_Params() With {
                .companyId = companyId
            }
            availableLicenseInfoDictionary.Add(companyId, BridaTix_API.getLicenseInfo(accessUrl, apiKey, companyParams))
        Next

        Return availableLicenseInfoDictionary
    End Function

    ''' <summary>
    ''' Pages through each company's inventory, recursively and 100 items per page. It keeps only
    ''' items whose endpoint id is in endpointInfoList, keyed by that entry's ComputerId. It also
    ''' collects the distinct policy ids those items use, so only those policies are fetched later.
    ''' </summary>
    Private Function GetNetworkInventoryDetails(accessUrl As String, apiKey As String, companyIds As List(Of String), endpointInfoList As List(Of EndpointInfo)) As NetworkInventoryDetails
        Functions.LogEvent("DEBUG-ALL: Get all available endpoints", False, Nothing)

        Dim availableEndpointDetailsDictionary As Dictionary(Of Integer, getNetworkInventoryItems_Item) = New Dictionary(Of Integer, getNetworkInventoryItems_Item)()

        Dim endpointIds As List(Of String) = endpointInfoList.Select(Function(ei) ei.EndpointId).ToList()

        Dim availablePolicyIds As New List(Of String)

        For Each companyId As String In companyIds
            Dim companyParams As New getNetworkInventoryItems_Params() With {
                .parentId = companyId,
                .filters = New Filters() With {
                    .security = New Filters_Security() With {
                        .management = New Filters_Security_Management() With {
                            .managedWithBest = True,
                            .managedExchangeServers = False,
                            .managedRelays = False
                        }
                    },
                    .type = New Filters_Type() With {
                        .computers = True,
                        .ec2Instances = True,
                        .virtualMachines = True
                    },
                    .depth = New Filters_Depth() With {
                        .allItemsRecursively = True
                    }
                },
                .perPage = 100
            }
            Dim result As bridaTix_API_Response_getNetworkInventoryItems = BridaTix_API.getNetworkInventoryItems(accessUrl, apiKey, companyParams)

            ' The first request carries no page number and serves as page 1. Later pages are
            ' requested explicitly. For example, a pagesCount of 3 gives the initial call plus
            ' pages 2 and 3. A pagesCount of 0 skips the loop, so even the first response's items
            ' are not read.
            For currentPage As Integer = 1 To result.result.pagesCount
                If currentPage > 1 Then
                    companyParams = New getNetworkInventoryItems_Params() With {
                    .parentId = companyId,
                    .filters = New Filters() With {
                        .security = New Filters_Security() With {
                            .management = New Filters_Security_Management() With {
                                .managedWithBest = True,
                                .managedExchangeServers = False,
                                .managedRelays = False
                            }
                        },
                        .type = New Filters_Type() With {
                            .computers = True,
                            .ec2Instances = True,
                            .virtualMachines = True
                        },
                        .depth = New Filters_Depth() With {
                            .allItemsRecursively = True
                        }
                    },
                    .perPage = 100,
                    .page = currentPage
                }
                    result = BridaTix_API.getNetworkInventoryItems(accessUrl, apiKey, companyParams)
                End If

                For Each endpointDetail As getNetworkInventoryItems_Item In result.result.items
                    If endpointIds.Contains(endpointDetail.id) Then
                        ' When several entries share an endpoint id, the first one's ComputerId is
                        ' used.
                        Dim computerId As Integer? = endpointInfoList.FirstOrDefault(Function(ei) ei.EndpointId = endpointDetail.id)?.ComputerId
                        If computerId IsNot Nothing AndAlso Not availableEndpointDetailsDictionary.ContainsKey(computerId.Value) Then
                            ' If the same computer id is seen twice, for example from two
                            ' companies, only the first details are kept.
                            availableEndpointDetailsDictionary.Add(computerId.Value, endpointDetail)
                            availablePolicyIds.Add(endpointDetail.details.policy.id)
                        End If
                    End If
                Next

            Next
        Next

        ' Distinct removes the repeats that arise when many endpoints share a policy, so each
        ' policy is fetched only once.
        Return New NetworkInventoryDetails() With {
            .EndpointDetailsDictionary = availableEndpointDetailsDictionary,
            .PolicyIds = availablePolicyIds.Distinct().ToList()
        }
    End Function

End Class
