' Drives agent installation and removal for one computer, choosing the path from the computer's OS
' string via GetOsType. InstallViaEndpointManagement does nothing unless endpoint-management
' registration is active; it then either sends an encoded parameter string as an agent command on
' Windows or hands off to a per-OS helper. UninstallSysaNex returns a positive value when an
' uninstall was issued and 0 otherwise. On Windows it first obtains an authorization token and
' refuses to run while an install command is executing; on macOS and Linux it records the outcome
' of the API delete as a row in the commands table.
Imports LabTech.Interfaces

''' <summary>
''' Installs and removes the agent per OS. Windows goes through agent commands 1070 and 1071; macOS
''' and Linux use helper classes for install and a BridaTix API delete for uninstall.
''' </summary>
Public Class InstallationService
   Private ReadOnly _objHost As LabTech.Interfaces.IControlCenter

   Sub New(ByVal objHost As LabTech.Interfaces.IControlCenter)
      _objHost = objHost
   End Sub

    ''' <summary>
    ''' _ACCESSURL and _APIKEY are used only by the macOS and Linux helpers, since Windows gets
    ''' everything from installParams. Nothing is logged when registration is inactive, so the early
    ''' return is silent.
    ''' </summary>
    Public Sub InstallViaEndpointManagement(_ACCESSURL As String, _APIKEY As String, computerId As Integer, installParams As GZInstallParams)

        If Not IntegrationStatusService.IsEndpointManagementRegistrationActive(_objHost) Then
            Return
        End If

        LogEvent($"DEBUG-ALL: START-InstallViaEndpointManagement for computer {computerId}", False, Nothing)

        Dim ci As LabTech.Interfaces.ComputerInfo = _objHost.GetComputer(computerId)

        Dim listParameters As New List(Of String)
        listParameters.Add("addfeatures")
        listParameters.Add("removefeatures")
        listParameters.Add("competitorproductsassessment")
        listParameters.Add("competitorproductsremoval")

        ' An OS string naming neither Microsoft nor Mac falls to the Linux branch, so any
        ' unrecognized system is handled as Linux.
        Select Case GetOsType(ci)
            Case "Win"

                LogEvent("DEBUG: Sending BridaTix Install Command to " & ci.Name & " (ComputerID: " & ci.ComputerID & ")", False, Nothing)

                Dim js As New System.Web.Script.Serialization.JavaScriptSerializer()

                ' installParams is turned into JSON, passed through EncodeBase64, then
                ' URL-encoded, because Base64 output can contain '+', '/' and '=', which have
                ' special meaning in URLs.
                Dim strPassArray As String = Web.HttpUtility.UrlEncode(EncodeBase64(js.Serialize(installParams)))

                _objHost.SendCommand(ci.ComputerID, 1070, strPassArray)

            Case "macOS"

                LogEvent("DEBUG: Starting BridaTix Install for Mac on " & ci.Name & " (ComputerID: " & ci.ComputerID & ")", False, Nothing)

                LogEvent($"DEBUG: Additional Logs for this process can be found in the file: {"IxrotixGZ-helperMacOS-" & ci.ComputerID & ".txt"}", False, Nothing)

                Dim tp As List(Of LabTech.Interfaces.IQueryParameter) = New List(Of LabTech.Interfaces.IQueryParameter)
                tp.Add(New LabTech.Interfaces.QueryParameter("@computerId", ci.ComputerID))

                ' Install work is handed to the helper together with the access URL and API key;
                ' unlike the Windows branch, no agent command is sent from this method.
                Dim helper As helperMacOS = New helperMacOS(_objHost, ci, installParams, _ACCESSURL, _APIKEY)
                helper.installBridaTix()


            Case "Linux"

                LogEvent("DEBUG: Starting BridaTix Install for Linux on " & ci.Name & " (ComputerID: " & ci.ComputerID & ")", False, Nothing)

                LogEvent($"DEBUG: Additional Logs for this process can be found in the file: {"IxrotixGZ-helperLinux-" & ci.ComputerID & ".txt"}", False, Nothing)

                Dim tp As List(Of LabTech.Interfaces.IQueryParameter) = New List(Of LabTech.Interfaces.IQueryParameter)
                tp.Add(New LabTech.Interfaces.QueryParameter("@computerId", ci.ComputerID))

                Dim helper As helperLinux = New helperLinux(_objHost, ci, installParams, _ACCESSURL, _APIKEY)
                helper.installBridaTix()

        End Select

        LogEvent("DEBUG-ALL: END-InstallViaEndpointManagement", False, Nothing)
    End Sub

    ''' <summary>
    ''' Uses the objhost argument rather than the instance's host. Every path that does not issue an
    ''' uninstall returns 0: an unmapped company, a running install command, a non-positive
    ''' SendCommand result, an API error, or an exception.
    ''' </summary>
    Public Function UninstallSysaNex(objhost As LabTech.Interfaces.IControlCenter, _ACCESSURL As String, _APIKEY As String, computerInfo As LabTech.Interfaces.ComputerInfo, hardwareId As String, downloadURLRMMTool As String) As Integer
        ' This default is what comes back when a branch leaves the Select without its own Return,
        ' such as a "-1" company ID or a caught Windows exception.
        UninstallSysaNex = 0
        Dim commandReturn = 0

        Try
            LogEvent("DEBUG: START uninstallSysaNex", False, Nothing)

            ' Read once before the OS switch; only the Windows uninstall parameters carry it.
            Dim isEndpointManagementRegistrationActive As Boolean = IntegrationStatusService.IsEndpointManagementRegistrationActive(objhost)

            Select Case GetOsType(computerInfo)
                Case "Win"
                    Try

                        ' When the lookup gives "-1", the whole block is skipped, no command is
                        ' sent and the default 0 is returned.
                        Dim computerCompanyId As String = _getGZCompanyIDByCWAClientID(objhost, computerInfo.ClientID)
                        If Not computerCompanyId = "-1" Then

                            Dim objListAC As List(Of String) = New List(Of String)
                            objListAC.Add("uninstall")

                            Dim queryParams As List(Of LabTech.Interfaces.IQueryParameter) = New List(Of LabTech.Interfaces.IQueryParameter)
                            queryParams.Add(New LabTech.Interfaces.QueryParameter("@computerId", computerInfo.ComputerID))
                            ' The hardware ID is uppercased before GetHash, so the hash does not
                            ' depend on how the ID's letters were cased.
                            Dim sha256hardwareId As String = AuthService_Functions.GetHash(UCase(hardwareId))
                            Dim objListParams = New List(Of IdentifierRequest) From {
                                New IdentifierRequest() With {.Type = "sha256hardwareid", .Value = sha256hardwareId},
                                New IdentifierRequest() With {.Type = "companyid", .Value = computerCompanyId}
                            }
                            ' The token is requested for the single "uninstall" action, with the
                            ' hashed hardware ID and the company ID as identifiers.
                            Dim authToken = AuthService_Functions.getEndpointOperationsAuthorizationToken(objhost, objListAC, objListParams)
                            Dim strPassArray As String = Web.HttpUtility.UrlEncode(getGZUninstallParams(isEndpointManagementRegistrationActive, authToken, downloadURLRMMTool))

                            ' An uninstall is refused while an install command is still executing
                            ' on the same computer; the user sees a message box and 0 is returned.
                            If Not InstallCommandIsExecuting(objhost, computerInfo.ComputerID) Then
                                commandReturn = objhost.SendCommand(computerInfo.ComputerID, 1071, strPassArray)
                            Else
                                LogEvent("DEBUG: An install command is executing. Unable to issue a new command", False, Nothing)
                                MsgBox("Install command is executing. Unable to run uninstall command now.", MsgBoxStyle.Critical, "Ixrotix BridaTix")
                                Return 0
                            End If

                            ' A positive SendCommand result goes back to the caller unchanged,
                            ' while zero or a negative result shows an error box and yields 0.
                            If commandReturn > 0 Then
                                Return commandReturn
                            End If

                            MsgBox("Unable to run uninstall command.", MsgBoxStyle.Critical, "Ixrotix BridaTix")
                            Return 0
                        End If
                    Catch ex3 As Exception
                        LogEvent("DEBUG: " & ex3.ToString, False, Nothing)
                    End Try
                Case "macOS"
                    Dim pDeleteEndpoint As deleteEndpoint_Params = New deleteEndpoint_Params()

                    ' No agent command is sent here; the endpoint is deleted through the
                    ' BridaTix API using its mapped BridaTix ID.
                    pDeleteEndpoint.endpointId = _getGZComputerIDByCWAComputerID(objhost, computerInfo.ComputerID)

                    Dim resp7 As BridaTix_API_Response_deleteEndpoint = BridaTix_API.deleteEndpoint(_ACCESSURL, _APIKEY, pDeleteEndpoint)
                    Dim qp4 As List(Of LabTech.Interfaces.IQueryParameter) = New List(Of LabTech.Interfaces.IQueryParameter)

                    ' An error property in the response is treated as a failure: the API's error
                    ' message becomes the command output with status 4, and 0 is returned.
                    If checkPropertyExists(resp7, "error") Then
                        qp4.Add(New QueryParameter("@computerId", computerInfo.ComputerID))
                        qp4.Add(New QueryParameter("@command", 1071))
                        qp4.Add(New QueryParameter("@parameters", String.Empty))
                        qp4.Add(New QueryParameter("@output", resp7.error.message))
                        qp4.Add(New QueryParameter("@status", 4))
                        qp4.Add(New QueryParameter("@fasttalk", 0))
                        setSQLValue(objhost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", qp4)
                        Return 0
                    End If

                    ' On success, a row of the same shape is written with a fixed message and
                    ' status 3, so the uninstall shows up as a 1071 row in commands even though no
                    ' agent command ran.
                    qp4 = New List(Of LabTech.Interfaces.IQueryParameter)
                    qp4.Add(New QueryParameter("@computerId", computerInfo.ComputerID))
                    qp4.Add(New QueryParameter("@command", 1071))
                    qp4.Add(New QueryParameter("@parameters", String.Empty))
                    qp4.Add(New QueryParameter("@output", "Uninstall Command issued to BridaTix Cloud Console"))
                    qp4.Add(New QueryParameter("@status", 3))
                    qp4.Add(New QueryParameter("@fasttalk", 0))
                    setSQLValue(objhost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", qp4)

                    Return 1
                ' Linux follows the macOS path step for step: API delete by mapped ID, then a
                ' commands row with status 4 and a return of 0 on error, or status 3 and a return
                ' of 1 otherwise.
                Case "Linux"
                    Dim pDeleteEndpoint As deleteEndpoint_Params = New deleteEndpoint_Params()

                    pDeleteEndpoint.endpointId = _getGZComputerIDByCWAComputerID(objhost, computerInfo.ComputerID)

                    Dim resp7 As BridaTix_API_Response_deleteEndpoint = BridaTix_API.deleteEndpoint(_ACCESSURL, _APIKEY, pDeleteEndpoint)
                    Dim qp4 As List(Of LabTech.Interfaces.IQueryParameter) = New List(Of LabTech.Interfaces.IQueryParameter)

                    If checkPropertyExists(resp7, "error") Then
                        qp4.Add(New QueryParameter("@computerId", computerInfo.ComputerID))
                        qp4.Add(New QueryParameter("@command", 1071))
                        qp4.Add(New QueryParameter("@parameters", String.Empty))
                        qp4.Add(New QueryParameter("@output", resp7.error.message))
                        qp4.Add(New QueryParameter("@status", 4))
                        qp4.Add(New QueryParameter("@fasttalk", 0))
                        setSQLValue(objhost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", qp4)
                        Return 0
                    End If

                    qp4 = New List(Of LabTech.Interfaces.IQueryParameter)
                    qp4.Add(New QueryParameter("@computerId", computerInfo.ComputerID))
                    qp4.Add(New QueryParameter("@command", 1071))
                    qp4.Add(New QueryParameter("@parameters", String.Empty))
                    qp4.Add(New QueryParameter("@output", "Uninstall Command issued to BridaTix Cloud Console"))
                    qp4.Add(New QueryParameter("@status", 3))
                    qp4.Add(New QueryParameter("@fasttalk", 0))
                    setSQLValue(objhost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", qp4)

                    Return 1
                Case Else
                    Return 0
            End Select

        Catch ex As Exception
            ' commandReturn is set only in the Windows branch, whose exceptions are caught inside
            ' it, so the value returned here is always 0. A computer whose OS is Nothing lands
            ' here, because GetOsType calls IndexOf on it.
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Return commandReturn
        Finally
            ' Finally also runs on every Return above, so the END line is logged for each outcome.
            LogEvent("DEBUG-ALL: END uninstallSysaNex", False, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' The ?. operators let a Nothing token through, leaving AuthToken and Certificate as Nothing
    ''' instead of raising an error. The result is JSON passed through EncodeBase64, and the caller
    ''' URL-encodes it.
    ''' </summary>
    Private Function getGZUninstallParams(isEndpointManagementActive As Boolean, authToken As AuthService_API_Response_AuthToken, downloadURLRMMTool As String) As String
        Dim js As New System.Web.Script.Serialization.JavaScriptSerializer()

        Dim gzUninstallParamsAuth As New GZUninstallParams With
            {
                .AuthToken = authToken?.message,
                .Certificate = authToken?.certificate,
                .isEndpointManagementRegistrationActive = isEndpointManagementActive,
                .DownloadURLRMMTool = downloadURLRMMTool
            }

        Return EncodeBase64(js.Serialize(gzUninstallParamsAuth))
    End Function

    ''' <summary>
    ''' Checks "microsoft" before "mac", ignoring case: "Microsoft Windows 10" gives Win, "Mac OS X
    ''' 10.15" gives macOS, and "Ubuntu 22.04" or any other string gives Linux. A string containing
    ''' both words gives Win.
    ''' </summary>
    Private Function GetOsType(ComputerInfo As LabTech.Interfaces.ComputerInfo) As String
        Dim osType = ComputerInfo.OS
        If (osType.IndexOf("microsoft", StringComparison.InvariantCultureIgnoreCase) >= 0) Then
            osType = "Win"
        ElseIf (osType.IndexOf("mac", StringComparison.InvariantCultureIgnoreCase) >= 0) Then
            osType = "macOS"
        Else

            osType = "Linux"
        End If

        Return osType
    End Function
End Class
