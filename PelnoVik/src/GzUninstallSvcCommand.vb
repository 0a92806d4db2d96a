Imports System.Collections.Specialized
Imports System.Web
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces

''' <summary>
''' Service command 1071. It fetches and validates the EPS RMM tool and runs its uninstall, authorised
''' by the "uninstall" token SysaNex issued for this endpoint and the auth service's time for the tool's
''' challenge. The result goes back as EPSDETECTRESULT (while endpoint management is active) and
''' failures as log data.
''' </summary>
Public Class GzUninstallSvcCommand
    Implements ISvcCommand
    ''' <summary>
    ''' Host given by Initialize and cleared by Decommision. ExecuteCommand reaches it for the base
    ''' path, the download check, gather sends, log data and command queueing, so it needs
    ''' Initialize again after Decommision.
    ''' </summary>
    Private _objHost As IServiceHost5
    ''' <summary>
    ''' Used only for the -getchallenge call. The uninstall run itself goes through
    ''' Functions.executeEPSRMM.
    ''' </summary>
    Private _epsRmmRunner As New EpsRmmRunner()
    ''' <summary>
    ''' One serializer both reads the incoming parameters and writes the detect result that is sent
    ''' back.
    ''' </summary>
    Private _serializer As New JavaScriptSerializer()

    Public Function ExecuteCommand(Parameters As String, ByRef ErrorLevel As Integer) As String Implements ISvcCommand.ExecuteCommand
        ' Failure message and ErrorLevel 1 are the defaults. Only exit code 0 clears them, and the
        ' Catch leaves both as they stood when the exception was raised.
        Dim uninstallMsg As String = "Ixrotix agent failed to uninstall."
        ErrorLevel = 1
        Try
            LogEvent("DEBUG: Ixrotix BridaTix Uninstall Command Executed", False)
            ' Parameters is decoded in layers: URL-decoded first, then Base64-decoded, then read
            ' as JSON. A failure in any layer goes straight to the Catch, and no detect result is
            ' sent.
            Dim params As GZUninstallParams = _serializer.Deserialize(Of GZUninstallParams)(DecodeBase64(HttpUtility.UrlDecode(Parameters)))
            Dim result As New EPSRMM.Detect With {.OperationType = EPSRMM.Detect.Operation.Uninstall}
            ' The three parts are concatenated with no separator added, so the base path and
            ' DestinationPath must supply their own.
            Dim rmmToolPath = Environment.ExpandEnvironmentVariables(_objHost.BasePath) & DestinationPath & EpsRmmExeName

            ' When this returns False the tool is never started. The result below is still sent,
            ' carrying only the operation type and StdOut.
            If Not Authenticode.TryDownloadAndBinaryValidation(_objHost, rmmToolPath, "Ixrotix SRL", params.DownloadURLRMMTool, "download.vendor.example", False, 1800000, True, False, True, "", "https://download.vendor.example/SMB/RMM/Tools/Win/latest.dat", "download.vendor.example") Then
                uninstallMsg = "Ixrotix EPS RMM Tool download and validation process failed."
            Else
                ' The steps must run in order: the tool's challenge for the quoted token goes to
                ' the auth service, and the time it returns becomes -executionTime of the
                ' uninstall call.
                Dim challenge = _epsRmmRunner.ExecuteEpsRmmCommandAndGetOutput(rmmToolPath, "-getchallenge " & GzSetFeaturesSvcCommand.QuoteArgument(params.AuthToken))
                Dim response = AuthService_API.getTime(_objHost, "https://authorization-service.vendor.example", challenge)
                ' Token and certificate go through QuoteArgument, while the time is wrapped in
                ' literal quotes. 30 * 60 * 1000 is 1,800,000, the same figure passed to the
                ' download call.
                Dim output As EPSRMM.Output = Functions.executeEPSRMM(rmmToolPath, String.Format("-uninstall -authToken {0} -certificate {1} -executionTime ""{2}""", GzSetFeaturesSvcCommand.QuoteArgument(params.AuthToken), GzSetFeaturesSvcCommand.QuoteArgument(params.Certificate), response.time), 30 * 60 * 1000)
                ' When there is no output, the exit code fields of result keep their defaults.
                If output Is Nothing Then
                    uninstallMsg = "Issue executing Ixrotix EPS RMM Tool."
                Else
                    result.ExitCode = output.ExitCode
                    result.EpsRmmOutput = output.EpsRmmOutput
                    result.ExecutedSuccessfully = output.ExecutedSuccessfully
                    ' Exit code 0 is the only success. For example, 160 gets its own message, and
                    ' 5 gives "…failed with error code 5".
                    Select Case output.ExitCode
                        Case 0
                            uninstallMsg = "Ixrotix agent has been uninstalled successfully."
                            ErrorLevel = 0
                        Case 160
                            uninstallMsg = "Uninstalling the Ixrotix agent failed due to bad arguments."
                        Case Else
                            uninstallMsg = "Uninstalling the Ixrotix agent failed with error code " & output.ExitCode
                    End Select
                End If
            End If

            result.StdOut = uninstallMsg
            ' The detect result is sent as COMMANDRESULT only while registration is active. StdOut
            ' holds the unprefixed message at that point.
            If params.isEndpointManagementRegistrationActive Then
                _objHost.IGatherProcessSendData(New NameValueCollection From {{"EPSDETECTRESULT", _serializer.Serialize(result)}}, iGatherConfigurationNumbers.COMMANDRESULT)
            End If
            ' The "[Uninstall] " prefix is added after the gather send, so only the log copy
            ' carries it.
            If ErrorLevel <> 0 Then
                result.StdOut = "[Uninstall] " & uninstallMsg
                LoggerHelper.SendLogData(_objHost, result)
            Else
                ' The next system info gather reports the new install state.
                _objHost.EnqueueCommand(remoteCommand_ID.SYSTEM_INFO, "")
            End If
        Catch ex As Exception
            ' An exception sends a dictionary with an "Exception" key instead of the detect
            ' result.
            LogEvent("DEBUG-ALL: " & ex.Message, False)
            LoggerHelper.SendLogData(_objHost, New Dictionary(Of String, String) From {{"Exception", "[Uninstall] " & ex.Message}})
        End Try
        Return uninstallMsg
    End Function

    Public Function MessageFromTray(ConsoleNumber As Integer, Parameters As Object) As Object Implements ISvcCommand.MessageFromTray
        ' No tray interaction; always Nothing.
        Return Nothing
    End Function

    Public ReadOnly Property CommandNumber As Integer Implements ISvcCommand.CommandNumber
        Get
            Return remoteCommand_ID.UNINSTALL
        End Get
    End Property

    Public Sub Decommision() Implements ISvcCommand.Decommision
        _objHost = Nothing
    End Sub

    Public Sub Initialize(ByVal Host As IServiceHost2) Implements ISvcCommand.Initialize
        _objHost = Host
    End Sub

    Public ReadOnly Property Name As String Implements ISvcCommand.Name
        Get
            Return "Ixrotix BridaTix Remote Agent-iSvcCommand-GZ_Uninstall"
        End Get
    End Property
End Class
