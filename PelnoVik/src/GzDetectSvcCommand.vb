Imports System.Collections.Specialized
Imports System.Web
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces

''' <summary>
''' Service command 2000, sent by SysaNex's execute-commands callback (endpoint management). It fetches
''' and validates the EPS RMM tool, runs -detect and sends the parsed result as EPSDETECTRESULT.
''' </summary>
Public Class GzDetectSvcCommand
    Implements ISvcCommand
    ''' <summary>
    ''' Set by Initialize and cleared by Decommision; ExecuteCommand, SendResult and the Catch all
    ''' read it, so it must be set before a command runs.
    ''' </summary>
    Private _objHost As IServiceHost5
    Private _serializer As New JavaScriptSerializer()

    ''' <summary>
    ''' ErrorLevel starts at 1 and drops to 0 only once the tool's output has been parsed; every
    ''' path through SendResult also returns its message, while the exception path returns detectMsg
    ''' without sending an EPSDETECTRESULT.
    ''' </summary>
    Public Function ExecuteCommand(Parameters As String, ByRef ErrorLevel As Integer) As String Implements ISvcCommand.ExecuteCommand
        Dim detectMsg As String = "Ixrotix agent detection process failed."
        ErrorLevel = 1
        ' Early failures send this object, so the server still gets a DetectInstall result whose
        ' other fields keep their default values.
        Dim detect As New EPSRMM.Detect With {.OperationType = EPSRMM.Detect.Operation.DetectInstall}
        Try
            LogEvent("DEBUG: Ixrotix BridaTix Detect Command Executed", False)
            ' SysaNex sends its install parameters; only the tool URL is needed here.
            Dim params As DetectParams = _serializer.Deserialize(Of DetectParams)(DecodeBase64(HttpUtility.UrlDecode(Parameters)))
            ' The three parts are joined with no separator added, so any backslashes must already
            ' be in BasePath, DestinationPath or EpsRmmExeName.
            Dim rmmToolPath = Environment.ExpandEnvironmentVariables(_objHost.BasePath) & DestinationPath & EpsRmmExeName

            ' If this fails, -detect is never run and the result goes out with ErrorLevel still 1.
            If Not Authenticode.TryDownloadAndBinaryValidation(_objHost, rmmToolPath, "Ixrotix SRL", params.DownloadURLRMMTool, "download.vendor.example", False, 1800000, True, False, True, "", "https://download.vendor.example/SMB/RMM/Tools/Win/latest.dat", "download.vendor.example") Then
                detectMsg = "Ixrotix EPS RMM Tool download and validation process failed."
                Return SendResult(detect, detectMsg, ErrorLevel)
            End If

            ' 5 * 60 * 1000 is 300,000 ms, the same as executeEPSRMM's default timeout.
            Dim output As EPSRMM.Output = Functions.executeEPSRMM(rmmToolPath, "-detect", 5 * 60 * 1000)
            ' Nothing comes only from executeEPSRMM's Catch, for example when the process cannot
            ' be started.
            If output Is Nothing Then
                detectMsg = "Issue executing Ixrotix EPS RMM Tool."
                Return SendResult(detect, detectMsg, ErrorLevel)
            End If

            ' "state|company|group|hardware"; fewer fields or a non-numeric state end in the Catch.
            Dim fields As String() = output.StdOut.Split("|"c)
            ' For StdOut "1|A|B|H" followed by a line break, InstallState is 1, CompanyId "A",
            ' GroupId "B" and HardwareId "H", because Trim removes the trailing line break;
            ' ExecutedSuccessfully is copied as it is, so it can be False even when parsing
            ' succeeds.
            detect = New EPSRMM.Detect With {
                .InstallState = CInt(fields(0)),
                .CompanyId = fields(1),
                .GroupId = fields(2),
                .HardwareId = fields(3).Trim(),
                .ExitCode = output.ExitCode,
                .EpsRmmOutput = output.EpsRmmOutput,
                .ExecutedSuccessfully = output.ExecutedSuccessfully,
                .OperationType = EPSRMM.Detect.Operation.DetectInstall
            }
            ' Every parsed state counts as success except ErrorOccurred.
            ErrorLevel = 0
            Select Case detect.InstallState
                Case EPSRMM.Detect.Install.Installed
                    detectMsg = "Ixrotix agent is installed."
                Case EPSRMM.Detect.Install.InstalledNoFeatures
                    detectMsg = "Ixrotix agent is installed without features."
                Case EPSRMM.Detect.Install.ErrorOccurred
                    ' detectMsg keeps its initial failure text for this state.
                    ErrorLevel = 1
                Case Else
                    detectMsg = "Ixrotix agent is not installed."
            End Select
            Return SendResult(detect, detectMsg, ErrorLevel)
        Catch ex As Exception
            LogEvent("DEBUG-ALL: " & ex.Message, False)
            ' Only log data is sent here; the server gets no EPSDETECTRESULT for this call.
            LoggerHelper.SendLogData(_objHost, New Dictionary(Of String, String) From {{"Exception", "[Detect] " & ex.Message}})
        End Try
        Return detectMsg
    End Function

    ''' <summary>
    ''' The result always goes to the server (detect is an endpoint-management command); a failure
    ''' is also sent as log data.
    ''' </summary>
    Private Function SendResult(detect As EPSRMM.Detect, message As String, errorLevel As Integer) As String
        ' The message is stored in StdOut before serialising, so the server sees it without a
        ' prefix.
        detect.StdOut = message
        _objHost.IGatherProcessSendData(New NameValueCollection From {{"EPSDETECTRESULT", _serializer.Serialize(detect)}}, iGatherConfigurationNumbers.COMMANDRESULT)
        If errorLevel <> 0 Then
            ' The "[Detect]" prefix is added after the result has been sent, so only the log data
            ' carries it.
            detect.StdOut = "[Detect] " & message
            LoggerHelper.SendLogData(_objHost, detect)
        End If
        Return message
    End Function

    Public Function MessageFromTray(ConsoleNumber As Integer, Parameters As Object) As Object Implements ISvcCommand.MessageFromTray
        Return Nothing
    End Function

    Public ReadOnly Property CommandNumber As Integer Implements ISvcCommand.CommandNumber
        Get
            Return remoteCommand_ID.DETECT
        End Get
    End Property

    Public Sub Decommision() Implements ISvcCommand.Decommision
        _objHost = Nothing
    End Sub

    Public Sub Initialize(ByVal Host As IServiceHost2) Implements ISvcCommand.Initialize
        ' The host is passed as IServiceHost2 and converted to IServiceHost5 on assignment, which
        ' throws InvalidCastException if the object does not implement IServiceHost5.
        _objHost = Host
    End Sub

    Public ReadOnly Property Name As String Implements ISvcCommand.Name
        Get
            Return "Ixrotix BridaTix Remote Agent-iSvcCommand-GZ_Detect"
        End Get
    End Property
End Class
