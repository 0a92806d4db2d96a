' Shared helpers for the agent: a rotating text log, Base64 conversion, a file-lock probe,
' downloads through the service host with polling, an installed-software lookup in the registry,
' and running the command-line tool with captured output. LTDownloadFile ties several of these
' together. It asks GetDownloadSize for the expected length, formats sizes with FormatBytes, hands
' the transfer to EnqueueCommand, then polls CheckFileInUse until the file is free. Every routine
' reports through LogEvent, whose DEBUG-ALL lines are written only while a control file exists.
Imports System.Net
Imports System.Text
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces
Imports Microsoft.Win32

Module Functions

    ''' <summary>
    ''' Appends one timestamped line, with the assembly version, to
    ''' %windir%\Temp\&lt;PluginNameShort&gt;.txt. Messages containing DEBUG-ALL: are dropped unless
    ''' &lt;PluginNameShort&gt;Debug-all.ctl exists in that folder, so creating that file turns on
    ''' verbose tracing. All exceptions are swallowed, so a logging failure never reaches the
    ''' caller.
    ''' </summary>
    Public Sub LogEvent(ByVal message As String, Optional Severe As Boolean = False)
        If message.Contains("DEBUG-ALL:") Then
            If Not System.IO.File.Exists(System.Environment.ExpandEnvironmentVariables(String.Format("%windir%\Temp\{0}Debug-all.ctl", PluginNameShort))) Then
                Return
            End If
        End If

        Dim versionString = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
        Dim objTextStreamWriter As StreamWriter = Nothing
        Try
            objTextStreamWriter = New StreamWriter(System.Environment.ExpandEnvironmentVariables(String.Format("%windir%\Temp\{0}.txt", PluginNameShort)), True)
            objTextStreamWriter.WriteLine(Now.ToString & " - " & PluginNameShort & " (v" & versionString & ") - " & message)
            ' Rotation is checked after the write. Once the file passes 10,000,000 bytes it is
            ' renamed to -Old.txt, replacing any earlier -Old file, so at most two logs exist and
            ' the line just written ends up in the old one.
            If objTextStreamWriter.BaseStream.Length > 10000000 Then
                objTextStreamWriter.Close()
                If System.IO.File.Exists(System.Environment.ExpandEnvironmentVariables(String.Format("%windir%\Temp\{0}-Old.txt", PluginNameShort))) Then System.IO.File.Delete(System.Environment.ExpandEnvironmentVariables(String.Format("%windir%\Temp\{0}-Old.txt", PluginNameShort)))
                System.IO.File.Move(System.Environment.ExpandEnvironmentVariables(String.Format("%windir%\Temp\{0}.txt", PluginNameShort)), System.Environment.ExpandEnvironmentVariables(String.Format("%windir%\Temp\{0}-Old.txt", PluginNameShort)))
            Else
                objTextStreamWriter.Close()
            End If
            objTextStreamWriter.Close()
            objTextStreamWriter = Nothing
        Catch ex As Exception
        Finally
            ' This close covers an exception that left the writer open; closing a StreamWriter
            ' twice does no harm.
            Try
                If objTextStreamWriter IsNot Nothing Then
                    objTextStreamWriter.Close()
                End If
                objTextStreamWriter = Nothing
            Catch
            End Try
        End Try
    End Sub

    Public Function EncodeBase64(ByVal input As String) As String
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(input))
    End Function

    ''' <summary>
    ''' Expects Base64 of UTF-8 text; Convert.FromBase64String throws on invalid input, and nothing
    ''' here catches it.
    ''' </summary>
    Public Function DecodeBase64(ByVal input As String) As String
        Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(input))
    End Function

    ''' <summary>
    ''' Probes by opening the file for read/write with FileShare.None. Any failure counts as in use,
    ''' including a missing file or denied access, so True does not prove another process holds the
    ''' file.
    ''' </summary>
    Public Function CheckFileInUse(ByVal file As String) As Boolean
        Try
            Using stream As New FileStream(file, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                Return False
            End Using
        Catch
            Return True
        End Try
    End Function

    Public Function GetFileNameFromURL(ByVal URL As String) As String
        Try
            Return URL.Substring(URL.LastIndexOf("/") + 1)
        Catch ex As Exception
            Return URL
        End Try
    End Function

    ''' <summary>
    ''' Reads Content-Length from the response opened by OpenRead; the body is never read. A missing
    ''' header or a failed request gives 0, which LTDownloadFile treats as an unknown size.
    ''' </summary>
    Public Function GetDownloadSize(ByVal URL As String) As Long
        LogEvent("DEBUG-ALL: START GetDownloadSize")
        Try
            Using client As New WebClient()
                Using client.OpenRead(URL)
                    If client.ResponseHeaders("Content-Length") IsNot Nothing Then
                        Return Long.Parse(client.ResponseHeaders("Content-Length").ToString())
                    Else
                        LogEvent("DEBUG: Unable to determine file size (Missing Header Content-Length)")
                        Return 0
                    End If
                End Using
            End Using
        Catch ex As Exception
            LogEvent("DEBUG: Exception Functions.GetDownloadSize")
            LogEvent("DEBUG: " & ex.Message)
            Return 0
        Finally
            LogEvent("DEBUG-ALL: END GetDownloadSize")
        End Try
    End Function

    Public Function FormatBytes(ByVal BytesCaller As ULong) As String
        ' 1TB     = 1024^4    = 1,099,511,627,776 Bytes       = 1.099511627776 Terabytes
        ' 1GB     = 1024^3    = 1,073,741,824 Bytes           = 1.073741824 Gigabytes
        ' 1MB     = 1024^2    = 1,048,576 Bytes               = 1.048576 Megabytes
        ' 1KB     = 1024^1    = 1,024 Bytes                   = 1.024 Kilobytes
        ' 1Byte   = 1024^0    = 1 Byte                        = 0.000976562 Kilobytes

        Try
            ' Divides by the largest binary unit the value reaches and formats to two decimals in
            ' the current culture, e.g. 1536 gives 1.50 KB.
            Select Case BytesCaller
                Case Is >= 1099511627776
                    Return FormatNumber(BytesCaller / 1099511627776, 2) & " TB"
                Case 1073741824 To 1099511627775
                    Return FormatNumber(BytesCaller / 1073741824, 2) & " GB"
                Case 1048576 To 1073741823
                    Return FormatNumber(BytesCaller / 1048576, 2) & " MB"
                Case 1024 To 1048575
                    Return FormatNumber(BytesCaller / 1024, 2) & " KB"
                Case 0 To 1023
                    Return FormatNumber(CDbl(BytesCaller), 2) & " bytes"
                Case Else
                    Return ""
            End Select
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Only watches the destination path after handing the transfer to the service host. Returns
    ''' True once the file exists and can be opened exclusively, and False if it is locked at the
    ''' start or the wait runs out. One waitedtime counter spans both polling loops, so the defaults
    ''' (1,800,000 ms and 7,500 ms sleeps) allow at most 241 sleeps in total.
    ''' </summary>
    Public Function LTDownloadFile(ByRef objServiceHost As IServiceHost4, ByVal source As String, ByVal destination As String, Optional LTDownloads As Boolean = False, Optional downloadtimeoutMS As Integer = 1800000, Optional ByVal force As Boolean = False) As Boolean
        LogEvent("DEBUG-ALL: START LTDownloadFile")

        ' How often the script will proof the destination file
        Dim sleepms As Integer = 7500

        ' The maximum time the script will wait for the destination file to appear
        Dim maxwaittime As Integer = downloadtimeoutMS

        ' How long we have waited so far
        Dim waitedtime As Integer = 0

        ' Determine destination file size so we can monitor it
        Dim downloadFileSize As Long = 0
        Dim downloadFileSizeString As String = "Unknown"

        ' Determine the destination folder & Create if Not Exist
        Dim destinationFolder = IO.Path.GetDirectoryName(destination)
        If Not Directory.Exists(destinationFolder) Then
            Directory.CreateDirectory(destinationFolder)
        End If

        ' The size is looked up only for external URLs. For LTDownloads it stays 0, which turns
        ' off the partial-file check and the progress percentage.
        If Not LTDownloads Then
            downloadFileSize = GetDownloadSize(source)
            downloadFileSizeString = FormatBytes(downloadFileSize)
        End If

        LogEvent("DEBUG: Force Download - " & force)
        LogEvent("DEBUG: Source - " & source)
        LogEvent("DEBUG: Destination - " & destination)
        If Not downloadFileSize <= 0 Then LogEvent("DEBUG: File Size - " & downloadFileSizeString)

        Select Case LTDownloads
            Case True
                LogEvent("DEBUG: Downloading from LTShare (Does not relate to Caching)")
            Case Else
                LogEvent("DEBUG: Downloading from External URL (Does not relate to Caching)")
        End Select

        If File.Exists(destination) Then
            If CheckFileInUse(destination) Then
                LogEvent("DEBUG: Destination file already exists and is open by another process")
                Return False
            Else
                ' A leftover smaller than Content-Length is deleted before the new request, so the
                ' polling below cannot take it for a finished download.
                If Not LTDownloads AndAlso downloadFileSize > 0 AndAlso My.Computer.FileSystem.GetFileInfo(destination).Length < downloadFileSize Then
                    LogEvent("DEBUG: Partial download detected; Deleting to prevent issues")
                    File.Delete(destination)
                    If Not File.Exists(destination) Then
                        LogEvent("DEBUG: Successfully deleted destination file")
                    Else
                        LogEvent("DEBUG: Unable to delete destination file")
                    End If
                End If
            End If
        End If

        ' The command number depends on LTDownloads. The argument is source|destination, with !
        ' before the destination when force is set.
        If LTDownloads Then
            If force Then
                objServiceHost.EnqueueCommand(10101, source & "|!" & destination) 'added !to overwrite files downloaded from LT shares as we have added certificate verification, so even if file is partially downloaded it will still be overwritten if ! is added.
            Else
                objServiceHost.EnqueueCommand(10101, source & "|" & destination)
            End If
        Else
            If force Then
                objServiceHost.EnqueueCommand(10102, source & "|!" & destination)
            Else
                objServiceHost.EnqueueCommand(10102, source & "|" & destination)
            End If
        End If

        ' The first loop waits for the host to create the file; the second waits until nothing
        ' holds it open, which counts as completion. The final size is never compared with
        ' Content-Length.
        Do While Not File.Exists(destination)
            LogEvent(String.Format("DEBUG: Waiting for file download to start ({0})", destination))
            Threading.Thread.Sleep(sleepms)
            waitedtime = waitedtime + sleepms
            If waitedtime > maxwaittime Then
                LogEvent("DEBUG: Maximum Wait Time Exceeded..")
                Return False
            End If
        Loop

        Do While CheckFileInUse(destination) = True
            Threading.Thread.Sleep(sleepms)
            If downloadFileSize > 0 Then
                Dim size_dl = My.Computer.FileSystem.GetFileInfo(destination).Length
                ' Progress is the share of Content-Length on disk, e.g. 5 MB of 20 MB logs 25%.
                LogEvent($"DEBUG: Waiting for file download to finish {FormatBytes(size_dl)} of {FormatBytes(downloadFileSize)} ({FormatNumber(size_dl / downloadFileSize * 100, 0)}%)")
            Else
                LogEvent($"DEBUG: Waiting for file download to finish")
            End If
            waitedtime = waitedtime + sleepms
            If waitedtime > maxwaittime Then
                LogEvent("DEBUG: Maximum Wait Time Exceeded..")
                Return False
            End If
        Loop

        LogEvent("DEBUG: Download completed")
        LogEvent("DEBUG-ALL: END LTDownloadFile")
        Return True
    End Function

    ''' <summary>
    ''' Collects the DisplayName of each HKLM Uninstall subkey that also has a non-empty
    ''' InstallLocation. It then looks for an exact, case-sensitive match with softwareName. Entries
    ''' without InstallLocation are ignored, and a missing key or any other error gives False.
    ''' </summary>
    Public Function isSoftwareInstalled(ByVal softwareName) As Boolean
        LogEvent("DEBUG-ALL: START isSoftwareInstalled")

        Dim list As New ArrayList()
        Try
            Dim registryPath = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
            Using sk As RegistryKey = Registry.LocalMachine.OpenSubKey(registryPath)
                Dim num As Integer = 0
                For Each skName In sk.GetSubKeyNames()
                    Using csk As RegistryKey = sk.OpenSubKey(skName)
                        Try
                            If csk.GetValue("DisplayName") IsNot Nothing And csk.GetValue("InstallLocation") IsNot Nothing And Not csk.GetValue("InstallLocation") = "" Then
                                list.Add(csk.GetValue("DisplayName"))
                            End If
                        Catch ex As Exception
                            LogEvent("DEBUG: " & ex.Message)
                        End Try
                    End Using
                    num += 1
                Next
            End Using

            Return list.Contains([softwareName])
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)
            Return False
        Finally
            LogEvent("DEBUG-ALL: END isSoftwareInstalled")
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing on any exception, so callers must check for it. The timeout defaults to
    ''' 300,000 ms (five minutes).
    ''' </summary>
    Public Function executeEPSRMM(ByVal path As String, ByVal switches As String, Optional ByVal timeout As Integer = 300000) As EPSRMM.Output
        Try
            Threading.Thread.Sleep(2500)

            Dim epsRmmCommand As String = GetEpsRmmCommand(switches)
            LogEvent($"DEBUG: Starting EPSRMM Tool Command: {epsRmmCommand}")
            Dim objResult As New EPSRMM.Output With {
                .ExecutedSuccessfully = True
                }

            ' A copy of the tool already running from the packages folder only marks the result
            ' unsuccessful with a retry message; the new process is still started below.
            For Each objProcess As Process In Process.GetProcesses() 'Check if there is another process running
                If objProcess.ProcessName.ToLower.Contains("epsrmm") AndAlso objProcess.MainModule.FileName.ToLower.Contains("\packages\bridatix\epsrmm.exe") Then
                    LogEvent("DEBUG: Detected a running EPSRMM Process unable to continue")
                    objResult.StdOut = "EPSRMM Tool Running try again shortly"
                    objResult.ExecutedSuccessfully = False
                End If
            Next

            Using epsRmmProcess As New Process
                epsRmmProcess.StartInfo.CreateNoWindow = True
                epsRmmProcess.StartInfo.FileName = path
                epsRmmProcess.StartInfo.Arguments = switches
                epsRmmProcess.StartInfo.UseShellExecute = False
                epsRmmProcess.StartInfo.RedirectStandardOutput = True
                epsRmmProcess.Start()

                ' ReadToEnd drains the redirected output before the wait, so the child cannot
                ' stall on a full pipe. ReadToEnd returns only when the tool closes its output, so
                ' the timeout below starts counting after that.
                Do While Not epsRmmProcess.StandardOutput.EndOfStream
                    objResult.StdOut = epsRmmProcess.StandardOutput.ReadToEnd()
                Loop

                ' After a timeout the process is killed, then waited on again so that ExitCode can
                ' be read.
                If epsRmmProcess.WaitForExit(timeout) = False Then
                    LogEvent($"DEBUG: Detection Process has exceeed maximum wait time and is being forced to close")
                    epsRmmProcess.Kill()
                    epsRmmProcess.WaitForExit()
                End If

                objResult.EpsRmmOutput = objResult.StdOut
                objResult.ExitCode = epsRmmProcess.ExitCode

                LogEvent($"DEBUG-ALL: EPSRMM Command {epsRmmCommand} finished with Exit Code: {objResult.ExitCode}")
                LogEvent($"DEBUG-ALL: EPSRMM Command {epsRmmCommand} finished with StdOutput: {objResult.StdOut}")
                LogEvent($"DEBUG-ALL: EPSRMM Command {epsRmmCommand} finished with EpsRmmOutput: {objResult.EpsRmmOutput}")

                Return objResult
            End Using
        Catch ex As Exception
            LogEvent("DEBUG: Exception functions.executeEPSRMM")
            LogEvent("DEBUG: " & ex.Message())
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the first space-separated token for log lines, e.g. -detect -x gives -detect; a
    ''' Nothing argument gives an empty string.
    ''' </summary>
    Private Function GetEpsRmmCommand(ByVal switches As String) As String
        Try
            Return switches.Split(" "c)(0)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
End Module
