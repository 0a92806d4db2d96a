' Updates per-computer plugin state in the plugin_ixrotix_gz_* tables and keeps it in step with
' the remote endpoint API. The toggle routines upsert one row per computer in
' plugin_ixrotix_gz_computers. They either set installState or flip excludeInstall, and an exclude
' change also gets an audit entry of the old and new values. UpdateManagedEndpointDetails pulls
' one endpoint's status from BridaTix_API and upserts it into
' plugin_ixrotix_gz_computers_gzdetails; when the API rejects the endpointId it can call
' togglePendingVerify. NewLocationCheck and createMissingDeploymentPackage drive package and group
' creation, both handing off to CreateClientGroups, and every database write goes through
' setSQLValue with a parameter list.
Imports LabTech.Interfaces
Imports System.Web.Script.Serialization
Imports System.IO
Imports System.Reflection
Imports System.Text

Partial Module Functions

    ''' <summary>
    ''' Upserts the computer's row with installState 20. A new row takes the INSERT columns, while
    ''' an existing row has only installState, lastUpdated and lastModified overwritten, so other
    ''' columns such as excludeInstall keep their values.
    ''' </summary>
    Public Sub togglePendingUninstall(ByVal DBHost As IDatabaseAccess, ByVal computer As LabTech.Interfaces.ComputerInfo)
        Dim queryParams = New List(Of IQueryParameter) From {
            New QueryParameter("@computerId", computer.ComputerID),
            New QueryParameter("@installState", 20)
        }

        ' lastUpdated is stamped 715 minutes before the current database time while lastModified
        ' gets NOW(). togglePendingInstall and togglePendingVerify use the same offset, so after
        ' any of these calls lastUpdated is older than lastModified.
        setSQLValue(DBHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`computerId`, `installState`, `lastUpdated`,`lastModified`) VALUES (@computerId, @installState, DATE_ADD(NOW(), INTERVAL -715 MINUTE), NOW()) ON DUPLICATE KEY UPDATE `installState` = VALUES(installState), `lastUpdated` = VALUES(lastUpdated), `lastModified` = VALUES(lastModified)",
                    queryParams)
    End Sub

    ''' <summary>
    ''' Same upsert as togglePendingUninstall but writes installState 21, and logs a debug line
    ''' first.
    ''' </summary>
    Public Sub togglePendingInstall(ByVal DBHost As IDatabaseAccess, ByVal computer As LabTech.Interfaces.ComputerInfo)
        LogEvent("DEBUG: Toggle pending install", False, Nothing)
        Dim queryParams = New List(Of IQueryParameter)()

        queryParams.Add(New QueryParameter("@computerId", computer.ComputerID))
        queryParams.Add(New QueryParameter("@installState", 21))

        setSQLValue(DBHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`computerId`, `installState`, `lastUpdated`, `lastModified`) VALUES (@computerId, @installState, DATE_ADD(NOW(), INTERVAL -715 MINUTE), NOW()) ON DUPLICATE KEY UPDATE `installState` = VALUES(installState), `lastUpdated` = VALUES(lastUpdated), `lastModified` = VALUES(lastModified)",
                    queryParams)
    End Sub


    ''' <summary>
    ''' Same upsert with installState 99; UpdateManagedEndpointDetails calls this when the API
    ''' rejects a computer's endpointId.
    ''' </summary>
    Public Sub togglePendingVerify(ByVal DBHost As IDatabaseAccess, ByVal computer As LabTech.Interfaces.ComputerInfo)
        Dim queryParams = New List(Of IQueryParameter)()

        queryParams.Add(New QueryParameter("@computerId", computer.ComputerID))
        queryParams.Add(New QueryParameter("@installState", 99))

        setSQLValue(DBHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`computerId`, `installState`, `lastUpdated`,`lastModified`) VALUES (@computerId, @installState, DATE_ADD(NOW(), INTERVAL -715 MINUTE), NOW()) ON DUPLICATE KEY UPDATE `installState` = VALUES(installState), `lastUpdated` = VALUES(lastUpdated), `lastModified` = VALUES(lastModified)",
                    queryParams)
    End Sub

    ''' <summary>
    ''' Sets excludeInstall to 1 and records the change through the audit module. The previous value
    ''' is read before the write, so the audit sees the actual transition.
    ''' </summary>
    Public Sub toggleExcludeInstallOn(ByVal DBHost As IDatabaseAccess, ByVal computer As LabTech.Interfaces.ComputerInfo)
        Dim queryParams = New List(Of IQueryParameter) From {
            New QueryParameter("@computerId", computer.ComputerID),
            New QueryParameter("@excludeInstall", 1)
        }

        ' MAX over the computer's rows wrapped in IFNULL yields 0 when the computer has no row
        ' yet, so a first-time exclusion is audited as changing from 0 to 1.
        Dim oldExcludeInstallValue As Integer = CInt(getSQLValue(DBHost, "SELECT IFNULL(MAX(excludeInstall),0) AS excludeInstall FROM plugin_ixrotix_gz_computers WHERE ComputerID = @computerId", queryParams))
        Dim newExcludeInstallValue As Integer = 1

        ' Unlike the installState toggles, both timestamps use NOW() here.
        setSQLValue(DBHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`computerId`, `excludeInstall`, `lastUpdated`,`lastModified`) VALUES (@computerId, @excludeInstall, NOW(), NOW()) ON DUPLICATE KEY UPDATE `excludeInstall` = VALUES(excludeInstall), `lastUpdated` = VALUES(lastUpdated), `lastModified` = VALUES(lastModified)",
                    queryParams)

        ' The audit is written even when old and new values match, e.g. 1 to 1 when the computer
        ' was already excluded.
        auditFunctions.AuditUpdateComputerExclude(DBHost, computer, CStr(oldExcludeInstallValue), CStr(newExcludeInstallValue))
    End Sub

    ''' <summary>
    ''' Mirror of toggleExcludeInstallOn writing 0 with the same read, write, audit order. A
    ''' computer with no row is audited as 0 to 0 and then gets a row with excludeInstall 0.
    ''' </summary>
    Public Sub toggleExcludeInstallOff(ByVal DBHost As IDatabaseAccess, ByVal computer As LabTech.Interfaces.ComputerInfo)
        Dim queryParams = New List(Of IQueryParameter) From {
            New QueryParameter("@computerId", computer.ComputerID),
            New QueryParameter("@excludeInstall", 0)
        }

        Dim oldExcludeInstallValue As Integer = CInt(getSQLValue(DBHost, "SELECT IFNULL(MAX(excludeInstall),0) AS excludeInstall FROM plugin_ixrotix_gz_computers WHERE ComputerID = @computerId", queryParams))
        Dim newExcludeInstallValue As Integer = 0

        setSQLValue(DBHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`computerId`, `excludeInstall`, `lastUpdated`,`lastModified`) VALUES (@computerId, @excludeInstall, NOW(), NOW()) ON DUPLICATE KEY UPDATE `excludeInstall` = VALUES(excludeInstall), `lastUpdated` = VALUES(lastUpdated), `lastModified` = VALUES(lastModified)",
                    queryParams)

        auditFunctions.AuditUpdateComputerExclude(DBHost, computer, CStr(oldExcludeInstallValue), CStr(newExcludeInstallValue))
    End Sub

    ''' <summary>
    ''' Fetches one endpoint's status from the API and upserts it into
    ''' plugin_ixrotix_gz_computers_gzdetails keyed by endpointId. Any exception is caught, logged,
    ''' and also sent to the computer as an error message, whether it comes from the API call, from
    ''' missing result fields or from date parsing.
    ''' </summary>
    Public Sub UpdateManagedEndpointDetails(ByVal objhost As LabTech.Interfaces.IControlCenter, ByVal _ACCESSURL As String, ByVal _APIKEY As String, ByVal computerId As Integer, ByVal endpointId As String)
        Try
            ' The computer object is used only for log text here; the error path loads it again
            ' when needed.
            Dim computer = objhost.GetComputer(computerId)

            LogEvent("DEBUG-ALL: START updatedManagedEndpointDetails", False, Nothing)
            LogEvent("DEBUG: Updating Endpoint Details for " & computer.Name & " (ComputerID: " & computer.ComputerID & ")", False, Nothing)

            Dim params = New getManagedEndpointDetails_Params() With {
                .endpointId = endpointId
            }

            ' The cast assumes the API returns this response type; if it does not, the resulting
            ' exception lands in the Catch.
            Dim endpointDetails = CType(BridaTix_API.getManagedEndpointDetails(_ACCESSURL, _APIKEY, params), bridaTix_API_Response_getManagedEndpointDetails)

            Dim queryParams = New List(Of IQueryParameter) From {
                New QueryParameter("@endpointId", endpointId)
            }

            ' On an API error the row records apiError 1 with the message. The status columns stay
            ' as they were, because this upsert only touches apiError, apiErrorMsg and
            ' lastUpdated.
            If checkPropertyExists(endpointDetails, "error") Then
                LogEvent("DEBUG: " & endpointDetails.error.data.details, False, Nothing)
                queryParams.Add(New QueryParameter("@apiError", Convert.ToInt32(True)))
                queryParams.Add(New QueryParameter("@apiErrorMsg", endpointDetails.error.data.details))
                setSQLValue(objhost, "INSERT INTO `plugin_ixrotix_gz_computers_gzdetails` (`endpointId`, `apiError`, `apiErrorMsg`, `lastUpdated`) VALUES (@endpointId, @apiError, @apiErrorMsg, NOW()) ON DUPLICATE KEY UPDATE `apiError` = VALUES(`apiError`), `apiErrorMsg` = VALUES(`apiErrorMsg`), `lastUpdated` = VALUES(`lastUpdated`)",
                            queryParams)

                ' Only this specific message triggers recovery; other API errors are just
                ' recorded.
                If endpointDetails.error.data.details.Contains("Invalid value for 'endpointId'") Then
                    ' The computer is marked for verification only when endpoint management
                    ' registration is inactive, but command 123 is sent in both cases.
                    If Not IntegrationStatusService.IsEndpointManagementRegistrationActive(objhost) Then
                        ' A freshly loaded computer object is handed to togglePendingVerify, which
                        ' reads only its ComputerID.
                        Dim updatedComputer = objhost.GetComputer(computerId)

                        togglePendingVerify(objhost, updatedComputer)
                    End If

                    objhost.SendCommand(computerId, 123, "")
                End If

                ' Leaving here still runs the Finally block, so the FINISH log line is written on
                ' this path too.
                Exit Sub
            End If

            ' From here on each parameter name doubles as a column name for the SQL generated
            ' below. Booleans are stored as 0 or 1 through Convert.ToInt32, e.g. True becomes 1.
            queryParams.Add(New QueryParameter("@moveState", CStr(endpointDetails.result.moveState)))

            queryParams.Add(New QueryParameter("@productVersion", endpointDetails.result.agent.productVersion))
            queryParams.Add(New QueryParameter("@engineVersion", endpointDetails.result.agent.engineVersion))

            queryParams.Add(New QueryParameter("@policyName", endpointDetails.result.policy.name))
            queryParams.Add(New QueryParameter("@policyApplied", Convert.ToInt32(endpointDetails.result.policy.applied)))

            queryParams.Add(New QueryParameter("@signatureOutdated", Convert.ToInt32(endpointDetails.result.agent.signatureOutdated)))
            queryParams.Add(New QueryParameter("@signatureUpdateDisabled", Convert.ToInt32(endpointDetails.result.agent.signatureUpdateDisabled)))
            queryParams.Add(New QueryParameter("@productUpdateDisabled", Convert.ToInt32(endpointDetails.result.agent.productUpdateDisabled)))
            queryParams.Add(New QueryParameter("@productOutdated", Convert.ToInt32(endpointDetails.result.agent.productOutdated)))
            queryParams.Add(New QueryParameter("@licensed", CStr(endpointDetails.result.agent.licensed)))
            ' DateTime.Parse uses the current culture and the value is rewritten in yyyy-MM-dd
            ' HH:mm:ss form; text that cannot be parsed throws into the Catch.
            queryParams.Add(New QueryParameter("@lastSeen", DateTime.Parse(endpointDetails.result.lastSeen).ToString("yyyy-MM-dd HH:mm:ss")))

            queryParams.Add(New QueryParameter("@malwareInfected", Convert.ToInt32(endpointDetails.result.malwareStatus.infected)))
            queryParams.Add(New QueryParameter("@malwareDetection", Convert.ToInt32(endpointDetails.result.malwareStatus.detection)))

            queryParams.Add(New QueryParameter("@antimalware", Convert.ToInt32(endpointDetails.result.modules.antimalware)))
            queryParams.Add(New QueryParameter("@firewall", Convert.ToInt32(endpointDetails.result.modules.firewall)))
            queryParams.Add(New QueryParameter("@contentControl", Convert.ToInt32(endpointDetails.result.modules.contentControl)))
            queryParams.Add(New QueryParameter("@powerUser", Convert.ToInt32(endpointDetails.result.modules.powerUser)))
            queryParams.Add(New QueryParameter("@deviceControl", Convert.ToInt32(endpointDetails.result.modules.deviceControl)))
            queryParams.Add(New QueryParameter("@advancedThreatControl", Convert.ToInt32(endpointDetails.result.modules.advancedThreatControl)))
            queryParams.Add(New QueryParameter("@applicationControl", Convert.ToInt32(endpointDetails.result.modules.applicationControl)))
            queryParams.Add(New QueryParameter("@encryption", Convert.ToInt32(endpointDetails.result.modules.encryption)))
            queryParams.Add(New QueryParameter("@networkAttackDefense", Convert.ToInt32(endpointDetails.result.modules.networkAttackDefense)))
            queryParams.Add(New QueryParameter("@advancedAntiExploit", Convert.ToInt32(endpointDetails.result.modules.advancedAntiExploit)))
            queryParams.Add(New QueryParameter("@edrSensor", Convert.ToInt32(endpointDetails.result.modules.edrSensor)))
            queryParams.Add(New QueryParameter("@hyperDetect", Convert.ToInt32(endpointDetails.result.modules.hyperDetect)))
            queryParams.Add(New QueryParameter("@remoteEnginesScanning", Convert.ToInt32(endpointDetails.result.modules.remoteEnginesScanning)))
            queryParams.Add(New QueryParameter("@sandboxAnalyzer", Convert.ToInt32(endpointDetails.result.modules.sandboxAnalyzer)))
            queryParams.Add(New QueryParameter("@riskManagement", Convert.ToInt32(endpointDetails.result.modules.riskManagement)))
            queryParams.Add(New QueryParameter("@patchManagement", Convert.ToInt32(endpointDetails.result.modules.patchManagement)))
            queryParams.Add(New QueryParameter("@integrityMonitoring", Convert.ToInt32(endpointDetails.result.modules.integrityMonitoring)))

            ' Resetting apiError to 0 and apiErrorMsg to null clears any error left by an earlier
            ' failed call for this endpoint.
            queryParams.Add(New QueryParameter("@apiError", Convert.ToInt32(False)))
            queryParams.Add(New QueryParameter("@apiErrorMsg", Nothing))

            ' The three loops walk the same list in the same order so column names, placeholders
            ' and update assignments line up. With only @endpointId and @moveState the text would
            ' be INSERT INTO ... (`endpointId`, `moveState`, `lastUpdated`) VALUES
            ' (@endpointId,@moveState,NOW()) ON DUPLICATE KEY UPDATE `endpointId` =
            ' VALUES(endpointId), `moveState` = VALUES(moveState), `lastUpdated` =
            ' VALUES(lastUpdated).
            Dim valueNames As New StringBuilder("INSERT INTO `plugin_ixrotix_gz_computers_gzdetails` (")
            For Each value In queryParams
                ' Column names are built by stripping the leading "@" from each parameter name, so
                ' "@moveState" becomes `moveState`. Every parameter added above must be named "@"
                ' plus an existing column of plugin_ixrotix_gz_computers_gzdetails, or the
                ' generated SQL fails.
                valueNames.Append("`" & Right(value.Name, value.Name.Length - 1) & "`, ")
            Next
            ' lastUpdated closes each of the three lists, which is why every loop can end its
            ' items with a separator.
            valueNames.Append("`lastUpdated`) VALUES (")

            For Each value In queryParams
                valueNames.Append(value.Name & ",")
            Next
            valueNames.Append("NOW()) ON DUPLICATE KEY UPDATE ")

            For Each value In queryParams
                valueNames.Append("`" & Right(value.Name, value.Name.Length - 1) & "` = VALUES(" & Right(value.Name, value.Name.Length - 1) & "), ")
            Next
            valueNames.Append("`lastUpdated` = VALUES(lastUpdated)")

            setSQLValue(objhost, valueNames.ToString, queryParams)
        Catch ex As Exception
            LogEvent("DEBUG: Error in Functions.UpdateManagedEndpointDetails", False, Nothing)
            LogEvent("DEBUG: " & ex.Message, False, Nothing)

            ' The error text goes back to the affected computer as well as to the log.
            Dim computerCommandService As ComputerCommandService = New ComputerCommandService(objhost)
            computerCommandService.SendErrorMessage(ex.Message.ToString, computerId)
        Finally
            LogEvent("DEBUG-ALL: FINISH updatedManagedEndpointDetails", False, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Runs the query stored in the embedded resource SysaNex.NewLocationCheckSQL.txt and calls
    ''' CreateClientGroups for each returned row, passing _fromDBHost through. The query text must
    ''' return ClientID, GZCustomerID and LocationID columns.
    ''' </summary>
    Public Sub NewLocationCheck(ByVal objhost As LabTech.Interfaces.IControlCenter, ByVal _ACCESSURL As String, ByVal _APIKEY As String, Optional ByVal _fromDBHost As Boolean = False)
        Try
            LogEvent("DEBUG-ALL: START NewLocationCheck", False, Nothing)
            LogEvent("DEBUG: Checking for newly created Locations that need to have Groups and Packages Created.", False, Nothing)

            Dim sql = New ParameterizedQuery
            Dim params = New List(Of IQueryParameter)

            ' If the resource name does not match, GetManifestResourceStream returns Nothing and
            ' the StreamReader constructor throws, which the Catch logs.
            Using reader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("SysaNex.NewLocationCheckSQL.txt"))
                sql.Query = reader.ReadToEnd
            End Using

            ' The query runs without parameters, and only the first result table is read.
            Dim ds As DataSet = CType(objhost, IDatabaseAccess).ParameterizedQuery(sql)

            ' The loop sits inside the Try, so an exception for one row stops the remaining rows
            ' from being processed.
            For Each row As DataRow In ds.Tables(0).Rows
                CreateClientGroups(objhost, _ACCESSURL, _APIKEY, row.Item("ClientID"), row.Item("GZCustomerID"), row.Item("LocationID"), _fromDBHost, False, False, False, False)
            Next
        Catch ex As Exception
            LogEvent("DEBUG:  " & ex.Message, False, Nothing)

            ' Errors go both to the local log and to AppInsightsLogger, the latter with the full
            ' exception text including the stack trace.
            AppInsightsLogger.LogError(objhost, $"NewLocationCheck error: {ex}")
        Finally
            LogEvent("DEBUG-ALL: FINISH NewLocationCheck", False, Nothing)

            AppInsightsLogger.LogInfo(objhost, "FINISH NewLocationCheck")
        End Try
    End Sub

    ''' <summary>
    ''' Either creates a client-level deployment package or creates the client's groups, depending
    ''' on the value _getCreateLocationGroups returns for the client. Nothing happens when RMM
    ''' unification registration is active.
    ''' </summary>
    Public Sub createMissingDeploymentPackage(ByVal objhost As LabTech.Interfaces.IControlCenter, ByVal _ACCESSURL As String, ByVal _APIKEY As String, ByVal CWAClientID As Integer, ByVal GZCustomerID As String)
        If IntegrationStatusService.IsRmmUnificationRegistrationActive(objhost) Then
            Return
        End If

        Try
            LogEvent("DEBUG-ALL: START - createMissingDeploymentPackage", False, Nothing)
            LogEvent("DEBUG: Creating Missing Deployment Packages for Client ID - " & CWAClientID, False, Nothing)

            ' A value of 0 builds a single client package here, 1 delegates to CreateClientGroups,
            ' and any other value does nothing.
            Dim strLocationType As Integer = _getCreateLocationGroups(objhost, CWAClientID)

            If Not IsNothing(strLocationType) Then
                Select Case strLocationType
                    Case 0
                        Dim s2 As New JavaScriptSerializer()
                        ' The JSON from _getCLIENTPACKAGE is a template; only the company, name,
                        ' description and three module flags are changed before it is sent.
                        Dim Clientpackage As PackageDetails.Create = s2.Deserialize(Of PackageDetails.Create)(_getCLIENTPACKAGE(objhost, CWAClientID))
                        Dim client = objhost.GetClient(CWAClientID)

                        ' Modify the 'companyId', 'packageName' and 'description' values
                        Clientpackage.companyId = GZCustomerID
                        ' For a client named Main Office the package becomes "CWA Deployment
                        ' Package - Main Office" with description "Main Office [Generated by
                        ' CWA]".
                        Clientpackage.packageName = "CWA Deployment Package - " & client.Name
                        Clientpackage.description = client.Name & " [Generated by CWA]"

                        ' Get 'license' object for updating the Deployment Package
                        Dim params = New getLicenseInfo_Params() With {
                            .companyId = Clientpackage.companyId
                        }
                        ' The license lookup uses the GZCustomerID just placed in companyId.
                        Dim getLicenseInfoResult = CType(BridaTix_API.getLicenseInfo(_ACCESSURL, _APIKEY, params), bridaTix_API_Response_getLicenseInfo)

                        'Compare the below flags from the package to what the Client actually has available.
                        'Set them to false if Client license does not allow
                        If (getLicenseInfoResult.result.manageEncryption) AndAlso (Clientpackage.modules.encryption = 1) Then Clientpackage.modules.encryption = 1 Else Clientpackage.modules.encryption = Nothing
                        ' A licensed flag is still cleared when the template value is anything but
                        ' 1; for example, edrSensor 0 with manageEventCorrelator true ends as
                        ' Nothing. edrSensor is governed by the manageEventCorrelator license
                        ' flag.
                        If (getLicenseInfoResult.result.managePatchManagement) AndAlso (Clientpackage.modules.patchManagement = 1) Then Clientpackage.modules.patchManagement = 1 Else Clientpackage.modules.patchManagement = Nothing
                        If (getLicenseInfoResult.result.manageEventCorrelator) AndAlso (Clientpackage.modules.edrSensor = 1) Then Clientpackage.modules.edrSensor = 1 Else Clientpackage.modules.edrSensor = Nothing

                        LogEvent("DEBUG: Creating Deployment Package - " & Clientpackage.packageName, False, Nothing)
                        ' If the API reports an error, nothing is written to the database and the
                        ' method leaves through Finally.
                        Dim result = BridaTix_API.createPackage(_ACCESSURL, _APIKEY, Clientpackage)

                        If checkPropertyExists(result, "error") Then
                            LogEvent("DEBUG: Failed to create Package with error - " & result.error.data.details, False, Nothing)

                            Exit Sub
                        End If

                        ' The deployment row is stored with LocationID 0, the same location value
                        ' case 1 passes to CreateClientGroups.
                        Dim locationId = 0

                        ' Only the first record id of the create response is kept.
                        Dim packageId As String = result.result.records.Item(0)

                        ' Associate the new PackageID with the Client in plugin_ixrotix_gz_packages
                        Dim queryParams = New List(Of IQueryParameter) From {
                            New QueryParameter("@packageId", packageId),
                            New QueryParameter("@companyId", Clientpackage.companyId),
                            New QueryParameter("@name", Clientpackage.packageName)
                        }
                        ' Upsert keyed on packageId; rerunning with the same id refreshes
                        ' companyId and name.
                        setSQLValue(objhost, "INSERT INTO `plugin_ixrotix_gz_packages` (`packageId`, `companyId`, `name`) VALUES (@packageId, @companyId, @name) ON DUPLICATE KEY UPDATE `companyId` = VALUES(companyId), `name` = VALUES(name)", queryParams)

                        ' Associate the new PackageID with the Client and Location in plugin_ixrotix_gz_deployment
                        queryParams = New List(Of IQueryParameter) From {
                            New QueryParameter("@LocationID", CStr(locationId)),
                            New QueryParameter("@PackageID", packageId),
                            New QueryParameter("@ClientID", CStr(client.ClientID))
                        }
                        ' This timestamp uses UTC_TIMESTAMP() rather than the NOW() used elsewhere
                        ' in this module, and a duplicate key replaces PackageID.
                        setSQLValue(objhost, "INSERT INTO `plugin_ixrotix_gz_deployment` (`ClientID`, `LocationID`, `PackageID`, `lastUpdated`) VALUES (@ClientID, @LocationID, @PackageID, UTC_TIMESTAMP()) ON DUPLICATE KEY UPDATE `PackageID` = VALUES(`PackageID`), `lastUpdated` = VALUES(`lastUpdated`)", queryParams)

                        Exit Select
                    Case 1
                        CreateClientGroups(objhost, _ACCESSURL, _APIKEY, CWAClientID, GZCustomerID, 0, False, False, False, False, False)
                        Exit Select
                End Select
            Else
                LogEvent("DEBUG: Client Mapping for Client ID - " & CWAClientID & " does not exist", False, Nothing)
            End If
        Catch ex As Exception
            ' Only the message is logged; nothing goes to AppInsightsLogger or to a computer here.
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            LogEvent("DEBUG-ALL: END - createMissingDeploymentPackage", False, Nothing)
        End Try
    End Sub

End Module
