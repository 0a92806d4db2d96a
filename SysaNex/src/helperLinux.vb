' Installs or detects an agent on a Linux computer by having the LabTech control center host send
' commands to it, then polling their status on a timer. Each public entry point attaches one
' Elapsed handler to the shared timer, sets a deadline in exitTime and starts the timer. On each
' tick, the handler refreshes the status of every sent command through commandCheck and then
' normally sends no more than the next command in a fixed chain: fetch the requirements script,
' run it, download the tool, run the tool's detection, and, for installs, download and run the
' installer. Each step keeps its progress in a cmdId_ field and a cmdStatus_ field. Outcomes go
' out through ComputerCommandService and as rows inserted into the commands table.
Imports LabTech.Interfaces

Public Class helperLinux
    ''' <summary>
    ''' The numbers match the Status column that commandCheck reads from Commands. The ticks rely on
    ''' their order: a test such as "&lt; Complete" re-polls NoCommand (-1), Pending (0), Unknown
    ''' (1) and Executing (2). Complete (3) and Failed (4) are final, so a step whose command failed
    ''' is never queried again.
    ''' </summary>
    Public Enum commandStatus As Integer
        NoCommand = -1
        Pending = 0
        Unknown = 1
        Executing = 2
        Complete = 3
        Failed = 4
    End Enum
    Private _ACCESSURL As String
    Private Property ACCESSURL As String
        Get
            Return _ACCESSURL
        End Get
        Set
            _ACCESSURL = Value
        End Set
    End Property
    Private _APIKEY As String
    Private Property APIKEY As String
        Get
            Return _APIKEY
        End Get
        Set
            _APIKEY = Value
        End Set
    End Property
    Private _computerCommandService As ComputerCommandService
    Private objHost As LabTech.Interfaces.IControlCenter
    Private installParams As GZInstallParams
    Private computerInfo As ComputerInfo
    Private LogEventSource As String = "helperLinux"
    ''' <summary>
    ''' Holds the most recent parsed detection or install output. timerTick_InstallBridaTix reads
    ''' its InstallState on later branches of the same tick.
    ''' </summary>
    Private EPSRMMDetect As EPSRMM.Detect
    Private resultDownloadReqScript, resultDownloadRMMTool, resultDownloadBridaTix As String
    Private resultInstallCheck, resultInstallBridaTix As String
    ''' <summary>
    ''' A zero ID means the command has not been sent, and commandCheck answers NoCommand for it
    ''' without querying.
    ''' </summary>
    Private cmdId_DownloadReqScript, cmdId_DownloadRMMTool, cmdId_DownloadBridaTix, cmdId_InstallReqScript, cmdId_InstallCheck As Integer
    Private cmdId_InstallBridaTix As Integer = 0
    ''' <summary>
    ''' Every step starts as NoCommand, which is the only state in which a tick sends that step's
    ''' command.
    ''' </summary>
    Private cmdStatus_DownloadReqScript As Integer = commandStatus.NoCommand
    Private cmdStatus_DownloadRMMTool As Integer = commandStatus.NoCommand
    Private cmdStatus_DownloadBridaTix As Integer = commandStatus.NoCommand
    Private cmdStatus_InstallReq As Integer = commandStatus.NoCommand
    Private cmdStatus_InstallCheck As Integer = commandStatus.NoCommand
    Private cmdStatus_InstallBridaTix As Integer = commandStatus.NoCommand
    ''' <summary>
    ''' Left empty. The requirements script is fetched with the host's GetFile command instead of a
    ''' shell line.
    ''' </summary>
    Private cmdDownloadReqScript, cmdDownloadRMMTool, cmdDownloadBridaTix As String
    Private cmdInstallReq, cmdInstallCheck, cmdInstallBridaTix As String
    Private exitTime As Date
    ''' <summary>
    ''' Created once and disposed when a run ends. Each instance therefore supports a single run
    ''' through one entry point, and every entry point adds its own Elapsed handler to this same
    ''' timer.
    ''' </summary>
    Private timer As New Timers.Timer()

    ''' <summary>
    ''' Builds every shell line once, so that the ticks only send prebuilt strings. Field values are
    ''' fixed here and never rebuilt.
    ''' </summary>
    Public Sub New(ByRef _ObjHost As LabTech.Interfaces.IControlCenter, _computerInfo As ComputerInfo, _installParams As GZInstallParams, _ACCESSURLURL As String, _APIKEY As String)
        Try
            LogEventSource = "helperLinux-" & _computerInfo.ComputerID
            Functions.LogEvent("DEBUG-ALL: START helperLinux.New", False, LogEventSource)

            ' The service is created first so that later failures in the ticks can be reported
            ' through the field.
            _computerCommandService = New ComputerCommandService(_ObjHost)

            objHost = _ObjHost
            installParams = _installParams
            computerInfo = _computerInfo
            APIKEY = _APIKEY
            ACCESSURL = _ACCESSURLURL

            cmdDownloadReqScript = ""
            ' Single quotes in the URL become '\'' so the URL stays inside one quoted shell
            ' argument. For example, a'b is sent as 'a'\''b'. A Nothing URL becomes an empty
            ' argument. wget saves into /tmp, and the echoed "Download successful" text is the
            ' marker that timerTick_InstallBridaTix searches for.
            cmdDownloadRMMTool = String.Format("wget -q -N -P '{2}' '{1}' && if test -f '{0}'; then chmod 755 '{0}' && echo 'Download successful'; else echo 'Download failed'; fi", "/tmp/eps.rmm", If(installParams.DownloadURLRMMTool, "").Replace("'", "'\''"), "/tmp")
            ' Same pattern, using downloadURLLinux and the tarball name that cmdInstallBridaTix
            ' later unpacks. No chmod is needed because the tarball is only read.
            cmdDownloadBridaTix = String.Format("wget -q -N -P '{2}' '{1}' && if test -f '{0}'; then echo 'Download successful'; else echo 'Download failed'; fi", "/tmp/setup_downloader.tar", If(installParams.downloadURLLinux, "").Replace("'", "'\''"), "/tmp")
            ' The two sed passes rewrite the script in place before chmod and execution. Because
            ' the stages are joined with &&, the validation message is printed only if every
            ' stage, including the script itself, exits with 0.
            cmdInstallReq = String.Format("if test -f '{0}'; then sed -i '1s/^\xEF\xBB\xBF//' '{0}' && sed -i 's/\x0D//' '{0}' && chmod 755 '{0}' && {0} && echo 'Ixrotix Requirements Validated'; else echo 'Ixrotix Requirements Script (epsRmmReqs.sh) Not Present'; fi", "/tmp/epsRmmReqs.sh")
            ' Runs the tool with -detect. Its output is later split on '|'. When the tool is
            ' missing, the fallback message contains no '|', so it splits into a single field.
            cmdInstallCheck = String.Format("if test -f '{0}'; then {0} -detect; else echo 'Ixrotix RMM Tool (eps.rmm) Not Present'; fi", "/tmp/eps.rmm")
            ' Unpacks the downloaded tarball into /tmp/Ixrotix, then runs the tool against the
            ' installer folder inside it.
            cmdInstallBridaTix = String.Format("if test -f '{0}'; then mkdir -p '{1}' && tar -C '{1}' -xf '{2}' && {0} -runInstaller '{1}/installer'; else echo 'Ixrotix RMM Tool (eps.rmm) Not Present'; fi", "/tmp/eps.rmm", "/tmp/Ixrotix", "/tmp/setup_downloader.tar")
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            ' A local service is built here, so error reporting does not depend on how far the
            ' constructor got before throwing.
            Dim _computerCommandService = New ComputerCommandService(_ObjHost)
            _computerCommandService.SendErrorMessage(ex.Message.ToString, _computerInfo.ComputerID)
        Finally
            Functions.LogEvent("DEBUG-ALL: END helperLinux.New", False, LogEventSource)
        End Try
    End Sub
    ''' <summary>
    ''' Turns a command ID into its current status. IDs of zero or below return NoCommand without
    ''' touching the database. Otherwise, the Status column of that Commands row is converted into
    ''' the Integer result. For example, a stored 2 comes back as Executing and is polled again on
    ''' the next tick.
    ''' </summary>
    Private Function commandCheck(cmdId As Integer) As commandStatus
        Dim cmdStatus As Integer = commandStatus.NoCommand
        Try
            Functions.LogEvent("DEBUG-ALL: START commandCheck (CmdID: " & cmdId & ")", False, LogEventSource)
            If cmdId > 0 Then
                Dim SQLparams = New List(Of IQueryParameter)
                SQLparams.Add(New QueryParameter("@CmdID", cmdId))
                ' The ID is passed as a query parameter rather than concatenated into the SQL
                ' text.
                cmdStatus = Database.getSQLValue(objHost, "SELECT `Status` FROM `Commands` WHERE `CmdID` IN (@CmdID)", SQLparams)
            End If
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            _computerCommandService.SendErrorMessage(ex.Message.ToString, computerInfo.ComputerID)
            If cmdId > 0 Then cmdStatus = commandStatus.Unknown
        Finally
            Functions.LogEvent("DEBUG-ALL: END commandCheck", False, LogEventSource)
        End Try
        ' If the query throws for a sent command, Unknown comes back so the step is polled again.
        Return cmdStatus
    End Function
    ''' <summary>
    ''' Starts the full install chain. A 45-minute deadline with a 25-second interval allows at most
    ''' about 108 ticks (2700 / 25) before the timeout branch records a failure.
    ''' </summary>
    Public Sub installBridaTix()
        Try
            Functions.LogEvent("DEBUG-ALL: START helperLinux.installBridaTix", False, LogEventSource)
            AddHandler timer.Elapsed, AddressOf timerTick_InstallBridaTix
            exitTime = Now.AddMinutes(45)
            timer.Interval = 25000
            timer.Enabled = True
            timer.Start()
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            _computerCommandService.SendErrorMessage("[Install] " & ex.Message.ToString, computerInfo.ComputerID)
        Finally
            Functions.LogEvent("DEBUG-ALL: END helperLinux.installBridaTix", False, LogEventSource)
        End Try
    End Sub
    ''' <summary>
    ''' Starts the detection-only chain. A 30-minute deadline with a 10-second interval gives up to
    ''' about 180 ticks.
    ''' </summary>
    Public Sub detectInstallCheck()
        Try
            Functions.LogEvent("DEBUG-ALL: START helperLinux.detectInstallCheck", False, LogEventSource)
            AddHandler timer.Elapsed, AddressOf timerTick_detectInstallCheck
            exitTime = Now.AddMinutes(30)
            timer.Interval = 10000
            timer.Enabled = True
            timer.Start()
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            _computerCommandService.SendErrorMessage("[Install] " & ex.Message.ToString, computerInfo.ComputerID)
        Finally
            Functions.LogEvent("DEBUG-ALL: END helperLinux.detectInstallCheck", False, LogEventSource)
        End Try
    End Sub
    ''' <summary>
    ''' Each tick first checks the deadline, then refreshes statuses, then walks the chain from the
    ''' top. Because a later step is sent only when the earlier one is Complete, statuses change one
    ''' step at a time. A step that ends as Failed matches no branch, so the chain waits until the
    ''' deadline stops the timer.
    ''' </summary>
    Private Sub timerTick_detectInstallCheck(sender As Object, e As Timers.ElapsedEventArgs)
        Try
            Functions.LogEvent("DEBUG-ALL: START helperLinux.timerTick_detectInstallCheck", False, LogEventSource)
            ' Stop and Dispose end polling for good. The handler stays attached, but the disposed
            ' timer fires no further ticks.
            If Now > exitTime Then
                Functions.LogEvent("DEBUG: Process finishing as it has exceeded the maximum execution time", False, LogEventSource)
                timer.Enabled = False
                timer.Stop()
                timer.Dispose()
                Exit Sub
            End If
            ' Statuses are refreshed before any decision, so the branches below act on this tick's
            ' database values. Final statuses (Complete or Failed) are not queried again.
            If cmdStatus_DownloadReqScript < commandStatus.Complete Then cmdStatus_DownloadReqScript = commandCheck(cmdId_DownloadReqScript)
            If cmdStatus_InstallReq < commandStatus.Complete Then cmdStatus_InstallReq = commandCheck(cmdId_InstallReqScript)
            If cmdStatus_DownloadRMMTool < commandStatus.Complete Then cmdStatus_DownloadRMMTool = commandCheck(cmdId_DownloadRMMTool)
            If cmdStatus_InstallCheck < commandStatus.Complete Then cmdStatus_InstallCheck = commandCheck(cmdId_InstallCheck)
            If cmdStatus_DownloadReqScript = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to download Ixrotix Requirements Script", False, LogEventSource)
                ' The parameter joins a server-side script path and the target path with '|'. The
                ' target is the epsRmmReqs.sh that cmdInstallReq looks for in /tmp. Exit Sub
                ' leaves the returned ID to be polled on the next tick.
                cmdId_DownloadReqScript = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.GetFile, "Scripts\Ixrotix\BridaTix\epsRmmReqs.sh|\tmp\epsRmmReqs.sh")
                Exit Sub
            End If
            ' A Failed download still counts as done when its output reports that the file already
            ' exists. AndAlso keeps the output from being fetched unless the status is Failed. No
            ' Exit Sub follows, but the next branch needs InstallReq to be Complete, so it cannot
            ' fire in the same tick.
            If ((cmdStatus_DownloadReqScript = commandStatus.Complete) Or ((cmdStatus_DownloadReqScript = commandStatus.Failed) AndAlso objHost.GetCommandOutput(cmdId_DownloadReqScript).Contains("File already exist"))) And cmdStatus_InstallReq = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to validate requirements", False, LogEventSource)
                cmdId_InstallReqScript = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.RunShellCommand, cmdInstallReq)
            End If
            ' Complete here means the shell command finished, whatever it echoed. The validation
            ' text is not inspected before the tool is downloaded.
            If cmdStatus_InstallReq = commandStatus.Complete And cmdStatus_DownloadRMMTool = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to download Ixrotix RMM Tool", False, LogEventSource)
                cmdId_DownloadRMMTool = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.RunShellCommand, cmdDownloadRMMTool)
                Exit Sub
            End If
            If cmdStatus_DownloadRMMTool = commandStatus.Complete And cmdStatus_InstallCheck = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to execute Ixrotix RMM Tool to detect installation status", False, LogEventSource)
                cmdId_InstallCheck = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.RunShellCommand, cmdInstallCheck)
                Exit Sub
            End If
            ' This is the end of the detection chain. The output fields are read in order as
            ' install state, company, group and hardware IDs.
            If cmdStatus_InstallCheck = commandStatus.Complete Then
                resultInstallCheck = objHost.GetCommandOutput(cmdId_InstallCheck)
                ' The output needs at least four '|' fields. With fewer, such as a single message,
                ' the output is sent as an error and the timer stops.
                Dim values As String() = resultInstallCheck.Split("|")
                If values.Length < 4 Then
                    timer.Enabled = False
                    timer.Stop()
                    timer.Dispose()
                    ' The raw output, such as the tool-missing message from cmdInstallCheck, is
                    ' reported as an error.
                    _computerCommandService.SendErrorMessage("[Install] " & resultInstallCheck, computerInfo.ComputerID)
                    Exit Sub
                End If
                EPSRMMDetect = New EPSRMM.Detect With {.InstallState = values(0), .CompanyId = values(1), .GroupId = values(2), .HardwareId = values(3), .EpsRmmOutput = resultInstallCheck}
                ' The parsed state is stored through Functions.UpdateInstallState before the
                ' result is sent. The result is then reported as a successful DetectInstall with
                ' exit code 0.
                Functions.UpdateInstallState(objHost, computerInfo, EPSRMMDetect)
                Dim Result As New ComputerCommandResultDto With {.ComputerId = computerInfo.ComputerID, .OperationType = ComputerOperationType.DetectInstall, .ExitCode = 0, .Output = EPSRMMDetect.EpsRmmOutput, .IsSuccessful = True}
                _computerCommandService.SendComputerCommandResult(Result)
                timer.Enabled = False
                timer.Stop()
                timer.Dispose()
            End If
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            _computerCommandService.SendErrorMessage("[Install] " & ex.Message.ToString, computerInfo.ComputerID)
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH helperLinux.timerTick_detectInstallCheck", False, LogEventSource)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same chain and timings as detectInstallCheck. Its tick only records the parsed
    ''' state and does not send a command result.
    ''' </summary>
    Public Sub installCheck()
        Try
            Functions.LogEvent("DEBUG-ALL: START helperLinux.installCheck", False, LogEventSource)
            AddHandler timer.Elapsed, AddressOf timerTick_InstallCheck
            exitTime = Now.AddMinutes(30)
            timer.Interval = 10000
            timer.Enabled = True
            timer.Start()
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            _computerCommandService.SendErrorMessage("[Install] " & ex.Message.ToString, computerInfo.ComputerID)
        Finally
            Functions.LogEvent("DEBUG-ALL: END helperLinux.installCheck", False, LogEventSource)
        End Try
    End Sub
    ''' <summary>
    ''' The steps mirror timerTick_detectInstallCheck up to the point where cmdInstallCheck
    ''' completes.
    ''' </summary>
    Private Sub timerTick_InstallCheck(sender As Object, e As Timers.ElapsedEventArgs)
        Try
            Functions.LogEvent("DEBUG-ALL: START helperLinux.timerTick_InstallCheck", False, LogEventSource)
            If Now > exitTime Then
                Functions.LogEvent("DEBUG: Process finishing as it has exceeded the maximum execution time", False, LogEventSource)
                timer.Enabled = False
                timer.Stop()
                timer.Dispose()
                Exit Sub
            End If
            If cmdStatus_DownloadReqScript < commandStatus.Complete Then cmdStatus_DownloadReqScript = commandCheck(cmdId_DownloadReqScript)
            If cmdStatus_InstallReq < commandStatus.Complete Then cmdStatus_InstallReq = commandCheck(cmdId_InstallReqScript)
            If cmdStatus_DownloadRMMTool < commandStatus.Complete Then cmdStatus_DownloadRMMTool = commandCheck(cmdId_DownloadRMMTool)
            If cmdStatus_InstallCheck < commandStatus.Complete Then cmdStatus_InstallCheck = commandCheck(cmdId_InstallCheck)
            If cmdStatus_DownloadReqScript = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to download Ixrotix Requirements Script", False, LogEventSource)
                cmdId_DownloadReqScript = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.GetFile, "Scripts\Ixrotix\BridaTix\epsRmmReqs.sh|\tmp\epsRmmReqs.sh")
                Exit Sub
            End If
            If ((cmdStatus_DownloadReqScript = commandStatus.Complete) Or ((cmdStatus_DownloadReqScript = commandStatus.Failed) AndAlso objHost.GetCommandOutput(cmdId_DownloadReqScript).Contains("File already exist"))) And cmdStatus_InstallReq = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to validate requirements", False, LogEventSource)
                cmdId_InstallReqScript = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.RunShellCommand, cmdInstallReq)
            End If
            If cmdStatus_InstallReq = commandStatus.Complete And cmdStatus_DownloadRMMTool = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to download Ixrotix RMM Tool", False, LogEventSource)
                cmdId_DownloadRMMTool = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.RunShellCommand, cmdDownloadRMMTool)
                Exit Sub
            End If
            If cmdStatus_DownloadRMMTool = commandStatus.Complete And cmdStatus_InstallCheck = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to execute Ixrotix RMM Tool to detect installation status", False, LogEventSource)
                cmdId_InstallCheck = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.RunShellCommand, cmdInstallCheck)
                Exit Sub
            End If
            ' The detection output is split on '|' and indexed up to the fourth field. The parsed
            ' state is then saved through Functions.UpdateInstallState, and the timer is disposed.
            If cmdStatus_InstallCheck = commandStatus.Complete Then
                resultInstallCheck = objHost.GetCommandOutput(cmdId_InstallCheck)
                Dim values As String() = resultInstallCheck.Split("|")
                EPSRMMDetect = New EPSRMM.Detect With {.InstallState = values(0), .CompanyId = values(1), .GroupId = values(2), .HardwareId = values(3), .EpsRmmOutput = resultInstallCheck}
                Functions.UpdateInstallState(objHost, computerInfo, EPSRMMDetect)
                timer.Enabled = False
                timer.Stop()
                timer.Dispose()
            End If

        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            _computerCommandService.SendErrorMessage("[Install] " & ex.Message.ToString, computerInfo.ComputerID)
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH helperLinux.timerTick_InstallCheck", False, LogEventSource)
        End Try
    End Sub
    ''' <summary>
    ''' Drives the longest chain: requirements, tool download, detection, tarball download, then
    ''' running the installer. Where detect stops on a Complete detection, this handler branches on
    ''' InstallState. Failed downloads and the deadline also end the run, and the outcome is
    ''' recorded as SendMessageDebug rows in the commands table.
    ''' </summary>
    Private Sub timerTick_InstallBridaTix(sender As Object, e As Timers.ElapsedEventArgs)
        Try
            Functions.LogEvent("DEBUG-ALL: START helperLinux.timerTick_InstallBridaTix", False, LogEventSource)
            If Now > exitTime Then
                ' On timeout, a Failed row carrying an explanatory message is inserted into
                ' commands, so the outcome appears in the command history as well as in the local
                ' log.
                Dim SQLparams As New List(Of IQueryParameter)
                SQLparams.Add(New QueryParameter("@computerId", computerInfo.ComputerID))
                SQLparams.Add(New QueryParameter("@command", objHost.Command.SendMessageDebug))
                SQLparams.Add(New QueryParameter("@parameters", ""))
                SQLparams.Add(New QueryParameter("@output", "Installation of Ixrotix BridaTix failed as it exceeded the maximum allowed execution time."))
                SQLparams.Add(New QueryParameter("@status", commandStatus.Failed))
                SQLparams.Add(New QueryParameter("@fasttalk", objHost.FastTalk.False))
                Database.setSQLValue(objHost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", SQLparams)
                Functions.LogEvent("DEBUG: Process finishing as it has exceeded the maximum execution time", False, LogEventSource)
                timer.Enabled = False
                timer.Stop()
                timer.Dispose()
                Exit Sub
            End If
            ' The two BridaTix steps are polled as well. Both stay NoCommand until their
            ' commands are sent.
            If cmdStatus_DownloadReqScript < commandStatus.Complete Then cmdStatus_DownloadReqScript = commandCheck(cmdId_DownloadReqScript)
            If cmdStatus_InstallReq < commandStatus.Complete Then cmdStatus_InstallReq = commandCheck(cmdId_InstallReqScript)
            If cmdStatus_DownloadRMMTool < commandStatus.Complete Then cmdStatus_DownloadRMMTool = commandCheck(cmdId_DownloadRMMTool)
            If cmdStatus_DownloadBridaTix < commandStatus.Complete Then cmdStatus_DownloadBridaTix = commandCheck(cmdId_DownloadBridaTix)
            If cmdStatus_InstallCheck < commandStatus.Complete Then cmdStatus_InstallCheck = commandCheck(cmdId_InstallCheck)
            If cmdStatus_InstallBridaTix < commandStatus.Complete Then cmdStatus_InstallBridaTix = commandCheck(cmdId_InstallBridaTix)
            ' The early steps match timerTick_detectInstallCheck. Here, the tool's download output
            ' is also checked before detection runs.
            If cmdStatus_DownloadReqScript = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to download Ixrotix Requirements Script", False, LogEventSource)
                cmdId_DownloadReqScript = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.GetFile, "Scripts\Ixrotix\BridaTix\epsRmmReqs.sh|\tmp\epsRmmReqs.sh")
                Exit Sub
            End If
            If ((cmdStatus_DownloadReqScript = commandStatus.Complete) Or ((cmdStatus_DownloadReqScript = commandStatus.Failed) AndAlso objHost.GetCommandOutput(cmdId_DownloadReqScript).Contains("File already exist"))) And cmdStatus_InstallReq = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to validate requirements", False, LogEventSource)
                cmdId_InstallReqScript = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.RunShellCommand, cmdInstallReq)
            End If
            If cmdStatus_InstallReq = commandStatus.Complete And cmdStatus_DownloadRMMTool = commandStatus.NoCommand Then
                Functions.LogEvent("DEBUG: Sending command to download Ixrotix RMM Tool", False, LogEventSource)
                cmdId_DownloadRMMTool = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.RunShellCommand, cmdDownloadRMMTool)
                Exit Sub
            End If
            If cmdStatus_DownloadRMMTool = commandStatus.Complete And cmdStatus_InstallCheck = commandStatus.NoCommand Then
                ' Complete only means that the shell line finished. Success is judged from the
                ' "Download successful" echo built into cmdDownloadRMMTool.
                resultDownloadRMMTool = objHost.GetCommandOutput(cmdId_DownloadRMMTool).Trim
                If resultDownloadRMMTool.Contains("Download successful") Then
                    Functions.LogEvent("DEBUG: Sending command to execute Ixrotix RMM Tool to detect installation status", False, LogEventSource)
                    cmdId_InstallCheck = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.RunShellCommand, cmdInstallCheck)
                Else
                    Functions.LogEvent("DEBUG: Ixrotix RMM Tool download failed; exiting process", False, LogEventSource)
                    Functions.LogEvent("DEBUG: Download Output - " & resultDownloadRMMTool, False, LogEventSource)
                    timer.Enabled = False
                    timer.Stop()
                    timer.Dispose()
                End If
                ' Both outcomes leave the tick here. On success, the new detection command is
                ' polled on the next tick.
                Exit Sub
            End If
            ' Checking that DownloadBridaTix is still NoCommand keeps this block from re-parsing
            ' once the tarball download has started.
            If cmdStatus_InstallCheck = commandStatus.Complete And cmdStatus_DownloadBridaTix = commandStatus.NoCommand Then
                resultInstallCheck = objHost.GetCommandOutput(cmdId_InstallCheck)
                Dim values As String() = resultInstallCheck.Split("|")
                EPSRMMDetect = New EPSRMM.Detect With {.InstallState = values(0), .CompanyId = values(1), .GroupId = values(2), .HardwareId = values(3), .EpsRmmOutput = resultInstallCheck}
                ' State 1 ends the run as already installed. The result is still reported as a
                ' successful DetectInstall.
                If EPSRMMDetect.InstallState = 1 Then
                    Functions.LogEvent("DEBUG: Ixrotix agent is already installed.", False, LogEventSource)
                    Functions.UpdateInstallState(objHost, computerInfo, EPSRMMDetect)
                    Dim Result As New ComputerCommandResultDto With {.ComputerId = computerInfo.ComputerID, .OperationType = ComputerOperationType.DetectInstall, .ExitCode = 0, .Output = EPSRMMDetect.EpsRmmOutput, .IsSuccessful = True}
                    _computerCommandService.SendComputerCommandResult(Result)

                    Dim SQLStatus As commandStatus
                    ' The history row is marked Complete when automaticDeployment is True, and
                    ' Failed otherwise. For example, with automaticDeployment False the message
                    ' "already installed" is stored with status 4.
                    Select Case installParams.automaticDeployment
                        Case True
                            SQLStatus = commandStatus.Complete
                        Case Else
                            SQLStatus = commandStatus.Failed
                    End Select
                    Dim SQLparams As New List(Of IQueryParameter) From {
                        New QueryParameter("@computerId", computerInfo.ComputerID),
                        New QueryParameter("@command", objHost.Command.SendMessageDebug),
                        New QueryParameter("@parameters", ""),
                        New QueryParameter("@output", "Ixrotix agent is already installed."),
                        New QueryParameter("@status", SQLStatus),
                        New QueryParameter("@fasttalk", objHost.FastTalk.False)
                    }
                    Database.setSQLValue(objHost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", SQLparams)
                    timer.Enabled = False
                    timer.Stop()
                    timer.Dispose()
                    Exit Sub
                End If
            End If
            ' Only state 0 leads to downloading the tarball. EPSRMMDetect was set by the block
            ' above, because it requires the same conditions.
            If cmdStatus_InstallCheck = commandStatus.Complete AndAlso cmdStatus_DownloadBridaTix = commandStatus.NoCommand AndAlso EPSRMMDetect.InstallState = 0 Then
                Functions.LogEvent("DEBUG: Sending command to download Ixrotix BridaTix", False, LogEventSource)
                cmdId_DownloadBridaTix = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.RunShellCommand, cmdDownloadBridaTix)
                Exit Sub
            ElseIf cmdStatus_InstallCheck = commandStatus.Complete AndAlso (EPSRMMDetect.InstallState = 1 OrElse EPSRMMDetect.InstallState = 2) Then
                Functions.LogEvent("DEBUG: Ixrotix agent is already installed.", False, LogEventSource)
                timer.Enabled = False
                timer.Stop()
                timer.Dispose()
                Exit Sub
            End If
            ' The tarball download is judged by the echoed "Download successful" text, just like
            ' the tool download.
            If cmdStatus_DownloadBridaTix = commandStatus.Complete And cmdStatus_InstallBridaTix = commandStatus.NoCommand Then
                resultDownloadBridaTix = objHost.GetCommandOutput(cmdId_DownloadBridaTix).Trim
                If resultDownloadBridaTix.Contains("Download successful") Then
                    Functions.LogEvent("DEBUG: Sending command to install Ixrotix BridaTix", False, LogEventSource)
                    cmdId_InstallBridaTix = objHost.SendCommand(computerInfo.ComputerID, objHost.Command.RunShellCommand, cmdInstallBridaTix)
                Else
                    Functions.LogEvent("DEBUG: Ixrotix BridaTix download failed; exiting process", False, LogEventSource)
                    Functions.LogEvent("DEBUG: Download Output - " & resultDownloadBridaTix, False, LogEventSource)
                    timer.Enabled = False
                    timer.Stop()
                    timer.Dispose()
                End If
                Exit Sub
            End If
            ' The installer's output is parsed with the same four-field '|' layout as -detect, and
            ' the state is saved before the outcome is judged.
            If cmdStatus_InstallBridaTix = commandStatus.Complete Then
                resultInstallBridaTix = objHost.GetCommandOutput(cmdId_InstallBridaTix)
                Dim values As String() = resultInstallBridaTix.Split("|")
                EPSRMMDetect = New EPSRMM.Detect With {.InstallState = values(0), .CompanyId = values(1), .GroupId = values(2), .HardwareId = values(3), .EpsRmmOutput = resultInstallBridaTix}
                Functions.UpdateInstallState(objHost, computerInfo, EPSRMMDetect)
                ' States 1 and 2 both count as a successful install. The timer is stopped before
                ' reporting, so no later tick repeats the report.
                If (EPSRMMDetect.InstallState = 1) OrElse (EPSRMMDetect.InstallState = 2) Then
                    timer.Enabled = False
                    timer.Stop()
                    timer.Dispose()
                    Dim Result As New ComputerCommandResultDto With {.ComputerId = computerInfo.ComputerID, .OperationType = ComputerOperationType.Install, .Output = EPSRMMDetect.EpsRmmOutput, .ExitCode = 0, .IsSuccessful = True}
                    _computerCommandService.SendComputerCommandResult(Result)
                    Dim SQLparams As New List(Of IQueryParameter)
                    SQLparams.Add(New QueryParameter("@computerId", computerInfo.ComputerID))
                    SQLparams.Add(New QueryParameter("@command", objHost.Command.SendMessageDebug))
                    SQLparams.Add(New QueryParameter("@parameters", ""))
                    SQLparams.Add(New QueryParameter("@output", "Ixrotix agent installation was successful."))
                    SQLparams.Add(New QueryParameter("@status", commandStatus.Complete))
                    SQLparams.Add(New QueryParameter("@fasttalk", objHost.FastTalk.False))
                    Database.setSQLValue(objHost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", SQLparams)
                    Functions.LogEvent("DEBUG: Ixrotix BridaTix Installation was successful", False, LogEventSource)
                Else
                    Dim SQLparams As New List(Of IQueryParameter)
                    SQLparams.Add(New QueryParameter("@computerId", computerInfo.ComputerID))
                    SQLparams.Add(New QueryParameter("@command", objHost.Command.SendMessageDebug))
                    SQLparams.Add(New QueryParameter("@parameters", ""))
                    SQLparams.Add(New QueryParameter("@output", "Installation of Ixrotix BridaTix failed, refer to the command history for further details."))
                    SQLparams.Add(New QueryParameter("@status", commandStatus.Failed))
                    SQLparams.Add(New QueryParameter("@fasttalk", objHost.FastTalk.False))
                    Database.setSQLValue(objHost, "INSERT INTO `commands` (ComputerID, Command, Parameters, Status, Output, FastTalk, DateUpdated) VALUES (@computerId, @command, @parameters, @status, @output, @fasttalk, NOW())", SQLparams)
                    Functions.LogEvent("DEBUG: Ixrotix BridaTix Installation failed", False, LogEventSource)
                    timer.Enabled = False
                    timer.Stop()
                    timer.Dispose()
                End If
            End If
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, LogEventSource)
            _computerCommandService.SendErrorMessage("[Install] " & ex.Message.ToString, computerInfo.ComputerID)
        Finally
            Functions.LogEvent("DEBUG-ALL: END helperLinux.timerTick_InstallBridaTix", False, LogEventSource)
        End Try
    End Sub
End Class
