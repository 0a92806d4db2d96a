Imports LabTech.Data
Imports LabTech.Extensions
Imports EPSRMM
Imports System.Timers

''' <summary>
''' Installs and checks an agent on one macOS computer by queueing shell commands through the
''' control center host and polling their status from a repeating timer. All the fields below are
''' per-computer state that the tick handlers share across callbacks.
''' </summary>
Public Class helperMacOS
    
    Dim _ACCESSURL As String
    Private Property ACCESSURL As String
        Get
            Return _ACCESSURL
        End Get
        Set(value As String)
            _ACCESSURL = value
        End Set
    End Property

    Dim _APIKEY As String
    Private Property APIKEY As String
        Get
            Return _APIKEY
        End Get
        Set(value As String)
            _APIKEY = value
        End Set
    End Property

    ''' <summary>
    ''' Reports errors and command results back for this computer. It is assigned in the constructor
    ''' and used by every handler.
    ''' </summary>
    Private _computerCommandService As ComputerCommandService
    Private objHost As LabTech.Interfaces.IControlCenter
    Private installParams As GZInstallParams
    Private computerInfo As LabTech.Interfaces.ComputerInfo
    ''' <summary>
    ''' Set only while the CPU brand string is processed in timerTick_InstallBridaTix. It is read
    ''' later to choose which installer image to download and run.
    ''' </summary>
    Private ArmProcessor As Boolean = False
    ''' <summary>
    ''' The constructor replaces this with a name that includes the computer ID, so log entries from
    ''' different computers can be told apart.
    ''' </summary>
    Private LogEventSource As String = "helperMacOS"
    ''' <summary>
    ''' Holds the last parsed tool report. timerTick_InstallBridaTix reads its InstallState on later
    ''' ticks, so it must survive between timer callbacks.
    ''' </summary>
    Private EPSRMMDetect As EPSRMM.Detect

    ''' <summary>
    ''' Raw outputs fetched with GetCommandOutput once the matching command reaches Complete.
    ''' </summary>
    Private resultDownloadRMMTool As String
    Private resultDetermineCPUType As String
    Private resultDownloadBridaTix As String
    Private resultInstallCheck As String
    Private resultInstallBridaTix As String
    Private resultIssueCheck As String
    ''' <summary>
    ''' Command IDs returned by SendCommand. A value of 0 means nothing has been sent yet, and
    ''' commandCheck maps it to NoCommand without querying.
    ''' </summary>
    Private cmdId_DownloadRMMTool As Integer = 0
    Private cmdId_DetermineCPUType As Integer = 0
    Private cmdId_DownloadBridaTix As Integer = 0
    Private cmdId_InstallCheck As Integer = 0
    Private cmdId_InstallBridaTix As Integer = 0
    Private cmdId_IssueCheck As Integer = 0
    ''' <summary>
    ''' Last polled status for each command. Handlers re-poll only while a status is below Complete,
    ''' so Complete and Failed stay fixed once reached.
    ''' </summary>
    Private cmdStatus_DownloadRMMTool As commandStatus = commandStatus.NoCommand
    Private cmdStatus_DetermineCPUType As commandStatus = commandStatus.NoCommand
    Private cmdStatus_DownloadBridaTix As commandStatus = commandStatus.NoCommand
    Private cmdStatus_InstallCheck As commandStatus = commandStatus.NoCommand
    Private cmdStatus_InstallBridaTix As commandStatus = commandStatus.NoCommand
    Private cmdStatus_IssueCheck As commandStatus = commandStatus.NoCommand
    ''' <summary>
    ''' Shell command lines built once in the constructor and sent unchanged whenever a step runs.
    ''' </summary>
    Private cmdDownloadRMMTool As String
    Private cmdDetermineCPUType As String
    Private cmdDownloadBridaTix As String
    Private cmdDownloadBridaTixARM As String
    Private cmdInstallCheck As String
    Private cmdInstallBridaTix As String
    Private cmdInstallBridaTixARM As String
    Private cmdIssueCheck As String
    ''' <summary>
    ''' Deadline shared by all tick handlers. Each start method overwrites it, and any tick after it
    ''' passes only stops the timer.
    ''' </summary>
    Private exitTime As DateTime
    ''' <summary>
    ''' One timer shared by installBridaTix and installCheck, which add handlers to whatever
    ''' instance is here. issueCheck swaps in a new instance before attaching its own handler.
    ''' </summary>
    Private timer As New Timers.Timer

    ''' <summary>
    ''' commandCheck returns the Status column of the Commands table as these numbers. NoCommand is
    ''' a local marker for a command not yet sent. The order matters: checks of the form "&lt;
    ''' Complete" treat NoCommand, Pending, Unknown and Executing as still open.
    ''' </summary>
    Public Enum commandStatus
        NoCommand = -1
        Pending = 0
        Unknown = 1
        Executing = 2
        Complete = 3
        Failed = 4
    End Enum

    ''' <summary>
    ''' Stores the host, computer and install parameters and prebuilds every command string. It
    ''' starts nothing itself, so installBridaTix, installCheck or issueCheck must be called
    ''' afterwards to begin a flow.
    ''' </summary>
    Public Sub New(ByRef _ObjHost As LabTech.Interfaces.IControlCenter, _computerInfo As LabTech.Interfaces.ComputerInfo, _installParams As GZInstallParams, _ACCESSURLURL As String, _APIKEY As String)
        Try

            LogEventSource = "helperMacOS-" & _computerInfo.ComputerID
            Functions.LogEvent("DEBUG-ALL: START helperMacOs.New", False, LogEventSource)

            _computerCommandService = New ComputerCommandService(_ObjHost)


            objHost = _ObjHost
            installParams = _installParams
            computerInfo = _computerInfo
            APIKEY = _APIKEY
            ACCESSURL = _ACCESSURLURL

            ' If the file already exists, curl gets -z with that path, so it downloads only when
            ' the remote copy is newer than the local file. With -f, curl fails on HTTP errors;
            ' that breaks the && chain, so neither message prints and the handler, which looks for
            ' "Download successful", treats the download as failed. chmod 755 lets later commands
            ' run the tool.
            cmdDownloadRMMTool = String.Format("if test -e ""{0}""; then zflag=""-z"" zflagPath=""{0}""; else zflag= zflagPath=; fi && curl -s -f -o '{0}' $zflag $zflagPath '{1}' && chmod 755 '{0}' && if test -e ""{0}""; then echo 'Download successful'; else echo 'Download failed'; fi", "/tmp/eps.rmm", installParams.DownloadURLRMMTool)
            ' Prints the CPU brand string, which timerTick_InstallBridaTix matches against Intel
            ' and Apple M names to pick the installer image.
            cmdDetermineCPUType = String.Format("sysctl -n machdep.cpu.brand_string")
            ' Same conditional download as the tool, but without chmod, for the x86 disk image.
            ' The ARM variant on the next line differs only in path and URL.
            cmdDownloadBridaTix = String.Format("if test -e ""{0}""; then zflag=""-z"" zflagPath=""{0}""; else zflag= zflagPath=; fi && curl -s -f -o '{0}' $zflag $zflagPath '{1}' && if test -e ""{0}""; then echo 'Download successful'; else echo 'Download failed'; fi", "/tmp/Ixrotix_for_MAC.dmg", installParams.downloadURLMAC)
            cmdDownloadBridaTixARM = String.Format("if test -e ""{0}""; then zflag=""-z"" zflagPath=""{0}""; else zflag= zflagPath=; fi && curl -s -f -o '{0}' $zflag $zflagPath '{1}' && if test -e ""{0}""; then echo 'Download successful'; else echo 'Download failed'; fi", "/tmp/Ixrotix_for_MAC_ARM.dmg", installParams.downloadURLMACARM)
            ' The tool's detect output is parsed as '|'-separated fields. When the tool is
            ' missing, the fallback message has no pipes, so it splits into a single element.
            cmdInstallCheck = String.Format("if test -e ""{0}""; then '{0}' -detect; else echo 'Ixrotix RMM Tool (eps.rmm) Not Present'; fi", "/tmp/eps.rmm")
            ' Its output is split on '|' into issue entries by timerTick_IssueCheck.
            cmdIssueCheck = String.Format("if test -e ""{0}""; then '{0}' -hasCriticalIssues; else echo 'Ixrotix RMM Tool (eps.rmm) Not Present'; fi", "/tmp/eps.rmm")
            ' Runs the installer through the tool. timerTick_InstallBridaTix parses its output
            ' with the same four-field layout as the detect report.
            cmdInstallBridaTix = String.Format("if test -e ""{0}""; then '{0}' -runInstaller '{1}'; else echo 'Ixrotix RMM Tool (eps.rmm) Not Present'; fi", "/tmp/eps.rmm", "/tmp/Ixrotix_for_MAC.dmg")
            cmdInstallBridaTixARM = String.Format("if test -e ""{0}""; then '{0}' -runInstaller '{1}'; else echo 'Ixrotix RMM Tool (eps.rmm) Not Present'; fi", "/tmp/eps.rmm", "/tmp/Ixrotix_for_MAC_ARM.dmg")


        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            ' A fresh service is built here because the failure can happen before
            ' _computerCommandService has been assigned.
            Dim _cCommandService As ComputerCommandService = New ComputerCommandService(_ObjHost)
            _cCommandService.SendErrorMessage(ex.Message.ToString, _computerInfo.ComputerID)
        Finally
            Functions.LogEvent("DEBUG-ALL: END helperMacOs.New", False, LogEventSource)
        End Try
    End Sub

    ''' <summary>
    ''' Returns NoCommand (-1) for an ID of 0 or less without querying; otherwise it reads Status
    ''' for that command ID. For example, cmdId 0 gives -1, so the caller sends the command, while a
    ''' row with Status 2 gives Executing, so the caller waits for the next tick.
    ''' </summary>
    Private Function commandCheck(cmdId As Integer) As commandStatus
        Dim cmdStatus As Integer = -1
        Try
            Functions.LogEvent("DEBUG-ALL: START commandCheck (CmdID: " & cmdId & ")", False, LogEventSource)

            If cmdId > 0 Then
                Dim querySearchCmdStatus As New List(Of LabTech.Interfaces.IQueryParameter)
                querySearchCmdStatus.Add(New LabTech.Interfaces.QueryParameter("@CmdID", cmdId))
                ' The value is stored in an Integer and then returned as commandStatus, so the
                ' column value is taken directly as the enum number.
                cmdStatus = Database.getSQLValue(objHost, "SELECT `Status` FROM `Commands` WHERE `CmdID` IN (@CmdID)", querySearchCmdStatus)
            End If
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            _computerCommandService.SendErrorMessage(ex.Message.ToString(), computerInfo.ComputerID)
            ' A failed query for a real ID yields Unknown (1). That is below Complete, so the next
            ' tick polls again instead of treating the command as unsent and sending it again.
            If cmdId > 0 Then cmdStatus = commandStatus.Unknown
        Finally
            Functions.LogEvent("DEBUG-ALL: END commandCheck", False, LogEventSource)
        End Try
        Return cmdStatus
    End Function

    ''' <summary>
    ''' Starts the full install flow: timerTick_InstallBridaTix runs every 25 seconds for up to 45
    ''' minutes, which is about 108 ticks.
    ''' </summary>
    Public Sub installBridaTix()
        Try
            Functions.LogEvent("DEBUG-ALL: START helperMacOS.installBridaTix", False, LogEventSource)

            'Set Variables
            AddHandler timer.Elapsed, New Timers.ElapsedEventHandler(AddressOf timerTick_InstallBridaTix)
            exitTime = DateTime.Now.AddMinutes(45)

            ' Interval is in milliseconds. The timer repeats on each interval until a handler
            ' disables and disposes it.
            timer.Interval = 25000
            timer.Enabled = True
            timer.Start()

        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            _computerCommandService.SendErrorMessage("[Install] " & ex.Message.ToString, computerInfo.ComputerID)
        Finally
            Functions.LogEvent("DEBUG-ALL: END helperMacOS.installBridaTix", False, LogEventSource)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only the tool download and detection, polling every 10 seconds for up to 20 minutes
    ''' (about 120 ticks) on the existing shared timer.
    ''' </summary>
    Public Sub installCheck()
        Try
            Functions.LogEvent("DEBUG-ALL: START helperMacOS.installCheck", False, LogEventSource)

            'Set Variables
            AddHandler timer.Elapsed, New Timers.ElapsedEventHandler(AddressOf timerTick_InstallCheck)
            exitTime = DateTime.Now.AddMinutes(20)

            timer.Interval = 10000
            timer.Enabled = True
            timer.Start()

        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            _computerCommandService.SendErrorMessage("[Install] " & ex.Message.ToString, computerInfo.ComputerID)
        Finally

            Functions.LogEvent("DEBUG-ALL: END helperMacOS.installCheck", False, LogEventSource)
        End Try
    End Sub

    ''' <summary>
    ''' Polls every 10 seconds for up to 15 minutes, which is about 90 ticks.
    ''' </summary>
    Public Sub issueCheck()
        Try
            Functions.LogEvent("DEBUG-ALL: START helperMacOS.issueCheck", False, LogEventSource)
            ' A new timer is created first, so this can be called from timerTick_InstallCheck
            ' after that handler has disposed the old one.
            timer = New System.Timers.Timer

            'Set Variables
            AddHandler timer.Elapsed, New Timers.ElapsedEventHandler(AddressOf timerTick_IssueCheck)
            exitTime = DateTime.Now.AddMinutes(15)

            timer.Interval = 10000
            timer.Enabled = True
            timer.Start()

        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            _computerCommandService.SendErrorMessage(ex.Message.ToString, computerInfo.ComputerID)
        Finally
            Functions.LogEvent("DEBUG-ALL: END helperMacOS.issueCheck", False, LogEventSource)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the issue query once, then, when it completes, replaces this computer's stored issue
    ''' list with the pieces of the output.
    ''' </summary>
    Private Sub timerTick_IssueCheck(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Try
            Functions.LogEvent("DEBUG-ALL: START helperMacOS.timerTick_IssueCheck", False, LogEventSource)
            ' Checked first on every tick, so the deadline applies at whatever stage the flow has
            ' reached.
            If DateTime.Compare(Date.Now, exitTime) > 0 Then
                ' Current date exceeds exit date
                Functions.LogEvent("DEBUG: Process finishing as it has exceeded the maximum execution time", False, LogEventSource)
                ' Stop the timer, so it won't restart the processing
                ' if the processing takes longer than the timer interval.
                timer.Enabled = False
                timer.Stop()
                timer.Dispose()
                Exit Sub
            End If
            ' Polls only while the command is open. A Failed status stays Failed and no branch
            ' below acts on it, so the run then ends at exitTime.
            If cmdStatus_IssueCheck < commandStatus.Complete Then cmdStatus_IssueCheck = commandCheck(cmdId_IssueCheck)
            If cmdStatus_IssueCheck = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to execute Ixrotix RMM Tool to detect issues", False, LogEventSource)
                ' The returned ID is kept so the next tick's commandCheck polls this command
                ' instead of sending another.
                cmdId_IssueCheck = objHost.SendCommand(computerInfo.ComputerID, 2, cmdIssueCheck)
            End If
            If cmdStatus_IssueCheck = commandStatus.Complete Then
                resultIssueCheck = objHost.GetCommandOutput(cmdId_IssueCheck)
                ' Split output into array - Variable: report
                Dim report As String() = resultIssueCheck.Split("|")
                ' Stop the timer, so it won't restart the processing
                ' if the processing takes longer than the timer interval.
                timer.Enabled = False
                timer.Stop()
                timer.Dispose()
                ' Old rows are deleted before the new ones are added, so the table holds only the
                ' latest check. Each '|'-separated piece becomes one issue; for example, output
                ' "A|B" adds two issues.
                Dim queryDeleteExistingIssueList As New List(Of LabTech.Interfaces.IQueryParameter) From {
                    New LabTech.Interfaces.QueryParameter("@computerId", computerInfo.ComputerID)
                }
                Database.setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_computers_issues` WHERE `computerId` = @computerId", queryDeleteExistingIssueList)
                For Each Item As String In report
                    Functions.LogEvent("DEBUG: Issue Detected - " & Item, False, LogEventSource)
                    Functions.addIssue(objHost, computerInfo, Item)
                Next
            End If
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message)
            _computerCommandService.SendErrorMessage(ex.Message.ToString, computerInfo.ComputerID)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick polls both commands, then takes at most one step: send the download, send detect
    ''' once the download is Complete, or process the detect output.
    ''' </summary>
    Private Sub timerTick_InstallCheck(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Try
            Functions.LogEvent("DEBUG-ALL: START helperMacOS.timerTick_InstallCheck", False, LogEventSource)
            If DateTime.Compare(Date.Now, exitTime) > 0 Then
                ' Current date exceeds exit date
                Functions.LogEvent("DEBUG: Process finishing as it has exceeded the maximum execution time", False, LogEventSource)
                ' Stop the timer, so it won't restart the processing
                ' if the processing takes longer than the timer interval.
                timer.Enabled = False
                timer.Stop()
                timer.Dispose()
                Exit Sub
            End If

            If cmdStatus_DownloadRMMTool < commandStatus.Complete Then cmdStatus_DownloadRMMTool = commandCheck(cmdId_DownloadRMMTool)
            If cmdStatus_InstallCheck < commandStatus.Complete Then cmdStatus_InstallCheck = commandCheck(cmdId_InstallCheck)

            ' The download is sent only while its status is NoCommand. Once sent, the ID is
            ' nonzero, so later ticks poll it instead of resending.
            If cmdStatus_DownloadRMMTool = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to download Ixrotix RMM Tool", False, LogEventSource)
                cmdId_DownloadRMMTool = objHost.SendCommand(computerInfo.ComputerID, 2, cmdDownloadRMMTool)
            ElseIf cmdStatus_DownloadRMMTool = commandStatus.Complete AndAlso cmdStatus_InstallCheck = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to execute Ixrotix RMM Tool to detect installation status", False, LogEventSource)
                cmdId_InstallCheck = objHost.SendCommand(computerInfo.ComputerID, 2, cmdInstallCheck)
            ElseIf cmdStatus_InstallCheck = commandStatus.Complete Then
                resultInstallCheck = objHost.GetCommandOutput(cmdId_InstallCheck)
                ' Split output into array - Variable: report
                Dim report As String() = resultInstallCheck.Split("|")
                ' Fewer than four fields means this is not a detect report; for example, the "Not
                ' Present" message splits into one element. The run stops and the raw output is
                ' reported as an error.
                If report.Length < 4 Then
                    timer.Enabled = False
                    timer.Stop()
                    timer.Dispose()
                    _computerCommandService.SendErrorMessage("[Install] " & resultInstallCheck, computerInfo.ComputerID)
                    Exit Sub
                End If
                ' Field order is fixed: state, company ID, group ID, hardware ID. Any fields past
                ' the fourth are kept only inside EpsRmmOutput.
                EPSRMMDetect = New EPSRMM.Detect With {
                    .InstallState = report(0),
                    .CompanyId = report(1),
                    .GroupId = report(2),
                    .HardwareId = report(3),
                    .EpsRmmOutput = resultInstallCheck
                }
                Functions.UpdateInstallState(objHost, computerInfo, EPSRMMDetect)

                Dim result As New ComputerCommandResultDto With {
                    .ComputerId = computerInfo.ComputerID,
                    .OperationType = ComputerOperationType.DetectInstall,
                    .ExitCode = 0,
                    .Output = EPSRMMDetect.EpsRmmOutput,
                    .IsSuccessful = True
                }

                _computerCommandService.SendComputerCommandResult(result)

                ' Stop the timer, so it won't restart the processing
                ' if the processing takes longer than the timer interval.
                timer.Enabled = False
                ' The timer is disposed before issueCheck is called because issueCheck replaces
                ' the timer field. Doing it afterwards would stop the new timer instead of this
                ' one.
                timer.Stop()
                timer.Dispose()


                ' State 2 chains straight into issueCheck, which reuses exitTime and the timer
                ' field with its own 15-minute limit.
                If CInt(EPSRMMDetect.InstallState) = 2 Then
                    ' Ixrotix Agent Installed but Agent has issues currently
                    issueCheck()
                End If

            End If
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            _computerCommandService.SendErrorMessage("[Install] " & ex.Message.ToString, computerInfo.ComputerID)
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH helperMacOS.timerTick_InstallCheck", False, LogEventSource)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick first refreshes the status of every open command, then walks the stages in order:
    ''' tool download, detect, CPU type, installer download, install. Most branches end in Exit Sub,
    ''' so a tick sends at most one new command. The detect-result and CPU-result blocks fall
    ''' through instead, so the next command goes out in the same tick.
    ''' </summary>
    Private Sub timerTick_InstallBridaTix(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Try
            Functions.LogEvent("DEBUG-ALL: START helperMacOS.timerTick_InstallBridaTix", False, LogEventSource)
            If DateTime.Compare(Date.Now, exitTime) > 0 Then
                ' Current date exceeds exit date
                Functions.LogEvent("DEBUG: Process finishing as it has exceeded the maximum execution time", False, LogEventSource)
                ' Stop the timer, so it won't restart the processing
                ' if the processing takes longer than the timer interval.
                timer.Enabled = False
                timer.Stop()
                timer.Dispose()
                Exit Sub
            End If


            If cmdStatus_DownloadRMMTool < commandStatus.Complete Then cmdStatus_DownloadRMMTool = commandCheck(cmdId_DownloadRMMTool)
            If cmdStatus_DetermineCPUType < commandStatus.Complete Then cmdStatus_DetermineCPUType = commandCheck(cmdId_DetermineCPUType)
            If cmdStatus_DownloadBridaTix < commandStatus.Complete Then cmdStatus_DownloadBridaTix = commandCheck(cmdId_DownloadBridaTix)
            If cmdStatus_InstallCheck < commandStatus.Complete Then cmdStatus_InstallCheck = commandCheck(cmdId_InstallCheck)
            If cmdStatus_InstallBridaTix < commandStatus.Complete Then cmdStatus_InstallBridaTix = commandCheck(cmdId_InstallBridaTix)

            If cmdStatus_DownloadRMMTool = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to download Ixrotix RMM Tool", False, LogEventSource)
                cmdId_DownloadRMMTool = objHost.SendCommand(computerInfo.ComputerID, 2, cmdDownloadRMMTool)
                ' Exits right after sending, so no later branch acts on this tick's statuses,
                ' which were read before the send.
                Exit Sub
            ElseIf cmdStatus_DownloadRMMTool = commandStatus.Complete AndAlso cmdStatus_InstallCheck = commandStatus.NoCommand Then
                ' The trimmed output is searched for the marker echoed by the download command.
                ' Anything else, including the empty output when curl fails, stops the flow.
                resultDownloadRMMTool = objHost.GetCommandOutput(cmdId_DownloadRMMTool).Trim()
                If resultDownloadRMMTool.Contains("Download successful") Then
                    Functions.LogEvent("DEBUG: Sending command to execute Ixrotix RMM Tool to detect installation status", False, LogEventSource)
                    cmdId_InstallCheck = objHost.SendCommand(computerInfo.ComputerID, 2, cmdInstallCheck)
                Else
                    ' Stop the timer, so it won't restart the processing
                    ' if the processing takes longer than the timer interval.
                    Functions.LogEvent("DEBUG: Ixrotix RMM Tool download failed; exiting process", False, LogEventSource)
                    Functions.LogEvent("DEBUG: Download Output - " & resultDownloadRMMTool, False, LogEventSource)
                    timer.Enabled = False
                    timer.Stop()
                    timer.Dispose()
                End If
                Exit Sub
            ElseIf cmdStatus_InstallCheck = commandStatus.Complete AndAlso cmdStatus_DetermineCPUType = commandStatus.NoCommand Then
                resultInstallCheck = objHost.GetCommandOutput(cmdId_InstallCheck)
                ' Split output into array - Variable: report
                Dim report As String() = resultInstallCheck.Split("|")
                EPSRMMDetect = New EPSRMM.Detect With {
                    .InstallState = report(0),
                    .CompanyId = report(1),
                    .GroupId = report(2),
                    .HardwareId = report(3),
                    .EpsRmmOutput = resultInstallCheck
                }
                ' The stored state decides the later branches: 0 leads to the installer download,
                ' while 1 or 2 ends the flow as already installed.
                Functions.UpdateInstallState(objHost, computerInfo, EPSRMMDetect)

                Dim result As New ComputerCommandResultDto With {
                    .ComputerId = computerInfo.ComputerID,
                    .OperationType = ComputerOperationType.DetectInstall,
                    .ExitCode = 0,
                    .Output = EPSRMMDetect.EpsRmmOutput,
                    .IsSuccessful = True
                }

                _computerCommandService.SendComputerCommandResult(result)
            End If
            ' Reached in the same tick as the detect processing above, so the CPU query is sent
            ' right after the result is recorded.
            If cmdStatus_InstallCheck = commandStatus.Complete AndAlso cmdStatus_DetermineCPUType = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to Determine CPU Type / Architecture", False, LogEventSource)
                cmdId_DetermineCPUType = objHost.SendCommand(computerInfo.ComputerID, 2, cmdDetermineCPUType)
                Exit Sub
            ElseIf cmdStatus_DetermineCPUType = commandStatus.Complete AndAlso cmdStatus_DownloadBridaTix = commandStatus.NoCommand AndAlso EPSRMMDetect.InstallState = 0 Then
                Functions.LogEvent("DEBUG: Processing CPU Type / Architecture Result", False, LogEventSource)
                resultDetermineCPUType = objHost.GetCommandOutput(cmdId_DetermineCPUType).Trim()
                ' Matches run in order, and "Apple M" catches Apple chips not named earlier; for
                ' example, a brand string "Apple M3 Pro" reaches that branch and sets ARM. Any
                ' other text stops the flow, since no installer can be chosen.
                If resultDetermineCPUType.Contains("Intel") Then
                    Functions.LogEvent("DEBUG: Intel (x86 Architecture) Detected", False, LogEventSource)
                    ArmProcessor = False
                ElseIf resultDetermineCPUType.Contains("Apple M1") Then
                    Functions.LogEvent("DEBUG: Apple M1 (ARM Architecture) Detected", False, LogEventSource)
                    ArmProcessor = True
                ElseIf resultDetermineCPUType.Contains("Apple M2") Then
                    Functions.LogEvent("DEBUG: Apple M2 (ARM Architecture) Detected", False, LogEventSource)
                    ArmProcessor = True
                ElseIf resultDetermineCPUType.Contains("Apple M") Then
                    Functions.LogEvent("DEBUG: Apple Silicon (ARM Architecture) Detected", False, LogEventSource)
                    ArmProcessor = True
                Else
                    'If unable to determine CPU type / architecture log error and exit process
                    Functions.LogEvent("DEBUG: Unable to Determine CPU Architecture", False, LogEventSource)
                    Functions.LogEvent("DEBUG: Detection Output - " & resultDetermineCPUType, False, LogEventSource)
                    timer.Enabled = False
                    timer.Stop()
                    timer.Dispose()
                    Exit Sub
                End If
            End If
            ' This has the same condition as the CPU block above, so once the CPU type is parsed,
            ' the matching installer download is sent in the same tick.
            If cmdStatus_DetermineCPUType = commandStatus.Complete AndAlso cmdStatus_DownloadBridaTix = commandStatus.NoCommand AndAlso EPSRMMDetect.InstallState = 0 Then
                Functions.LogEvent("DEBUG: Sending command to download Ixrotix BridaTix", False, LogEventSource)
                If ArmProcessor Then
                    cmdId_DownloadBridaTix = objHost.SendCommand(computerInfo.ComputerID, 2, cmdDownloadBridaTixARM)
                Else
                    cmdId_DownloadBridaTix = objHost.SendCommand(computerInfo.ComputerID, 2, cmdDownloadBridaTix)
                End If
                Exit Sub
            ElseIf cmdStatus_InstallCheck = commandStatus.Complete AndAlso (EPSRMMDetect.InstallState = 1 OrElse EPSRMMDetect.InstallState = 2) Then
                Functions.LogEvent("DEBUG: Ixrotix agent is already installed.", False, LogEventSource)
                ' Stop the timer, so it won't restart the processing
                ' if the processing takes longer than the timer interval.
                timer.Enabled = False
                timer.Stop()
                timer.Dispose()
                Dim result As New ComputerCommandResultDto With {
                    .ComputerId = computerInfo.ComputerID,
                    .OperationType = ComputerOperationType.DetectInstall,
                    .ExitCode = 0,
                    .Output = EPSRMMDetect.EpsRmmOutput,
                    .IsSuccessful = True
                }

                _computerCommandService.SendComputerCommandResult(result)
                Exit Sub
            'Check if BridaTix download is complete
            ElseIf cmdStatus_DownloadBridaTix = commandStatus.Complete AndAlso cmdStatus_InstallBridaTix = commandStatus.NoCommand Then
                ' A failed installer download stops the run the same way a failed tool download
                ' does.
                resultDownloadBridaTix = objHost.GetCommandOutput(cmdId_DownloadBridaTix).Trim()
                If resultDownloadBridaTix.Contains("Download successful") Then
                    Functions.LogEvent("DEBUG: Sending command to install Ixrotix BridaTix", False, LogEventSource)
                    If ArmProcessor Then
                        cmdId_InstallBridaTix = objHost.SendCommand(computerInfo.ComputerID, 2, cmdInstallBridaTixARM)
                    Else
                        cmdId_InstallBridaTix = objHost.SendCommand(computerInfo.ComputerID, 2, cmdInstallBridaTix)
                    End If
                Else
                    ' Stop the timer, so it won't restart the processing
                    ' if the processing takes longer than the timer interval.
                    Functions.LogEvent("DEBUG: Ixrotix BridaTix download failed; exiting process", False, LogEventSource)
                    Functions.LogEvent("DEBUG: Download Output - " & resultDownloadBridaTix, False, LogEventSource)
                    timer.Enabled = False
                    timer.Stop()
                    timer.Dispose()
                End If
                Exit Sub
            ElseIf cmdStatus_InstallBridaTix = commandStatus.Complete Then
                ' The installer output is parsed as the same four-field report, and its state
                ' decides success: 1 or 2 counts as installed.
                resultInstallBridaTix = objHost.GetCommandOutput(cmdId_InstallBridaTix)
                ' Split output into array - Variable: report
                Dim report As String() = resultInstallBridaTix.Split("|")
                EPSRMMDetect = New EPSRMM.Detect With {
                    .InstallState = report(0),
                    .CompanyId = report(1),
                    .GroupId = report(2),
                    .HardwareId = report(3),
                    .EpsRmmOutput = resultInstallBridaTix
                }
                Functions.UpdateInstallState(objHost, computerInfo, EPSRMMDetect)

                ' This result uses operation type Install and is sent before the state is checked,
                ' so it goes out whether or not the install succeeded.
                Dim result As New ComputerCommandResultDto With {
                    .ComputerId = computerInfo.ComputerID,
                    .OperationType = ComputerOperationType.Install,
                    .Output = EPSRMMDetect.EpsRmmOutput,
                    .ExitCode = 0,
                    .IsSuccessful = True
                }

                _computerCommandService.SendComputerCommandResult(result)

                If EPSRMMDetect.InstallState = 1 OrElse EPSRMMDetect.InstallState = 2 Then
                    ' Stop the timer, so it won't restart the processing
                    ' if the processing takes longer than the timer interval.
                    timer.Enabled = False
                    timer.Stop()
                    timer.Dispose()
                    ' Writes a history row directly into the commands table with status 3, a value
                    ' commandCheck would read as Complete. The failure branch writes 4, which
                    ' reads as Failed.
                    Dim queryInstallCommandHistory As New List(Of LabTech.Interfaces.IQueryParameter) From {
                            New LabTech.Interfaces.QueryParameter("@computerId", computerInfo.ComputerID),
                            New LabTech.Interfaces.QueryParameter("@command", "1070"),
                            New LabTech.Interfaces.QueryParameter("@parameters", ""),
                            New LabTech.Interfaces.QueryParameter("@output", "Ixrotix agent installation was successful."),
                            New LabTech.Interfaces.QueryParameter("@status", "3"),
                            New LabTech.Interfaces.QueryParameter("@fasttalk", "0")
                        }
                    Database.setSQLValue(objHost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", queryInstallCommandHistory)
                    Functions.LogEvent("DEBUG: Ixrotix BridaTix Installation was successful", False, LogEventSource)
                Else
                    Dim queryInstallCommandHistory As New List(Of LabTech.Interfaces.IQueryParameter) From {
                            New LabTech.Interfaces.QueryParameter("@computerId", computerInfo.ComputerID),
                            New LabTech.Interfaces.QueryParameter("@command", "1070"),
                            New LabTech.Interfaces.QueryParameter("@parameters", ""),
                            New LabTech.Interfaces.QueryParameter("@output", "Installation of Ixrotix BridaTix failed, refer to the command history for further details."),
                            New LabTech.Interfaces.QueryParameter("@status", "4"),
                            New LabTech.Interfaces.QueryParameter("@fasttalk", "0")
                        }
                    Database.setSQLValue(objHost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", queryInstallCommandHistory)
                    Functions.LogEvent("DEBUG: Ixrotix BridaTix Installation failed", False, LogEventSource)
                    ' Stop the timer, so it won't restart the processing
                    ' if the processing takes longer than the timer interval.
                    timer.Enabled = False
                    timer.Stop()
                    timer.Dispose()
                End If
            End If

            ' Reached when no branch took a step this tick, for example while commands are still
            ' pending. The timer keeps running until a later tick acts or exitTime passes.
            Exit Sub
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            _computerCommandService.SendErrorMessage("[Install] " & ex.Message.ToString, computerInfo.ComputerID)
        Finally
            Functions.LogEvent("DEBUG-ALL: END helperMacOS.timerTick_InstallBridaTix", False, LogEventSource)
        End Try
    End Sub

End Class
