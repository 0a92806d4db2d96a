' Implements a host service command that installs an endpoint agent on this machine, driven by a
' URL-encoded, Base64-wrapped JSON parameter block. ExecuteCommand runs a fixed sequence: it
' downloads and validates the EPS RMM tool, uses it to check for a legacy OS, an existing install
' and a pending reboot, then downloads the configuration XML and either a setup downloader or an
' architecture-specific kit, patches the XML, and has the tool run the installer. Most stopping
' points serialize an EPSRMM.Detect into an EPSDETECTRESULT entry, which is sent to the server
' only when endpoint management registration is active. Most failure paths also log a copy through
' LoggerHelper. Initialize must supply the host before ExecuteCommand runs, because every
' download, queued command and data send goes through it.
Imports System.Xml.Linq
Imports System.Web.Script.Serialization
Imports System.Web
Imports System.Collections.Specialized
Imports System.IO

Public Class GzInstallSvcCommand
    Implements LabTech.Interfaces.ISvcCommand

#Region "Service Host Handle"
    ''' <summary>
    ''' Host handle set by Initialize and cleared by Decommision; ExecuteCommand reaches the base
    ''' path, command queue and data channel only through it.
    ''' </summary>
    Private _objHost As LabTech.Interfaces.IServiceHost5
#End Region

    Private _epsRmmRunner As EpsRmmRunner = New EpsRmmRunner()
    ''' <summary>
    ''' Shared serializer used both to read the incoming install parameters and to write each Detect
    ''' result sent back.
    ''' </summary>
    Private _serializer As JavaScriptSerializer = New JavaScriptSerializer()

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Returns a human-readable outcome message and reports success through ErrorLevel: 0 means
    ''' installed or already present, 1 means failure. Every early exit sets both before returning.
    ''' </summary>
    Public Function ExecuteCommand(Parameters As String, ByRef ErrorLevel As Integer) As String Implements LabTech.Interfaces.ISvcCommand.ExecuteCommand
        ' Default message and ErrorLevel 1 are what the caller gets if an exception escapes to the
        ' Catch block, or if the success exit code brings back an install state with no matching
        ' branch.
        Dim installMsg As String = "Ixrotix agent failed to install."
        ErrorLevel = 1

        Try
            Functions.LogEvent("DEBUG-ALL: START GzInstallSvcCommand", False)
            Functions.LogEvent("DEBUG: Ixrotix BridaTix Installation Command Executed", False)

            Dim epsResult = New EPSRMM.Detect() With {
                .OperationType = EPSRMM.Detect.Operation.Install
            }

            Dim result As NameValueCollection = New NameValueCollection()
            Dim serializedResult As String
            ' Decoding order matters: the parameter is URL-decoded first, then Base64-decoded,
            ' giving the JSON text that is deserialized into GZInstallParams on the next line.
            Dim decodedParameters As String = Functions.DecodeBase64(HttpUtility.UrlDecode(Parameters))

            Dim installParams As GZInstallParams = _serializer.Deserialize(Of GZInstallParams)(decodedParameters)

            If installParams.automaticDeployment = True Then
                Functions.LogEvent("DEBUG: Installation process started by Automatic Deployment", False)
            Else
                Functions.LogEvent("DEBUG: Installation process started Manually", False)
            End If
            ' Converts the millisecond timeout for logging only; for example 1800000 / 1000 / 60
            ' logs 30 minutes.
            Functions.LogEvent("DEBUG: Download Timeout Set to " & installParams.downloadtimeoutMS / 1000 / 60 & " minutes", False)

            ' BasePath may contain environment variables, so it is expanded first; the trailing
            ' backslash lets the file paths below be built by plain concatenation.
            Dim installationDirectory As String = Environment.ExpandEnvironmentVariables(_objHost.BasePath) + "\packages\BridaTix\"
            Dim epsrmmLocation As String = String.Concat(installationDirectory, "epsrmm.exe")
            Dim downloadXmlLocation As String = String.Concat(installationDirectory, "installer.xml")
            Dim epsKitx86Location As String = String.Concat(installationDirectory, "epskit_x86.exe")
            Dim epsKitX64Location As String = String.Concat(installationDirectory, "epskit_x64.exe")
            ' The setup downloader keeps the file name taken from its own download URL rather than
            ' a fixed name.
            Dim gzSetupDownloaderLocation As String = String.Concat(installationDirectory, Functions.GetFileNameFromURL(installParams.downloadURLWindowsSetupDownloader))
            Dim downloadLocation As String = Nothing
            Dim competitorRemovalCommandAllowListFileLocation As String = String.Concat(installationDirectory, "\competitorRemovalException.jso")

            _objHost.EnqueueCommand(LabTech.Interfaces.CommandTypes.CREATEDIR, installationDirectory)

            Functions.LogEvent("DEBUG: Downloading EPS RMM Tool from Ixrotix", False)
            ' The tool is downloaded with signature and host validation and a fixed 1800000 ms (30
            ' minute) timeout. Nothing else can run without it, so failure returns at once with
            ' ErrorLevel 1.
            If Not Authenticode.TryDownloadAndBinaryValidation(_objHost, epsrmmLocation, "Ixrotix SRL", installParams.DownloadURLRMMTool, "download.vendor.example", False, 1800000, True, False, True, "", "https://download.vendor.example/SMB/RMM/Tools/Win/latest.dat", "download.vendor.example") Then
                epsResult.StdOut = "Ixrotix EPS RMM Tool download and validation process failed."
                epsResult.ExecutedSuccessfully = False

                serializedResult = _serializer.Serialize(epsResult)

                result.Add("EPSDETECTRESULT", serializedResult)

                SendCommandResultIfEndpointManagementIsActive(result, installParams.isEndpointManagementRegistrationActive)

                ' The "[Install]" prefix is added only after serialization, so the result sent to
                ' the server carries the plain text and only the logged copy is tagged.
                epsResult.StdOut = $"[Install] {epsResult.StdOut}"

                LoggerHelper.SendLogData(_objHost, epsResult)

                installMsg = "Ixrotix EPS RMM Tool download and validation process failed."
                ErrorLevel = 1
                Return installMsg
            End If

            Dim RunRMMTool As EPSRMM.Output

            Functions.LogEvent("DEBUG: Checking if Legacy Operating System", False)
            ' Each tool probe gets 5 * 60 * 1000 = 300000 ms (5 minutes). A Nothing StdOut is
            ' treated as the tool failing to run.
            RunRMMTool = Functions.executeEPSRMM(epsrmmLocation, "-checkIfLegacyVersion", 5 * 60 * 1000)

            If RunRMMTool.StdOut Is Nothing Then
                installMsg = "Issue executing Ixrotix EPS RMM Tool."
                ErrorLevel = 1

                LoggerHelper.SendLogData(_objHost, New Dictionary(Of String, String) From {
                                             {"ReturnValue", $"[Install] {installMsg}"}
                                         })

                ' On this path only the GZLEGACYOSDETECTED flag is sent under this data id; no
                ' EPSDETECTRESULT is built.
                _objHost.IGatherProcessSendData(New NameValueCollection() From {
                                                    {"GZLEGACYOSDETECTED", True}
                                                }, 2005051622)
                Return installMsg
            End If

            ' Output "1" means a legacy OS and the install stops. Non-numeric output makes CInt
            ' throw, which lands in the Catch block and returns the default failure message.
            If CInt(RunRMMTool.StdOut) = 1 Then
                Functions.LogEvent("DEBUG: Legacy operating system detected and is not supported by Ixrotix BridaTix.", False)

                epsResult.StdOut = "Installation failed due to an unsupported operating system."
                serializedResult = _serializer.Serialize(epsResult)

                result.Add("EPSDETECTRESULT", serializedResult)

                SendCommandResultIfEndpointManagementIsActive(result, installParams.isEndpointManagementRegistrationActive)

                epsResult.StdOut = $"[Install] {epsResult.StdOut}"

                LoggerHelper.SendLogData(_objHost, epsResult)

                installMsg = "Installation failed due to an unsupported operating system."
                ErrorLevel = 1
                Return installMsg
            End If

            Functions.LogEvent("DEBUG: Checking for existing Ixrotix BridaTix installation", False)
            RunRMMTool = Functions.executeEPSRMM(epsrmmLocation, "-detect", 5 * 60 * 1000)

            If RunRMMTool.StdOut Is Nothing Then
                epsResult.StdOut = "Issue executing Ixrotix EPS RMM Tool."
                serializedResult = _serializer.Serialize(epsResult)

                result.Add("EPSDETECTRESULT", serializedResult)

                SendCommandResultIfEndpointManagementIsActive(result, installParams.isEndpointManagementRegistrationActive)

                epsResult.StdOut = $"[Install] {epsResult.StdOut}"

                LoggerHelper.SendLogData(_objHost, epsResult)

                installMsg = "Issue executing Ixrotix EPS RMM Tool."
                ErrorLevel = 1
                Return installMsg
            End If

            ' Detect output is pipe-delimited as state|company|group|hardware; for example
            ' "S|C|G|H" fills InstallState from CInt("S") and the three ids in order. Fewer than
            ' four fields throws and falls to the Catch block.
            Dim detectArray As String() = RunRMMTool.StdOut.Split("|"c)

            epsResult = New EPSRMM.Detect() With {
                .InstallState = CInt(detectArray(0)),
                .CompanyId = detectArray(1),
                .GroupId = detectArray(2),
                .HardwareId = detectArray(3),
                .EpsRmmOutput = RunRMMTool.EpsRmmOutput,
                .OperationType = EPSRMM.Detect.Operation.Install,
                .ExecutedSuccessfully = RunRMMTool.ExecutedSuccessfully
            }

            Functions.LogEvent($"DEBUG: Detect Result InstallState: {epsResult.InstallState}", False)

            ' An existing full install counts as success (ErrorLevel 0). Agent maintenance and
            ' discovery are queued so the server refreshes its view of the machine.
            If epsResult.InstallState = EPSRMM.Detect.Install.Installed Then
                Functions.LogEvent("DEBUG: Existing installation found; Returning results to Automate server", False)

                EnqueueAgentUpdateDetails(installParams.isEndpointManagementRegistrationActive)

                epsResult.StdOut = "Ixrotix agent is already installed."
                serializedResult = _serializer.Serialize(epsResult)

                result.Add("EPSDETECTRESULT", serializedResult)

                SendCommandResultIfEndpointManagementIsActive(result, installParams.isEndpointManagementRegistrationActive)

                installMsg = "Ixrotix agent is already installed."
                ErrorLevel = 0
                Return installMsg
            ElseIf epsResult.InstallState = EPSRMM.Detect.Install.ErrorOccurred Then
                EnqueueAgentUpdateDetails(installParams.isEndpointManagementRegistrationActive)

                epsResult.StdOut = "Ixrotix agent detection process failed."
                serializedResult = _serializer.Serialize(epsResult)

                result.Add("EPSDETECTRESULT", serializedResult)

                SendCommandResultIfEndpointManagementIsActive(result, installParams.isEndpointManagementRegistrationActive)

                epsResult.StdOut = $"[Install] {epsResult.StdOut}"

                LoggerHelper.SendLogData(_objHost, epsResult)

                installMsg = "Ixrotix agent detection process failed."
                ErrorLevel = 1
                Return installMsg
            End If

            Functions.LogEvent("DEBUG: Existing installation not found", False)
            Functions.LogEvent("DEBUG: Checking if a reboot is required before proceeding", False)
            ' Runs only when no full install was found. A pending restart blocks installation, so
            ' this check comes before any installer download.
            RunRMMTool = Functions.executeEPSRMM(epsrmmLocation, "-checkIfRebootRequired", 5 * 60 * 1000)

            ' Separate result object so the reboot failure is reported without the detect fields
            ' parsed above.
            Dim distinctRebootResult As New EPSRMM.Detect() With {
                .OperationType = EPSRMM.Detect.Operation.Install
            }
            If RunRMMTool.StdOut Is Nothing Then
                installMsg = "Issue executing Ixrotix EPS RMM Tool."
                ErrorLevel = 1

                LoggerHelper.SendLogData(_objHost, New Dictionary(Of String, String) From {
                                             {"ReturnValue", $"[Install] {installMsg}"}
                                         })

                Return installMsg
            End If

            If CInt(RunRMMTool.StdOut) = 1 Then
                Functions.LogEvent("DEBUG: A reboot is required", False)

                distinctRebootResult.StdOut = "Installation failed due to a pending system restart."

                serializedResult = _serializer.Serialize(distinctRebootResult)

                result.Add("EPSDETECTRESULT", serializedResult)

                SendCommandResultIfEndpointManagementIsActive(result, installParams.isEndpointManagementRegistrationActive)

                installMsg = "Installation failed due to a pending system restart."
                ErrorLevel = 1
                Return installMsg
            End If

            Functions.LogEvent("DEBUG: A reboot is not required", False)
            ' Reached only when no reboot is pending; asks the host to reconnect before the long
            ' downloads start.
            _objHost.EnqueueCommand(LabTech.Interfaces.CommandTypes.RECONNECT, "")

            Dim downloadInstallerSuccess As Boolean = False
            Dim downloadXmlSuccess As Boolean = False

            ' Both branches delete any stale installer.xml and validate the XML URL's certificate
            ' against the expected wildcard host before downloading. A failed certificate check
            ' returns before anything is fetched.
            If installParams.useSetupDownloader Then
                Functions.LogEvent("DEBUG: Installation process will use Setup Downloader", False)

                Functions.LogEvent("DEBUG: Downloading Configuration XML from BridaTix", False)

                If File.Exists(downloadXmlLocation) Then File.Delete(downloadXmlLocation)

                If Not Utils.ValidateUrlCertificate(installParams.xmlURL, "*.cloud.vendor.example") Then
                    installMsg = "Installer URL certificate is invalid."
                    ErrorLevel = 1

                    LoggerHelper.SendLogData(_objHost, New Dictionary(Of String, String) From {
                                                 {"ReturnValue", $"[Install] {installMsg}"}
                                             })

                    Return installMsg
                End If

                ' The XML download uses a fixed 1800000 ms timeout, while the installer download
                ' uses the caller's downloadtimeoutMS.
                downloadXmlSuccess = Functions.LTDownloadFile(_objHost, installParams.xmlURL, downloadXmlLocation, False, 1800000, False)

                ' The setup downloader is validated against the same publisher name as the kit,
                ' but against the cloud host pattern rather than the download host.
                downloadInstallerSuccess = Authenticode.TryDownloadAndBinaryValidation(_objHost, gzSetupDownloaderLocation, "Ixrotix SRL", installParams.downloadURLWindowsSetupDownloader, "*.cloud.vendor.example", False, CInt(installParams.downloadtimeoutMS), False, True, False, "", "", "")
                downloadLocation = gzSetupDownloaderLocation
            Else
                Functions.LogEvent("DEBUG: Installation process will use EPSKIT", False)

                Functions.LogEvent("DEBUG: Downloading Configuration XML from BridaTix", False)

                If File.Exists(downloadXmlLocation) Then File.Delete(downloadXmlLocation)

                If Not Utils.ValidateUrlCertificate(installParams.xmlURL, "*.cloud.vendor.example") Then
                    installMsg = "Installer URL certificate is invalid."
                    ErrorLevel = 1

                    LoggerHelper.SendLogData(_objHost, New Dictionary(Of String, String) From {
                                                 {"ReturnValue", $"[Install] {installMsg}"}
                                             })

                    Return installMsg
                End If

                downloadXmlSuccess = Functions.LTDownloadFile(_objHost, installParams.xmlURL, downloadXmlLocation, False, 1800000, False)

                Functions.LogEvent("DEBUG: Downloading BridaTix Installer", False)

                ' IntPtr.Size reflects the running process, giving 4 * 8 = 32 or 8 * 8 = 64, so a
                ' 32-bit process fetches the x86 kit even on a 64-bit OS. Any other size leaves
                ' downloadInstallerSuccess False, which fails at the download check below.
                Select Case IntPtr.Size * 8
                    Case "32"
                        downloadInstallerSuccess = Authenticode.TryDownloadAndBinaryValidation(_objHost, epsKitx86Location, "Ixrotix SRL", installParams.downloadURLx86, "download.vendor.example", False, CInt(installParams.downloadtimeoutMS), False, True, False, "", "", "")
                        downloadLocation = epsKitx86Location
                    Case "64"
                        downloadInstallerSuccess = Authenticode.TryDownloadAndBinaryValidation(_objHost, epsKitX64Location, "Ixrotix SRL", installParams.downloadURLx64, "download.vendor.example", False, CInt(installParams.downloadtimeoutMS), False, True, False, "", "", "")
                        downloadLocation = epsKitX64Location
                End Select

                'Enable Force Resume in XML
                If installParams.ForceResumeAfterReboot = CommonLogicHelper.YesNoOption.Yes Then
                    Functions.LogEvent("DEBUG: Updating XML to Enable Force Resume on Reboot", False)

                    Dim xmlTemp As String = "<forceResumeAfterReboot var=""ForceResumeAfterReboot"">0</forceResumeAfterReboot>"
                    Dim xmlTemp1 As String = "<forceResumeAfterReboot var=""ForceResumeAfterReboot"">1</forceResumeAfterReboot>"

                    My.Computer.FileSystem.WriteAllText(downloadXmlLocation, My.Computer.FileSystem.ReadAllText(downloadXmlLocation).Replace(xmlTemp, xmlTemp1), False)
                End If

                'Enable Automatic Reboot in XML
                If installParams.RebootIfNeeded = CommonLogicHelper.YesNoOption.Yes Then
                    Functions.LogEvent("DEBUG: Updating XML to Enable Automatic Reboot", False)

                    Dim xmlTemp As String = "<rebootIfNeeded var=""RebootIfNeeded"">0</rebootIfNeeded>"
                    Dim xmlTemp1 As String = "<rebootIfNeeded var=""RebootIfNeeded"">1</rebootIfNeeded>"

                    My.Computer.FileSystem.WriteAllText(downloadXmlLocation, My.Computer.FileSystem.ReadAllText(downloadXmlLocation).Replace(xmlTemp, xmlTemp1), False)
                End If

                'Enable Skip Removal of Competitor Products in XML
                If installParams.SkipCompetitors = CommonLogicHelper.YesNoOption.Yes Then
                    Functions.LogEvent("DEBUG: Updating XML to Skip Removal of Competitors Products", False)

                    Dim xmlTemp As String = "<skipRemOtherProducts var=""SkipCompetitors"">0</skipRemOtherProducts>"
                    Dim xmlTemp1 As String = "<skipRemOtherProducts var=""SkipCompetitors"">1</skipRemOtherProducts>"

                    My.Computer.FileSystem.WriteAllText(downloadXmlLocation, My.Computer.FileSystem.ReadAllText(downloadXmlLocation).Replace(xmlTemp, xmlTemp1), False)
                End If

                'Disabling of Keep Settings in XML. Default is Enabled
                If installParams.KeepSettings = CommonLogicHelper.YesNoOption.No Then
                    Functions.LogEvent("DEBUG: Updating XML to Disable Keep Settings", False)

                    Dim xmlTemp As String = "<keepsettings var=""KeepSettings"">1</keepsettings>"
                    Dim xmlTemp1 As String = "<keepsettings var=""KeepSettings"">0</keepsettings>"

                    My.Computer.FileSystem.WriteAllText(downloadXmlLocation, My.Computer.FileSystem.ReadAllText(downloadXmlLocation).Replace(xmlTemp, xmlTemp1), False)
                End If

            End If

            ' Runs on both paths after the download. Its own Catch logs and swallows errors, so a
            ' missing or malformed XML does not stop the install here.
            UpdateCompetitorRemovalValueFromInstallerXml(downloadXmlLocation)

            Dim distinctFeaturesResult As New EPSRMM.Detect() With {
                .OperationType = EPSRMM.Detect.Operation.Install
            }
            ' Uses the state from the earlier detect call. An agent present without features
            ' returns success after the downloads, without running the installer, and queues the
            ' refresh commands.
            If (epsResult.InstallState = EPSRMM.Detect.Install.InstalledNoFeatures) Then

                epsResult.StdOut = "Ixrotix agent is already installed without features. Setting features"

                serializedResult = _serializer.Serialize(epsResult)

                result.Add("EPSDETECTRESULT", serializedResult)

                SendCommandResultIfEndpointManagementIsActive(result, installParams.isEndpointManagementRegistrationActive)

                installMsg = "Ixrotix agent is already installed without features. Setting features…"
                ErrorLevel = 0
                EnqueueAgentUpdateDetails(installParams.isEndpointManagementRegistrationActive)
                Return installMsg
            End If

            ' A failed XML download is fatal only on the kit path; with the setup downloader,
            ' execution continues to the installer check regardless.
            If Not downloadXmlSuccess AndAlso Not installParams.useSetupDownloader Then

                distinctFeaturesResult.StdOut = "Ixrotix agent XML configuration failed to download."

                serializedResult = _serializer.Serialize(distinctFeaturesResult)

                result.Add("EPSDETECTRESULT", serializedResult)

                SendCommandResultIfEndpointManagementIsActive(result, installParams.isEndpointManagementRegistrationActive)

                installMsg = "Ixrotix agent XML configuration failed to download."
                ErrorLevel = 1

                distinctFeaturesResult.StdOut = $"[Install] {distinctFeaturesResult.StdOut}"

                LoggerHelper.SendLogData(_objHost, distinctFeaturesResult)

                Return installMsg
            End If

            If Not downloadInstallerSuccess Then
                distinctFeaturesResult.StdOut = "Ixrotix agent installation files failed to download."

                serializedResult = _serializer.Serialize(distinctFeaturesResult)

                result.Add("EPSDETECTRESULT", serializedResult)

                SendCommandResultIfEndpointManagementIsActive(result, installParams.isEndpointManagementRegistrationActive)

                installMsg = "Ixrotix agent installation files failed to download."
                ErrorLevel = 1

                distinctFeaturesResult.StdOut = $"[Install] {distinctFeaturesResult.StdOut}"

                LoggerHelper.SendLogData(_objHost, distinctFeaturesResult)

                Return installMsg
            End If

            Dim runInstaller As String = Nothing

            If installParams.useSetupDownloader Then
                ' Both command lines pass the installer and the patched XML to the tool with
                ' -coreInstall; only the run switch differs between the two paths.
                runInstaller = $"-runSetupDownloader {downloadLocation} -installerXml {downloadXmlLocation} -coreInstall"
            Else
                runInstaller = $"-runInstaller {downloadLocation} -installerXml {downloadXmlLocation} -coreInstall"
            End If

            ' The installer timeout is three times the download timeout; for example 1800000 * 3 =
            ' 5400000 ms, or 90 minutes.
            RunRMMTool = Functions.executeEPSRMM(epsrmmLocation, runInstaller, Convert.ToInt32(installParams.downloadtimeoutMS * 3))

            Dim decodedArray As String() = RunRMMTool.StdOut.Split("|"c)
            Functions.LogEvent("DEBUG: Installation Finished with Exit Code: " & RunRMMTool.ExitCode, False)

            ' When the tool itself reports failure, its raw StdOut becomes the returned message
            ' and no EPSDETECTRESULT is sent.
            If Not RunRMMTool.ExecutedSuccessfully Then
                installMsg = RunRMMTool.StdOut
                ErrorLevel = 1

                LoggerHelper.SendLogData(_objHost, New Dictionary(Of String, String) From {
                                             {"ReturnValue", $"[Install] {installMsg}"}
                                         })

                Return installMsg
            End If

            ' Only the Success exit code parses the tool output into a new Detect. For every other
            ' code, distinctFeaturesResult stays the bare object holding only OperationType, and
            ' that is what gets serialized below.
            Select Case RunRMMTool.ExitCode
                Case CommonLogicHelper.InstallReturnCodes.Success
                    distinctFeaturesResult = New EPSRMM.Detect() With {
                        .InstallState = CInt(decodedArray(0)),
                        .CompanyId = decodedArray(1),
                        .GroupId = decodedArray(2),
                        .HardwareId = decodedArray(3),
                        .EpsRmmOutput = RunRMMTool.EpsRmmOutput,
                        .OperationType = EPSRMM.Detect.Operation.Install,
                        .ExecutedSuccessfully = RunRMMTool.ExecutedSuccessfully
                    }

                    Functions.LogEvent("DEBUG: Install Result: " & distinctFeaturesResult.InstallState, False)

                    ' Only Installed and InstalledNoFeatures set ErrorLevel 0. State 0 returns at
                    ' once, and any other state keeps the default message with ErrorLevel 1.
                    If distinctFeaturesResult.InstallState = EPSRMM.Detect.Install.Installed Then
                        installMsg = "Ixrotix agent installation was successful."
                        ErrorLevel = 0
                    End If

                    If distinctFeaturesResult.InstallState = EPSRMM.Detect.Install.InstalledNoFeatures Then
                        installMsg = "Ixrotix agent installation without features was successful."
                        ErrorLevel = 0
                    End If

                    If distinctFeaturesResult.InstallState = 0 Then
                        installMsg = "Installer failed without error."
                        ErrorLevel = 1

                        LoggerHelper.SendLogData(_objHost, New Dictionary(Of String, String) From {
                                                     {"ReturnValue", $"[Install] {installMsg}"}
                                                 })

                        Return installMsg
                    End If

                Case CommonLogicHelper.InstallReturnCodes.CompetitorUninstallFail
                    installMsg = "Installer failed. Uninstalling competitor product failed."
                    ErrorLevel = 1

                Case CommonLogicHelper.InstallReturnCodes.InvalidParam
                    installMsg = "Installer failed due to invalid parameter."
                    ErrorLevel = 1

                Case CommonLogicHelper.InstallReturnCodes.InsufficientDiskSpace
                    installMsg = "Installer failed due to insufficient disk space."
                    ErrorLevel = 1

                Case CommonLogicHelper.InstallReturnCodes.AlreadyInstalled
                    installMsg = "Ixrotix agent is already installed."
                    ErrorLevel = 0
                    EnqueueAgentUpdateDetails(installParams.isEndpointManagementRegistrationActive)

                Case CommonLogicHelper.InstallReturnCodes.NotSuperUser
                    installMsg = "Installer was run with insufficient privileges."
                    ErrorLevel = 1

                ' Exit code 3010 is treated as success, with a message that a restart is needed.
                Case 3010
                    installMsg = "Installer successful. A system restart is required."
                    ErrorLevel = 0

                Case CommonLogicHelper.InstallReturnCodes.PendingSystemRestart
                    installMsg = "Installer failed due to pending system restart."
                    ErrorLevel = 1

                Case Else
                    installMsg = "Installer failed with error code " & RunRMMTool.ExitCode
                    ErrorLevel = 1

            End Select

            serializedResult = _serializer.Serialize(distinctFeaturesResult)

            result.Add("EPSDETECTRESULT", serializedResult)

            SendCommandResultIfEndpointManagementIsActive(result, installParams.isEndpointManagementRegistrationActive)

            ' Any failing exit code stops here after the result is sent, logging the prefixed
            ' copy. Success continues to queue the agent refresh and returns installMsg after the
            ' Finally block.
            If ErrorLevel <> 0 Then
                distinctFeaturesResult.StdOut = $"[Install] {distinctFeaturesResult.StdOut}"

                LoggerHelper.SendLogData(_objHost, distinctFeaturesResult)
                Return installMsg
            End If

            Functions.LogEvent("DEBUG: Ixrotix BridaTix Installation Command Completed", False)
            Functions.LogEvent("DEBUG-ALL: Resend other information", False)

            EnqueueAgentUpdateDetails(installParams.isEndpointManagementRegistrationActive)

        Catch ex As Exception
            Functions.LogEvent("DEBUG-ALL: " & ex.Message.ToString, False)

            LoggerHelper.SendLogData(_objHost, New Dictionary(Of String, String) From {
                                         {"Exception", $"[Install] {ex.Message.ToString}"}
                                     })
        Finally
            Functions.LogEvent("DEBUG-ALL: END GzInstallSvcCommand", False)
        End Try

        Return installMsg
    End Function

    ''' <summary>
    ''' Forces competitorRemoval/execute's mode attribute to "never" in the installer XML, whatever
    ''' mode the download held, and logs the value before and after.
    ''' </summary>
    Private Sub UpdateCompetitorRemovalValueFromInstallerXml(downloadXmlLocation As String)
        Try
            Dim xdoc As XDocument
            ' The reader is closed by Using before Save writes to the same path, so the file is no
            ' longer held open when it is overwritten.
            Using gzXmlAsStream = My.Computer.FileSystem.OpenTextFileReader(downloadXmlLocation)
                xdoc = XDocument.Load(gzXmlAsStream)
            End Using

            ' Takes only the first competitorRemoval and its first execute descendant. If either
            ' is missing, FirstOrDefault yields Nothing and the next access throws, which the
            ' Catch below handles.
            Dim execute = xdoc.Descendants("competitorRemoval").FirstOrDefault().Descendants("execute").FirstOrDefault()

            Dim originalMode = execute.Attribute("mode")?.Value

            Functions.LogEvent($"DEBUG-ALL: Extract execute mode value: {originalMode}", False)

            ' SetAttributeValue adds the attribute if it is absent, so the saved XML always
            ' carries mode="never" once this line runs.
            execute.SetAttributeValue("mode", "never")

            Functions.LogEvent($"DEBUG-ALL: Installer xml execute mode value: {execute.Attribute("mode")?.Value}", False)

            xdoc.Save(downloadXmlLocation)
        Catch ex As Exception
            Functions.LogEvent($"DEBUG: Error while getting the competitor removal value from installer.xml, ex: {ex}", False)

            LoggerHelper.SendLogData(_objHost, New Dictionary(Of String, String) From {
                                        {"Exception", $"[Install] {ex.Message.ToString}"}
                                    })
        End Try

    End Sub

    ''' <summary>
    ''' Queues agent maintenance and discovery every time. Application inventory is queued only when
    ''' endpoint management is not active.
    ''' </summary>
    Private Sub EnqueueAgentUpdateDetails(isEndpointManagementActive As Boolean)
        _objHost.EnqueueCommand(LabTech.Interfaces.CommandTypes.AGENTMAINTENANCE, "")
        _objHost.EnqueueCommand(LabTech.Interfaces.CommandTypes.DISCOVERY, "")

        If Not isEndpointManagementActive Then
            _objHost.EnqueueCommand(LabTech.Interfaces.CommandTypes.APPLICATIONINVENTORY, "")
        End If
    End Sub

    Public Function MessageFromTray(ConsoleNumber As Integer, Parameters As Object) As Object Implements LabTech.Interfaces.ISvcCommand.MessageFromTray
        Return Nothing
    End Function

    Public ReadOnly Property CommandNumber As Integer Implements LabTech.Interfaces.ISvcCommand.CommandNumber
        Get
            Return 1070
        End Get
    End Property

    Public Sub Decommision() Implements LabTech.Interfaces.ISvcCommand.Decommision
        _objHost = Nothing
    End Sub

    Public Sub Initialize(Host As LabTech.Interfaces.IServiceHost2) Implements LabTech.Interfaces.ISvcCommand.Initialize
        ' CType throws if the supplied host does not also implement IServiceHost5, so hosts
        ' lacking it cannot initialize this command.
        _objHost = CType(Host, LabTech.Interfaces.IServiceHost5)
    End Sub

    Public ReadOnly Property Name As String Implements LabTech.Interfaces.ISvcCommand.Name
        Get
            Return "Ixrotix BridaTix Remote Agent-GzInstallSvcCommand"
        End Get
    End Property

    ''' <summary>
    ''' The serialized result reaches the server only for tenants with active endpoint management
    ''' registration; otherwise it is just noted in the local log.
    ''' </summary>
    Private Sub SendCommandResultIfEndpointManagementIsActive(result As NameValueCollection, isEndpointManagementRegistrationActive As Boolean)
        If isEndpointManagementRegistrationActive Then
            _objHost.IGatherProcessSendData(result, 2008181730)
        Else
            Functions.LogEvent("DEBUG-ALL: Tenant in Endpoint Management is not active, skip sending the command result", False)
        End If
    End Sub

End Class
