' Handles an authenticated callback that runs a plugin operation on one agent computer, whose id
' arrives as the callback data. ProcessCallbackData2 validates the request headers and refuses
' work unless the integration registration is active. It then reads the operation type and JSON
' parameters from the request, classifies the computer's OS, and dispatches to Detect, Install or
' Uninstall, or posts a reboot-required result directly. Each operation replaces the download URL
' in the deserialized parameters with one resolved for the target computer before handing them on.
' Initialize must run first, because it fills the host, authorization service and serializer
' fields that every later call uses.
Imports LabTech.Interfaces
Imports System.Web
Imports LabTech
Imports Newtonsoft.Json
Imports LabTech.Data
Imports System.Web.Script.Serialization

''' <summary>
''' EXECUTES ALL POSSIBLE COMMANDS FOR THE IXROTIX PLUGIN
''' </summary>
Public Class IExecuteCommandsCallback
    Implements ICallbackProcessor2

    ''' <summary>
    ''' Set by Initialize and used for computer lookup, settings queries, command dispatch and the
    ''' services built per request.
    ''' </summary>
    Private _aspHost As LabTech.Interfaces.IASPHost
    Private _callbackAuthorizationService As CallbackAuthorizationService
    ''' <summary>
    ''' One JavaScriptSerializer is shared by Detect, Install and Uninstall, both to read request
    ''' parameters and to write the Windows command payload.
    ''' </summary>
    Private _serializer As JavaScriptSerializer

    ''' <summary>
    ''' Name and CallbackProcessorNumber identify this processor to the host, and each processor in
    ''' this document returns its own distinct number.
    ''' </summary>
    ReadOnly Property Name As String Implements LabTech.Interfaces.ICallbackProcessor2.Name
        Get
            Return "IxrotixGZExecuteCommandsCallback"
        End Get
    End Property

    ReadOnly Property CallbackProcessorNumber As Integer Implements LabTech.Interfaces.ICallbackProcessor2.CallbackProcessorNumber
        Get
            Return 77457
        End Get
    End Property

    Sub Initialize(ByVal host As IASPHost) Implements ICallbackProcessor2.Initialize
        _aspHost = host
        _callbackAuthorizationService = New CallbackAuthorizationService(_aspHost)
        _serializer = New JavaScriptSerializer()
    End Sub

    Sub Decommission() Implements ICallbackProcessor2.Decommission

    End Sub

    ''' <summary>
    ''' Returns plain-text status. Only an authorization failure sets a status code (401); every
    ''' other failure is logged and reported as text.
    ''' </summary>
    Function ProcessCallbackData2(callbackData As String, incomingRequest As HttpRequest, response As HttpResponse, host As IASPHost) As String Implements ICallbackProcessor2.ProcessCallbackData2
        Try
            LogEvent($"DEBUG-ALL: Start IExecuteCommandsCallback for computer {callbackData} - ProcessCallbackData2", False)

            ' Validate returns Nothing when the headers pass and an error message otherwise, and
            ' that message becomes the response body.
            Dim authorizationError = _callbackAuthorizationService.Validate(incomingRequest.Headers)
            If authorizationError IsNot Nothing Then
                LogEvent($"DEBUG: Error: {authorizationError}", False)
                AppInsightsLogger.LogError(host, $"Error at validating authorization headers for computer {callbackData}: {authorizationError}")
                response.StatusCode = 401
                Return authorizationError
            End If


            LogEvent("DEBUG: Authorization is valid, proceeding to execute command", False)
            ' This check runs before any parsing, so a non-active tenant gets the fixed message
            ' even when the request is malformed.
            If Not IntegrationStatusService.IsEndpointManagementRegistrationActive(_aspHost) Then
                LogEvent("DEBUG-ALL: Tenant is not registered in Endpoint Management in Active mode, skipping commands", False)
                Return "Commands are not supported for non active tenants."
            End If

            Dim computerId As String = callbackData
            Dim computerInfo = _aspHost.GetComputer(computerId)

            ' Enum.Parse is case-sensitive and also accepts a numeric string. A missing or unknown
            ' operationType throws and is answered by the outer Catch.
            Dim operationType As ComputerOperationType = [Enum].Parse(GetType(ComputerOperationType), incomingRequest.Params("operationType"))
            Dim incomingParameter = incomingRequest.Params("data")

            LogEvent($"DEBUG-ALL: Command Information: computerId = {computerId}, operation = {operationType}, parameters = {incomingParameter}", False)

            Dim OS As OSType

            ' The "Microsoft" test is case-sensitive but the "mac" test is not. For example, "Mac
            ' OS X" yields MACOS, and any string matching neither, including an empty one, is
            ' treated as LINUX.
            If computerInfo.OS.Contains("Microsoft") Then
                OS = OSType.WINDOWS
            ElseIf computerInfo.OS.ToLower().Contains("mac") Then
                OS = OSType.MACOS
            Else
                OS = OSType.LINUX
            End If

            Dim remoteCommand_ID As remoteCommand_ID

            ' Failures while dispatching are logged as sending errors, but they produce the same
            ' reply text as the outer handler.
            Try
                Select Case operationType
                    Case ComputerOperationType.DetectInstall
                        remoteCommand_ID = Detect(computerInfo, incomingParameter, OS)

                    Case ComputerOperationType.Install
                        remoteCommand_ID = Install(computerInfo, incomingParameter)

                    Case ComputerOperationType.Uninstall
                        remoteCommand_ID = Uninstall(computerInfo, incomingParameter)

                    Case ComputerOperationType.RebootRequired
                        ' No command goes to the agent here. A result with exit code "0" and
                        ' IsSuccessful False is posted through ComputerCommandService instead.
                        Dim computerCommandService = New ComputerCommandService(_aspHost)
                        Dim commandResult = New ComputerCommandResultDto With {
                            .ComputerId = computerId,
                            .OperationType = ComputerOperationType.RebootRequired,
                            .ExitCode = "0",
                            .IsSuccessful = False
                        }

                        computerCommandService.SendComputerCommandResult(commandResult)

                    Case Else
                        ' Operations outside the handled cases are not sent anywhere, and the
                        ' reply then reports command 0.
                        remoteCommand_ID = 0

                End Select

            Catch ex As Exception
                LogEvent("DEBUG: Error: " & ex.Message, False)
                AppInsightsLogger.LogError(host, $"Error at sending command for computer {callbackData}: {ex.Message}")
                Return $"Command for computer {callbackData} could not be executed"
            End Try

            Return $"Command {remoteCommand_ID} sent to computer {computerId} with following parameters {incomingParameter}"

        Catch ex As Exception
            LogEvent($"DEBUG: Error at executing command for computer {callbackData}: {ex.Message}", False)
            AppInsightsLogger.LogError(host, $"Error at executing command for computer {callbackData}: {ex.Message}")
            Return $"Command for computer {callbackData} could not be executed"
        End Try
    End Function

    ''' <summary>
    ''' Only Windows computers receive a host command directly. macOS and Linux checks are delegated
    ''' to helper classes that need the API access URL and key. DETECT is returned whichever path
    ''' ran.
    ''' </summary>
    Private Function Detect(computerInfo As ComputerInfo, incomingParameter As String, OS As OSType) As remoteCommand_ID

        Dim APIcall_Params = _serializer.Deserialize(Of GZInstallParams)(incomingParameter)
        ' Any DownloadURLRMMTool supplied in the incoming JSON is overwritten with the value
        ' resolved for this computer.
        APIcall_Params.DownloadURLRMMTool = getDownloadURLEPSRMM(_aspHost, computerInfo.ComputerID)
        LogEvent($"DEBUG-ALL: Sending detect command to computer {computerInfo.ComputerID} with following parameters {APIcall_Params.DownloadURLRMMTool}", False)

        Select Case OS

            Case OSType.MACOS
                Dim APIKEY = _getAPIKEY(_aspHost)
                Dim APIACCESS = _getAPIACCESSURL(_aspHost)
                Dim macos_bd_handle As helperMacOS = New helperMacOS(_aspHost, computerInfo, APIcall_Params, CType(APIACCESS, String), CType(APIKEY, String))
                macos_bd_handle.installCheck()

            Case OSType.LINUX
                Dim APIKEY = _getAPIKEY(_aspHost)
                Dim APIACCESS = _getAPIACCESSURL(_aspHost)
                Dim linux_bd_handle As helperLinux = New helperLinux(_aspHost, computerInfo, APIcall_Params, CType(APIACCESS, String), CType(APIKEY, String))
                linux_bd_handle.detectInstallCheck()

            Case Else
                ' The parameters travel to the agent as JSON, then Base64, then URL-encoded text
                ' inside the command.
                Dim base64String = _serializer.Serialize(APIcall_Params)
                Dim response = HttpUtility.UrlEncode(EncodeBase64(base64String))

                _aspHost.SendCommand(computerInfo.ComputerID, 2000, response)

        End Select

        Return remoteCommand_ID.DETECT

    End Function

    ''' <summary>
    ''' Builds the full install parameter set from the request, the computer's download URL and two
    ''' plugin settings, then hands the installation to InstallationService.
    ''' </summary>
    Private Function Install(computerInfo As ComputerInfo, incomingParameter As String) As remoteCommand_ID
        Dim APIKEY = _getAPIKEY(_aspHost)
        Dim APIACCESS = _getAPIACCESSURL(_aspHost)

        Dim GZInstallParams As GZInstallParams = _serializer.Deserialize(Of GZInstallParams)(incomingParameter)
        GZInstallParams.DownloadURLRMMTool = getDownloadURLEPSRMM(_aspHost, computerInfo.ComputerID)
        ' UNION ALL appends a row holding 1 after any stored value, and LIMIT 1 keeps the first
        ' row. With no 'useSetupDownloader' row the flag therefore becomes True; a stored 0 gives
        ' False and any other integer gives True.
        GZInstallParams.useSetupDownloader = Convert.ToBoolean(Convert.ToInt32(getSQLValue(_aspHost, "SELECT `Value` FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'useSetupDownloader' UNION ALL (SELECT 1) LIMIT 1")))
        ' With no 'DOWNLOADTIMEOUT' row, MAX yields NULL and IFNULL supplies 1800000 ms, which is
        ' 30 minutes. A negative stored value makes Convert.ToUInt32 throw, which ends in the
        ' failure reply.
        GZInstallParams.downloadtimeoutMS = Convert.ToUInt32(getSQLValue(_aspHost, "SELECT IFNULL(MAX(`Value`),1800000) as DOWNLOADTIMEOUT FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'DOWNLOADTIMEOUT'"))

        Dim installationService = New InstallationService(_aspHost)
        installationService.InstallViaEndpointManagement(APIACCESS, APIKEY, computerInfo.ComputerID, GZInstallParams)
        Return remoteCommand_ID.INSTALL
    End Function

    ''' <summary>
    ''' Of the deserialized DTO, only HardwareId and the server-resolved download URL reach
    ''' UninstallSysaNex.
    ''' </summary>
    Private Function Uninstall(computerInfo As ComputerInfo, incomingParameter As String) As remoteCommand_ID
        Dim APIKEY = _getAPIKEY(_aspHost)
        Dim APIACCESS = _getAPIACCESSURL(_aspHost)
        Dim uninstallParameters = _serializer.Deserialize(Of UninstallParametersDto)(incomingParameter)
        uninstallParameters.DownloadURLRMMTool = getDownloadURLEPSRMM(_aspHost, computerInfo.ComputerID)

        Dim installationService = New InstallationService(_aspHost)
        installationService.UninstallSysaNex(_aspHost, APIACCESS, APIKEY, computerInfo, uninstallParameters.HardwareId, uninstallParameters.DownloadURLRMMTool)
        Return remoteCommand_ID.UNINSTALL
    End Function

    ''' <summary>
    ''' The older callback entry point does no work and returns Nothing; requests are served through
    ''' ProcessCallbackData2.
    ''' </summary>
    Public Function ProcessCallbackData(callbackData As String, incomingRequest As HttpRequest, host As IASPHost) As String Implements ICallbackProcessor.ProcessCallbackData
        Return Nothing
    End Function
End Class
