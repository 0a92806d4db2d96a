' Keeps a local cache of remote packages in step with each mapped customer, and installs or
' uninstalls the agent on one computer depending on its OS. _getPackageListCache empties the
' package table, pages through each mapped company's package list and upserts every item. It drops
' the mappings of companies the API reports as not found, then recreates deployment packages whose
' package vanished, skipping companies whose fetch failed. installSysaNex builds the install
' parameters once, then either queues a host command on Windows or runs a helper object directly
' on macOS and Linux. uninstallSysaNex likewise queues a command on Windows, but for macOS and
' Linux it deletes the remote endpoint and writes the outcome into the commands table itself.
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces

Partial Module Functions
    '######## BridaTix API Functions ########
    Public Sub _getPackageListCache(objHost As IControlCenter, _ACCESSURL As String, _APIKEY As String)
        ' While the unification registration is active the refresh is skipped entirely, so the
        ' existing cache rows stay as they are.
        If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) = True Then
            Return
        Else
            Try
                Dim db As IDatabaseAccess = CType(objHost, IDatabaseAccess)
                LogEvent("DEBUG-ALL: START getPackageListcache")
                LogEvent("DEBUG: Updating Cached Package List")
                ' Nothing is truncated unless the API details validate, so an unvalidated setup
                ' keeps the old cache instead of ending up with an empty one.
                If _getAPIValidated(objHost) Then
                    ' Emptying the table first means packages removed remotely disappear locally.
                    ' The orphan pass below depends on this: any deployment whose package is not
                    ' re-inserted during this run is treated as missing.
                    setSQLValue(objHost, "TRUNCATE `plugin_ixrotix_gz_packages`")

                    ' The WHERE on cm.GZCustomerID > 0 turns the LEFT JOIN into an inner join in
                    ' effect, so unmapped clients and zero or negative ids are never queried.
                    Dim _query As String = "SELECT cm.GZCustomerID FROM `Clients` c LEFT JOIN `plugin_ixrotix_gz_clientmapping` cm ON (c.clientID = cm.ClientID) WHERE cm.`GZCustomerID` > 0"
                    Dim parmQuery As New ParameterizedQuery With {.Query = _query}
                    ' Holds companies whose fetch failed for some reason other than "Company not
                    ' found". Their packages are never re-cached after the truncate, so the orphan
                    ' pass must skip them.
                    Dim failedCompanyIds As New List(Of String)

                    For Each i As DataRow In db.ParameterizedQuery(parmQuery).Tables(0).Rows()
                        ' Requests 30 items per page starting at page 1. The same params object is
                        ' reused, and its page field is advanced inside the paging loop.
                        Dim _getPL_Params As New getPackagesList_Params With {.companyId = CStr(i("GZCustomerID")), .perPage = 30, .page = 1}
                        Dim _APIResult As BridaTix_API_Response_getPackagesList = CType(BridaTix_API.getPackagesList(_ACCESSURL, _APIKEY, _getPL_Params), BridaTix_API_Response_getPackagesList)

                        ' A failed call is recognised by the presence of an error member on the
                        ' response, not by a null result.
                        If checkPropertyExists(_APIResult, "error") Then
                            ' "Company not found" is handled as a remote deletion: the client's
                            ' deployment and mapping rows are both removed, sharing one parameter
                            ' list. No packages are cached for it.
                            If _APIResult.error.data.details.Contains("Company not found") Then
                                ' Maps the remote id back to the local client id, and CInt throws
                                ' on a non-numeric result. Any exception here lands in the outer
                                ' Catch, which rethrows.
                                Dim cwaClientId As Integer = CInt(_getCWAClientIDbyGZCompanyID(db, CStr(i("GZCustomerID"))))
                                LogEvent("DEBUG: Company not found in BridaTix for CWA ClientID - " & cwaClientId)
                                LogEvent("DEBUG: Removing BridaTix Client Mapping settings for CWA CLientID - " & cwaClientId)
                                Dim parameters As New List(Of IQueryParameter)
                                parameters.Add(New QueryParameter("@ClientID", CStr(cwaClientId)))
                                setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_deployment` WHERE `ClientID` = @ClientID", parameters)
                                setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_clientmapping` WHERE `ClientID` = @ClientID", parameters)
                            Else
                                LogEvent("DEBUG: Failed to get Package List - " & _APIResult.error.data.details)
                                failedCompanyIds.Add(CStr(i("GZCustomerID")))
                            End If
                        Else
                            ' i2 counts the pages fetched. pagesCount is re-read from the latest
                            ' response on every test, so a changed count on a later page alters
                            ' how long the loop runs.
                            Dim i2 As Integer = 0
                            While i2 < _APIResult.result.pagesCount
                                ' Requests the page currently held in _getPL_Params, which is page
                                ' 1 on the first pass. For pagesCount = 3 the loop requests pages
                                ' 1, 2 and 3, after the call made before the loop.
                                _APIResult = CType(BridaTix_API.getPackagesList(_ACCESSURL, _APIKEY, _getPL_Params), BridaTix_API_Response_getPackagesList)
                                For Each entry As getPackagesList_Items In _APIResult.result.items
                                    Dim parameters As New List(Of IQueryParameter)
                                    parameters.Add(New QueryParameter("@packageId", entry.id))
                                    parameters.Add(New QueryParameter("@companyId", _getPL_Params.companyId))
                                    parameters.Add(New QueryParameter("@name", entry.name))
                                    parameters.Add(New QueryParameter("@type", CStr(entry.type)))

                                    ' On a duplicate key the row's companyId, name and type are
                                    ' overwritten with the latest values, so repeats across pages
                                    ' or companies update the row instead of failing.
                                    setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_packages` (`packageId`, `companyId`, `name`, `type`) VALUES (@packageId, @companyId, @name, @type) ON DUPLICATE KEY UPDATE `companyId` = VALUES(companyId), `name` = VALUES(name), `type` = VALUES(type)", parameters)
                                Next
                                i2 += 1
                                ' The next page number comes from the page the server reported,
                                ' not from i2.
                                _getPL_Params.page = _APIResult.result.page + 1
                            End While
                        End If
                    Next

                    ' Check for any deployment packages mapped to packages that no longer exist
                    parmQuery.Query = "SELECT d.`ClientID`, cm.GZCustomerID, d.`PackageID` FROM `plugin_ixrotix_gz_deployment` d LEFT JOIN `plugin_ixrotix_gz_clientmapping` cm ON (cm.clientid = d.clientid) WHERE `packageid` NOT IN (SELECT `packageid` FROM `plugin_ixrotix_gz_packages`) AND NOT cm.GZCustomerId <= 0"
                    ' Orphan pass that reuses the same query object with new text. It finds
                    ' deployments whose package id is absent from the rebuilt cache. NOT
                    ' cm.GZCustomerId <= 0 is not true when the mapping is missing (NULL), so
                    ' unmapped clients, including those just deleted above, drop out.
                    For Each i As DataRow In db.ParameterizedQuery(parmQuery).Tables(0).Rows()
                        ' Failed companies are skipped, because their deployments would look
                        ' orphaned only because their packages were never re-fetched.
                        If Not failedCompanyIds.Contains(CStr(i("GZCustomerID"))) Then createMissingDeploymentPackage(objHost, _ACCESSURL, _APIKEY, CInt(i("ClientID")), CStr(i("GZCustomerID")))
                    Next
                Else
                    LogEvent("DEBUG-ALL: Unable to process as API details have not been validated")
                End If
            Catch ex As Exception
                ' The error is logged and reported to the host, then rethrown so the caller sees
                ' it too. Finally still logs FINISH.
                LogEvent("DEBUG: " & ex.Message)
                Dim cCS As New ComputerCommandService(objHost)
                cCS.SendErrorMessageWithoutComputer(ex.Message.ToString)
                Throw
            Finally
                LogEvent("DEBUG-ALL: FINISH getPackageListcache")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the company id mapped to the computer's client differs from the customer
    ''' id recorded against the computer itself, for example "100" against "200". Identical strings
    ''' give False.
    ''' </summary>
    Public Function isRogueAgent(DBHost As IDatabaseAccess, computer As ComputerInfo) As Boolean
        Dim result As Boolean = False

        Dim companyID As String = _getGZCompanyIDByCWAClientID(DBHost, computer.ClientID)
        Dim customerId As String = _getGZCustomerIdByCWAComputerID(DBHost, computer.ComputerID)

        If companyID <> customerId Then
            result = True
        End If

        Return result
    End Function


    ''' <summary>
    ''' Returns 0 when nothing was issued or an early exception occurred. On Windows it returns
    ''' SendCommand's result, and on macOS or Linux it returns 1 once the helper's install call has
    ''' come back.
    ''' </summary>
    Public Function installSysaNex(objHost As IControlCenter, _ACCESSURL As String, _APIKEY As String, computerId As Integer, Optional automaticDeployment As Boolean = False) As Integer
        Dim installStatus As Integer = 0

        Try
            LogEvent("DEBUG-ALL: START installSysaNex")

            Dim _computer As ComputerInfo = objHost.GetComputer(computerId)

            ' This list of action names is handed to the install-parameter builder, along with the
            ' computer and the automatic-deployment flag.
            Dim preventRogueActions As New List(Of String) From {
                "addfeatures",
                "removefeatures",
                "competitorproductsassessment",
                "competitorproductsremoval"}

            ' Fetch the BridaTix Install Params
            Dim params As String = getGZInstallParams(DirectCast(objHost, IDatabaseAccess), _ACCESSURL, _APIKEY, _computer, automaticDeployment, preventRogueActions)

            ' URL Encode the params that will be passed to the commands table
            Dim urlEncodedParams As String = System.Web.HttpUtility.UrlEncode(params)

            ' Get the OS Type for the computer
            Dim parameters As New List(Of IQueryParameter)
            ' Only the computer id is bound, and it comes from the fetched ComputerInfo rather
            ' than directly from the argument.
            parameters.Add(New QueryParameter("@computerId", CStr(_computer.ComputerID)))
            ' The OS class is derived in SQL: an os string containing "microsoft" gives Win,
            ' otherwise one containing "mac" gives macOS, and everything else becomes Linux. For
            ' example, "Ubuntu 22.04" gives Linux.
            Dim _computerOSType As String = CStr(getSQLValue(objHost, "SELECT IF((LOCATE('microsoft',`computers`.`os`) > 0),'Win',IF((LOCATE('mac',`computers`.`os`) > 0),'macOS','Linux')) AS `computerOSType` FROM `Computers` WHERE ComputerID = @computerId", parameters))

            ' Any value other than the three cases leaves installStatus at 0 and skips the pending
            ' toggle.
            Select Case _computerOSType
                Case "Win"
                    LogEvent("DEBUG: Sending BridaTix Install Command to " & _computer.Name & " (ComputerID: " & _computer.ComputerID & ")")
                    ' Only one install command may run at a time. When one is running, status
                    ' stays 0 and a modal message box is shown instead of queuing command 1070.
                    If Not InstallCommandIsExecuting(objHost, CStr(_computer.ComputerID)) Then
                        installStatus = objHost.SendCommand(_computer.ComputerID, 1070, urlEncodedParams)
                    Else
                        LogEvent("DEBUG: An install command is already executing. Unable to issue a new command")
                        MsgBox("Install command is already executing. Unable to run another install command now.", MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End If

                ' The macOS and Linux branches base64-decode the same params string and
                ' deserialize it as JSON, so the builder's output is base64 JSON. Windows instead
                ' receives that string URL-encoded.
                Case "macOS"
                    Dim serializer As New JavaScriptSerializer()
                    Dim gzInstallParams As GZInstallParams = serializer.Deserialize(Of GZInstallParams)(DecodeBase64(params))

                    LogEvent("DEBUG: Starting BridaTix Install for Mac on " & _computer.Name & " (ComputerID: " & _computer.ComputerID & ")")
                    LogEvent($"DEBUG: Additional Logs for this process can be found in the file: IxrotixGZ-helperMacOS-{_computer.ComputerID}.txt")

                    Dim parameterList As New List(Of IQueryParameter) From {
                        New QueryParameter("@computerId", CStr(_computer.ComputerID))
                    }
                    ' Ensures a computers row exists with a fresh lastUpdated before the helper
                    ' runs. The macOS and Linux paths both do this.
                    setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`computerId`, `lastUpdated`) VALUES (@computerId, NOW()) ON DUPLICATE KEY UPDATE `lastUpdated` = VALUES(lastUpdated)", parameterList)

                    Dim _helper As New helperMacOS(objHost, _computer, gzInstallParams, _ACCESSURL, _APIKEY)
                    ' The install runs synchronously in this process rather than as a queued agent
                    ' command. If it throws, the Catch leaves installStatus at 0.
                    _helper.installBridaTix()

                    ' Status 1 only means the helper returned without throwing.
                    installStatus = 1

                Case "Linux"
                    Dim serializer As New JavaScriptSerializer()
                    Dim gzInstallParams As GZInstallParams = serializer.Deserialize(Of GZInstallParams)(DecodeBase64(params))

                    LogEvent("DEBUG: Starting BridaTix Install for Linux on " & _computer.Name & " (ComputerID: " & _computer.ComputerID & ")")
                    LogEvent($"DEBUG: Additional Logs for this process can be found in the file: IxrotixGZ-helperLinux-{_computer.ComputerID}.txt")

                    Dim parameterList As New List(Of IQueryParameter) From {
                        New QueryParameter("@computerId", CStr(_computer.ComputerID))
                    }
                    setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`computerId`, `lastUpdated`) VALUES (@computerId, NOW()) ON DUPLICATE KEY UPDATE `lastUpdated` = VALUES(lastUpdated)", parameterList)

                    ' Same flow as macOS, using the Linux helper.
                    Dim _helper As New helperLinux(objHost, _computer, gzInstallParams, _ACCESSURL, _APIKEY)
                    _helper.installBridaTix()

                    installStatus = 1
            End Select

            ' The pending-install flag is toggled only when something was actually issued.
            If installStatus > 0 Then togglePendingInstall(objHost, _computer)
        Catch ex As Exception
            ' Exceptions are swallowed and reported against the computerId argument. The return
            ' value is whatever status had been reached, which can be non-zero if the toggle
            ' itself threw.
            LogEvent("DEBUG: Exception in installSysaNex")
            LogEvent("DEBUG: " & ex.Message)
            Dim cCS As New ComputerCommandService(objHost)
            cCS.SendErrorMessage(ex.Message.ToString, computerId)
        Finally
            LogEvent("DEBUG-ALL: END installSysaNex")
        End Try

        Return installStatus
    End Function

    ''' <summary>
    ''' Windows returns SendCommand's result, or 0 when blocked, failed or unmapped. macOS and Linux
    ''' return 1 after a successful remote delete and 0 on an API error. Any other OS returns 0.
    ''' </summary>
    Public Function uninstallSysaNex(objhost As IControlCenter, _ACCESSURL As String, _APIKEY As String, computerInfo As ComputerInfo, OS As Globals.OSType, Optional hardwareId As String = Nothing) As Integer
        Dim uninstall As Integer = 0
        Dim commandOutput As Integer = 0

        Try
            LogEvent("DEBUG: START uninstallSysaNex")

            ' This flag decides both which hardware id is used and whether the pending-uninstall
            ' flag is toggled in this function.
            Dim useGZAuth As Boolean = IntegrationStatusService.IsEndpointManagementRegistrationActive(objhost)

            Select Case OS
                Case Globals.OSType.WINDOWS
                    Try
                        Dim companyID As String = _getGZCompanyIDByCWAClientID(objhost, computerInfo.ClientID)

                        ' "-1" is the unmapped sentinel. No command is sent, the Select ends, and
                        ' the function returns 0.
                        If companyID <> "-1" Then
                            Dim operations As New List(Of String) From {"uninstall"}
                            Dim parameters As New List(Of IQueryParameter)
                            parameters.Add(New QueryParameter("@computerId", CStr(computerInfo.ComputerID)))
                            Dim machineHardwareId As String
                            ' The stored hardware id is used unless the caller supplied one and
                            ' the registration is active.
                            If String.IsNullOrEmpty(hardwareId) OrElse Not useGZAuth Then
                                machineHardwareId = CStr(getSQLValue(objhost, "SELECT `hardwareId` FROM `plugin_ixrotix_gz_computers` WHERE `computerId` = @computerId", parameters))
                            Else
                                machineHardwareId = hardwareId
                            End If

                            ' The id is upper-cased before hashing, so the same id in different
                            ' letter case produces the same identifier.
                            Dim hardwareIdSha As String = AuthService_Functions.GetHash(UCase(machineHardwareId))
                            Dim identifiers As New List(Of IdentifierRequest) From {
                                New IdentifierRequest With {.Type = "sha256hardwareid", .Value = hardwareIdSha},
                                New IdentifierRequest With {.Type = "companyid", .Value = companyID}
                            }
                            ' The token is requested for the single "uninstall" operation, scoped
                            ' by the hashed hardware id and the company id. It is then passed into
                            ' the uninstall-parameter builder.
                            Dim authToken As AuthService_API_Response_AuthToken = AuthService_Functions.getEndpointOperationsAuthorizationToken(objhost, operations, identifiers)

                            Dim uninstallParams As String = System.Web.HttpUtility.UrlEncode(getGZUninstallParams(objhost, CStr(computerInfo.ComputerID), useGZAuth, authToken))

                            ' Send uninstall command to computer
                            If Not InstallCommandIsExecuting(objhost, CStr(computerInfo.ComputerID)) Then commandOutput = objhost.SendCommand(computerInfo.ComputerID, 1071, uninstallParams) Else LogEvent("DEBUG: An install command is executing. Unable to issue a new command") : MsgBox("Install command is executing. Unable to run uninstall command now.", MsgBoxStyle.Critical, "Ixrotix BridaTix") : Return 0
                            ' Update plugin_ixrotix_gz to remove hardwareId when command successfully issued
                            If commandOutput > 0 Then
                                ' With the registration active the pending flag is left alone
                                ' here. Either way the command's result is returned.
                                If Not useGZAuth Then togglePendingUninstall(objhost, computerInfo)
                                Return commandOutput
                            Else
                                ' A zero SendCommand result is reported to the user and returned
                                ' as 0.
                                MsgBox("Unable to run uninstall command.", MsgBoxStyle.Critical, "Ixrotix BridaTix")
                                Return 0
                            End If
                        End If
                    Catch ex As Exception
                        ' The inner Catch swallows Windows errors after reporting them. Control
                        ' leaves the Select, and the function returns 0.
                        LogEvent("DEBUG: " & ex.ToString)
                        Dim cCS As New ComputerCommandService(objhost)
                        cCS.SendErrorMessage(ex.Message.ToString, computerInfo.ComputerID)
                    End Try

                Case Globals.OSType.MACOS
                    ' On macOS no agent command is sent: the uninstall consists of deleting the
                    ' remote endpoint identified by the mapped remote computer id.
                    Dim _deleteEndpoint_Params As New deleteEndpoint_Params With {.endpointId = _getGZComputerIDByCWAComputerID(objhost, computerInfo.ComputerID)}
                    Dim _APIResult As BridaTix_API_Response_deleteEndpoint = BridaTix_API.deleteEndpoint(_ACCESSURL, _APIKEY, _deleteEndpoint_Params)
                    Dim parameters As New List(Of IQueryParameter)

                    ' On an API error, a commands row for 1071 with status 4 and the API message
                    ' as output records the failure. The function returns 0 and leaves the pending
                    ' flag unchanged.
                    If checkPropertyExists(_APIResult, "error") Then
                        parameters.Add(New QueryParameter("@computerId", CStr(computerInfo.ComputerID)))
                        parameters.Add(New QueryParameter("@command", CStr(1071)))
                        parameters.Add(New QueryParameter("@parameters", String.Empty))
                        parameters.Add(New QueryParameter("@output", _APIResult.error.message))
                        parameters.Add(New QueryParameter("@status", CStr(4)))
                        parameters.Add(New QueryParameter("@fasttalk", CStr(0)))
                        setSQLValue(objhost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", parameters)
                        Return 0
                    End If

                    ' The success path toggles pending only without the registration, then always
                    ' records a status 3 row so the command history shows the issue.
                    If Not useGZAuth Then
                        togglePendingUninstall(objhost, computerInfo)
                    End If
                    ' Write Uninstall command status to Commands Table
                    parameters = New List(Of IQueryParameter)
                    parameters.Add(New QueryParameter("@computerId", CStr(computerInfo.ComputerID)))
                    parameters.Add(New QueryParameter("@command", CStr(1071)))
                    parameters.Add(New QueryParameter("@parameters", String.Empty))
                    parameters.Add(New QueryParameter("@output", "Uninstall Command issued to BridaTix Cloud Console"))
                    parameters.Add(New QueryParameter("@status", CStr(3)))
                    parameters.Add(New QueryParameter("@fasttalk", CStr(0)))
                    setSQLValue(objhost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", parameters)

                    Return 1

                Case Globals.OSType.LINUX
                    ' Linux follows the macOS flow exactly: remote delete, then an error row or a
                    ' success row.
                    Dim _deleteEndpoint_Params As New deleteEndpoint_Params With {.endpointId = _getGZComputerIDByCWAComputerID(objhost, computerInfo.ComputerID)}
                    Dim _APIResult As BridaTix_API_Response_deleteEndpoint = BridaTix_API.deleteEndpoint(_ACCESSURL, _APIKEY, _deleteEndpoint_Params)
                    Dim parameters As New List(Of IQueryParameter)

                    If checkPropertyExists(_APIResult, "error") Then
                        parameters.Add(New QueryParameter("@computerId", CStr(computerInfo.ComputerID)))
                        parameters.Add(New QueryParameter("@command", CStr(1071)))
                        parameters.Add(New QueryParameter("@parameters", String.Empty))
                        parameters.Add(New QueryParameter("@output", _APIResult.error.message))
                        parameters.Add(New QueryParameter("@status", CStr(4)))
                        parameters.Add(New QueryParameter("@fasttalk", CStr(0)))
                        setSQLValue(objhost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", parameters)
                        Return 0
                    End If

                    If Not useGZAuth Then
                        togglePendingUninstall(objhost, computerInfo)
                    End If
                    ' Write Uninstall command status to Commands Table
                    parameters = New List(Of IQueryParameter)
                    parameters.Add(New QueryParameter("@computerId", CStr(computerInfo.ComputerID)))
                    parameters.Add(New QueryParameter("@command", CStr(1071)))
                    parameters.Add(New QueryParameter("@parameters", String.Empty))
                    parameters.Add(New QueryParameter("@output", "Uninstall Command issued to BridaTix Cloud Console"))
                    parameters.Add(New QueryParameter("@status", CStr(3)))
                    parameters.Add(New QueryParameter("@fasttalk", CStr(0)))

                    setSQLValue(objhost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", parameters)

                    Return 1

                Case Else
                    ' Unknown OS types do nothing.
                    Return 0
            End Select
        Catch ex As Exception
            ' The outer Catch covers the registration check and the macOS and Linux paths. It
            ' returns commandOutput, which is 0 on those paths.
            LogEvent("DEBUG: " & ex.Message)
            Dim cCS As New ComputerCommandService(objhost)
            cCS.SendErrorMessage(ex.Message.ToString, computerInfo.ComputerID)
            Return commandOutput
        Finally
            LogEvent("DEBUG-ALL: END uninstallSysaNex")
        End Try
    End Function

    ''' <summary>
    ''' URL is untyped and concatenated late-bound. Returns the downloaded body of URL &amp;
    ''' "/latest.dat", or Nothing on any failure. For a base "X" the request goes to "X/latest.dat".
    ''' </summary>
    Public Function _getLatestVersion(URL)
        Dim latestUrl As String = Nothing

        Try
            LogEvent("DEBUG-ALL: START _getLatestVersion")

            Using wc As New System.Net.WebClient()
                ' TLS 1.2 is ORed into the process-wide protocol set, which affects every later
                ' connection in the process. Existing protocols are never removed.
                If Not System.Net.ServicePointManager.SecurityProtocol.HasFlag(System.Net.SecurityProtocolType.Tls12) Then
                    System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or System.Net.SecurityProtocolType.Tls12
                End If
                ' Requests go through the system proxy settings.
                wc.Proxy = System.Net.WebRequest.GetSystemWebProxy()

                Dim latestdatURL As String = URL & "/latest.dat"
                LogEvent("DEBUG-ALL: Latest dat URL: " & latestdatURL)
                latestUrl = wc.DownloadString(latestdatURL)
            End Using
        Catch ex As Exception
            ' Download errors are only logged, so callers must handle a Nothing result.
            LogEvent("DEBUG:" & ex.Message)
        Finally
            LogEvent("DEBUG-ALL: FINISH _getLatestVersion")
        End Try

        Return latestUrl
    End Function

End Module
