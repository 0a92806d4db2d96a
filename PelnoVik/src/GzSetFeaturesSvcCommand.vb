' Replaces the enabled feature set through the same external tool and challenge-and-time
' authorization used for removal. ExecuteCommand decodes the parameters, validates or downloads
' the tool, gets a challenge from the tool, exchanges it with the authorization service for a
' time, and runs the set command with that time. Every failure path, including a caught exception,
' also sends its result to the host through LoggerHelper.SendLogData, tagged with a "[Set
' features]" prefix. Success is only returned, not sent.
Imports LabTech.Interfaces
Imports System.Web

Public Class GzSetFeaturesSvcCommand
    Implements ISvcCommand
    Private _objHost As IServiceHost5
    Private _epsRmmRunner As New EpsRmmRunner()
    Private _serializer As New System.Web.Script.Serialization.JavaScriptSerializer()

    Public Function ExecuteCommand(Parameters As String, ByRef ErrorLevel As Integer) As String Implements ISvcCommand.ExecuteCommand
        ' ErrorLevel starts at 1 and is cleared only for exit code 0, so the later ErrorLevel
        ' check sends a log for every non-zero outcome.
        Dim ReturnValue As String = "Ixrotix agent failed to set features."
        ErrorLevel = 1

        Try
            LogEvent("DEBUG: Ixrotix BridaTix Set features Command Started", False)

            If Not isSoftwareInstalled("Ixrotix Endpoint Security Tools") Then
                ReturnValue = "Ixrotix agent is not installed."
                ErrorLevel = 1
                Dim logData = New Dictionary(Of String, String) From {
                    {"ReturnValue", "[Set features] " & ReturnValue}
                }
                ' Early returns send their own log here because they never reach the ErrorLevel
                ' check after the Select.
                LoggerHelper.SendLogData(_objHost, logData)
                Return ReturnValue
            End If

            Dim rmmToolPath = Environment.ExpandEnvironmentVariables(_objHost.BasePath) & "\packages\BridaTix\" & "epsrmm.exe"
            ' URL decode, then Base64, then JSON into GZFeaturesParams; malformed input throws and
            ' ends in the Catch with the default failure message.
            Dim decodedParams As String = DecodeBase64(HttpUtility.UrlDecode(Parameters))
            Dim params As GZFeaturesParams = _serializer.Deserialize(Of GZFeaturesParams)(decodedParams)

            ' if rmm tool does not exist, download and validate
            If Not Authenticode.TryDownloadAndBinaryValidation(_objHost, rmmToolPath, "Ixrotix SRL", params.DownloadURLRMMTool, "download.vendor.example", False, 1800000, True, False, True, "", "https://download.vendor.example/SMB/RMM/Tools/Win/latest.dat", "download.vendor.example") Then
                ReturnValue = "Ixrotix EPS RMM Tool download and validation process failed."
                ErrorLevel = 1
                Dim logData = New Dictionary(Of String, String) From {
                    {"ReturnValue", "[Set features] " & ReturnValue}
                }
                LoggerHelper.SendLogData(_objHost, logData)
                Return ReturnValue
            End If
            LogEvent("DEBUG-ALL: Features: " & String.Join(", ", params.Features.ToArray), False)

            ' Get challenge
            Dim getChallengeStringCmd As String = String.Format("-getchallenge {0}", QuoteArgument(params.AuthToken))
            LogEvent("DEBUG-ALL: Get challenge value", False)
            ' The service needs the challenge text the tool prints, so this call reads output
            ' rather than an exit code.
            Dim resultChallenge = _epsRmmRunner.ExecuteEpsRmmCommandAndGetOutput(rmmToolPath, getChallengeStringCmd)
            Dim response = AuthService_API.getTime(_objHost, "https://authorization-service.vendor.example", resultChallenge)
            LogEvent("DEBUG-ALL: Starting Set features with Auth Service", False)
            ' set features
            Dim cmdString As String = String.Format("-editfeatures -set {0} -authToken {1} -certificate {2} -executionTime ""{3}""", String.Join(" ", Array.ConvertAll(params.Features.ToArray, AddressOf QuoteArgument)), QuoteArgument(params.AuthToken), QuoteArgument(params.Certificate), response.time)
            Dim result = _epsRmmRunner.ExecuteEpsRmmCommand(rmmToolPath, cmdString)

            Select Case result
                Case 0
                    ReturnValue = "Ixrotix agent features have been set successfully."
                    ErrorLevel = 0
                ' Exit code 160 is reported as bad arguments; any other non-zero code is echoed in
                ' the message.
                Case 160
                    ReturnValue = "Setting features failed due to bad arguments."
                    ErrorLevel = 1
                Case Else
                    ReturnValue = "Setting features failed with error code " & result
                    ErrorLevel = 1
            End Select

            ' Sends one log entry keyed "ReturnValue" for either failure case of the Select.
            If ErrorLevel <> 0 Then
                Dim logData = New Dictionary(Of String, String) From {
                    {"ReturnValue", "[Set features] " & ReturnValue}
                }
                LoggerHelper.SendLogData(_objHost, logData)
            End If

        Catch ex As Exception
            LogEvent("DEBUG-ALL: " & ex.Message.ToString, False)
            ' Exceptions are logged under the key "Exception" instead; the returned text stays the
            ' default failure message unless the Select had already run.
            Dim logData = New Dictionary(Of String, String) From {
                {"Exception", "[Set features] " & ex.Message.ToString}
            }
            LoggerHelper.SendLogData(_objHost, logData)
        Finally
            ' Finally also runs after the early Return statements, so the completion log appears
            ' on every path.
            LogEvent("DEBUG: Ixrotix BridaTix Set features Command Completed", False)
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Friend rather than Private, so other code in the assembly can call it; a value ending in one
    ''' backslash gets two before the closing quote.
    ''' </summary>
    Friend Shared Function QuoteArgument(value As String) As String
        If value Is Nothing Then value = ""
        Dim sb As New System.Text.StringBuilder("""")
        Dim backslashes As Integer = 0
        For Each c As Char In value
            If c = "\"c Then
                backslashes += 1
            ElseIf c = """"c Then
                sb.Append("\"c, backslashes * 2 + 1)
                backslashes = 0
                sb.Append(c)
            Else
                sb.Append("\"c, backslashes)
                backslashes = 0
                sb.Append(c)
            End If
        Next
        ' Trailing backslashes are doubled so the closing quote is not read as an escaped literal
        ' quote.
        sb.Append("\"c, backslashes * 2)
        sb.Append(""""c)
        Return sb.ToString()
    End Function

    Public Function MessageFromTray(ConsoleNumber As Integer, Parameters As Object) As Object Implements ISvcCommand.MessageFromTray
        Return Nothing
    End Function

    Public ReadOnly Property CommandNumber As Integer Implements ISvcCommand.CommandNumber
        Get
            ' The host tells this command apart from the remove command, which returns 1073, by
            ' this number.
            Return 1074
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
            Return "Ixrotix BridaTix Remote Agent-iSvcCommand-GZ_SetFeatures"
        End Get
    End Property
End Class
