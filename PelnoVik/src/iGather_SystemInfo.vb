' Keeps a helper executable in the agent's package folder current and reports what it detects.
' GatherData checks that the binary exists, is trusted, is signed by the expected publisher and
' matches the remote version file. It also checks the file's age, and any failure deletes the file
' and adds a GZEPSRMMMISSING flag to the returned status. ProcessReturn reads the JSON it is
' given: with no download URL it runs the binary with -detect and sends the parsed result, and
' with a URL it downloads and validates a new copy. Both methods depend on objHost from
' Initialize.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces

Public Class iGather_SystemInfo
    Implements IGather

    Public ReadOnly Property Name As String Implements IGather.Name
        Get
            Return "IxrotixGZRA-iGather_SystemInfo"
        End Get
    End Property

    ''' <summary>
    ''' ProcessReturn also uses this number when it sends the detection result.
    ''' </summary>
    Public ReadOnly Property ConfigurationNumber As Integer Implements IGather.ConfigurationNumber
        Get
            Return 2003250829
        End Get
    End Property

    Public ReadOnly Property InventorySection As Integer Implements IGather.InventorySection
        Get
            Return 8
        End Get
    End Property

    Private Property objHost As LabTech.Interfaces.IServiceHost5

    Public Sub Initialize(host As IServiceHost2) Implements IGather.Initialize
        ' TryCast leaves objHost Nothing for a host without IServiceHost5, and the BasePath reads
        ' in both methods would then throw NullReferenceException.
        objHost = TryCast(host, LabTech.Interfaces.IServiceHost5)
    End Sub

    Public Sub Decommision() Implements IGather.Decommision
        ' Decommision or cleanup.
    End Sub


    Public Sub ProcessReturn(data As String) Implements IGather.ProcessReturn
        Functions.LogEvent("DEBUG-ALL: Start iGather_SystemInfo - ProcessReturn", False)
        Functions.LogEvent(String.Format("DEBUG-ALL: Gathered data from server = {0}", data), False)
        Dim objAdditionalInfo As New IGatherSystemAdditionalInformation
        Try
            Dim objJavaScriptSerializer As New JavaScriptSerializer
            ' Malformed JSON is logged and ends processing, so nothing is sent for that return.
            objAdditionalInfo = objJavaScriptSerializer.Deserialize(Of IGatherSystemAdditionalInformation)(data)
        Catch ex As Exception
            Functions.LogEvent(String.Format("DEBUG: Error at deserializing information: {0}", ex.Message), False)
            Exit Sub
        End Try

        ' With endpoint management active, neither the detect run nor the download takes place.
        If objAdditionalInfo.IsEndpointManagementActive Then
            Functions.LogEvent("DEBUG-ALL: Endpoint Management is active, skip processing", False)
            Exit Sub
        End If
        Functions.LogEvent("DEBUG-ALL: Endpoint Management is not active, continue with processing", False)

        Dim nvc As NameValueCollection = New NameValueCollection

        ' BasePath may contain environment variables. For example, "%SystemDrive%\Agent" becomes
        ' "C:\Agent\packages\BridaTix\".
        Dim EPSRMM_Base_Directory As String = System.Environment.ExpandEnvironmentVariables(objHost.BasePath) + "\packages\BridaTix\"
        Dim EPSRMM_Path As String = EPSRMM_Base_Directory + "epsrmm.exe"

        ' A missing or empty URL selects detect mode; any other value selects the download branch.
        If String.IsNullOrEmpty(objAdditionalInfo.EpsRmmDownloadUrl) Then
            If File.Exists(EPSRMM_Path) Then
                Functions.LogEvent("DEBUG: Checking for Ixrotix BridaTix installation", False)
                Dim objOutput As EPSRMM.Output = Functions.executeEPSRMM(EPSRMM_Path, "-detect", 300000)

                ' If guards a Nothing StdOut, and the output is split on pipes. For example,
                ' "2|c|g|h" gives install state 2, company c, group g and hardware h, while fewer
                ' than four fields sends nothing.
                Dim infostring() As String = If(objOutput.StdOut, "").Split("|"c)
                If infostring.Length >= 4 Then
                    Dim objJavaScriptSerializer As New JavaScriptSerializer
                    Dim objDetect As New EPSRMM.Detect With {
                        .InstallState = infostring(0),
                        .CompanyId = infostring(1),
                        .GroupId = infostring(2),
                        .HardwareId = infostring(3),
                        .ExitCode = objOutput.ExitCode,
                        .ExecutedSuccessfully = objOutput.ExecutedSuccessfully,
                        .EpsRmmOutput = objOutput.EpsRmmOutput
                        }

                    ' States 1, 2 and 4 also send an UPDATEAGENTDETAILS flag under configuration
                    ' 2008181729 before the detect result; other states send only the result.
                    If objDetect.InstallState = 1 Or objDetect.InstallState = 2 Or objDetect.InstallState = 4 Then
                        Functions.LogEvent("DEBUG: Triggering Update Agent Details", False)
                        ' Option Strict is off here, so True is stored as the string "True".
                        Dim nvcTriggerUpdateAgentDetails As New NameValueCollection From {{"UPDATEAGENTDETAILS", True}}
                        objHost.IGatherProcessSendData(nvcTriggerUpdateAgentDetails, 2008181729)
                    End If

                    Dim jsonObject As String = objJavaScriptSerializer.Serialize(objDetect)
                    nvc.Add("GZEPSRMM-DETECT", jsonObject)
                    ' Exit Sub skips the finish log below, so that message appears only when no
                    ' result was sent.
                    objHost.IGatherProcessSendData(nvc, Me.ConfigurationNumber)
                    Exit Sub
                End If
            End If

            Functions.LogEvent("DEBUG-ALL: Finish iGather_SystemInfo - ProcessReturn", False)
        Else
            Try
                Dim downloadUri As Uri = Nothing
                ' Only absolute URIs are accepted; a relative or malformed URL is just logged.
                If Uri.TryCreate(objAdditionalInfo.EpsRmmDownloadUrl, UriKind.Absolute, downloadUri) Then
                    objHost.EnqueueCommand(8, EPSRMM_Base_Directory)
                    Functions.LogEvent("DEBUG: Downloading EPS RMM Tool from Ixrotix", False)
                    ' Passes the expected signer name, the allowed hosts and the version file URL
                    ' that GatherData also checks; the Boolean result is only logged.
                    Dim validationResult As Boolean = Authenticode.TryDownloadAndBinaryValidation(objHost, EPSRMM_Path, "Ixrotix SRL", downloadUri.AbsoluteUri, "download.ixrotix.com", False, 1800000, True, False, True, "", "https://download.ixrotix.com/SMB/RMM/Tools/Win/latest.dat", "download.ixrotix.com")
                    Functions.LogEvent("DEBUG-ALL: Downloading EPS RMM Tool from Ixrotix status " & validationResult, False)
                Else
                    Functions.LogEvent("DEBUG-ALL: Couldn't create URI for EPS RMM Tool", False)
                End If
            Catch ex As Exception
                Functions.LogEvent("DEBUG: Exception in iGather-SystemInfo.ProcessReturn", False)
                Functions.LogEvent("DEBUG: " & ex.Message, False)
            End Try
        End If
    End Sub

    Public Function GatherData(status As System.Collections.Specialized.NameValueCollection) As System.Collections.Specialized.NameValueCollection Implements IGather.GatherData
        Functions.LogEvent("DEBUG: Performing system inventory", False)
        Functions.LogEvent("DEBUG-ALL: START iGather_SystemInfo - GatherData", False)

        ' Must match the path built in ProcessReturn, which downloads to and runs that file.
        Dim EPSRMM_Path As String = System.Environment.ExpandEnvironmentVariables(objHost.BasePath) + "\packages\BridaTix\" + "epsrmm.exe"

        If Not File.Exists(EPSRMM_Path) Then
            'File Doesn't exist, need to request that it gets downloaded, agentside.
            Functions.LogEvent(String.Format("DEBUG: {0} is missing, requesting download.", "epsrmm.exe"), False)
            ' Waits 15 seconds and checks once more; the flag is added only if the file is still
            ' absent.
            Threading.Thread.Sleep(15000)
            If Not File.Exists(EPSRMM_Path) Then
                status.Add("GZEPSRMMMISSING", True)
                Return status
            End If
        End If

        Dim EpsBinaryIsValid As Boolean = True

        ' OrElse stops at an untrusted file, so the publisher check runs only on trusted files,
        ' and the URL and version checks run only after both pass.
        If Not Authenticode.IsTrusted(EPSRMM_Path) OrElse Not Authenticode.ValidateCertificate(EPSRMM_Path, "Ixrotix SRL") Then
            Functions.LogEvent("DEBUG-ALL: Failed to validate file trust or signature for EPSRMM", False)
            EpsBinaryIsValid = False
        Else
            If Not Utils.ValidateUrlCertificate("https://download.ixrotix.com/SMB/RMM/Tools/Win/latest.dat", "download.ixrotix.com") Then
                Functions.LogEvent("DEBUG-ALL: Failed to validate certificate for url https://download.ixrotix.com/SMB/RMM/Tools/Win/latest.dat", False)
                EpsBinaryIsValid = False
            Else
                Dim versionNumber As String = Utils.GetFileContentFromUrl("https://download.ixrotix.com/SMB/RMM/Tools/Win/latest.dat")
                ' Compares the local FileVersion with the remote file's text; a failed comparison
                ' marks the binary invalid.
                If Not Authenticode.FileVersionCompare(Diagnostics.FileVersionInfo.GetVersionInfo(EPSRMM_Path).FileVersion, versionNumber) Then
                    Functions.LogEvent("DEBUG-ALL: EPSRMM binary version comparison failed", False)
                    EpsBinaryIsValid = False
                End If
            End If
        End If

        If Not EpsBinaryIsValid Then
            'File is outdated or is not signed correctly => downloading file once again from repository
            Functions.LogEvent("DEBUG: Refreshing EPSRMM", False)
            ' Deleting before flagging means the next run also sees no file until a fresh copy
            ' arrives.
            File.Delete(EPSRMM_Path)
            status.Add("GZEPSRMMMISSING", True)
            Return status

        Else
            ' The file's creation time, not its version, drives the age check.
            Dim ffCreationDate As DateTime = File.GetCreationTimeUtc(EPSRMM_Path)

            Dim minimumVersionDate As DateTime = DateTime.Parse("2022-12-12T00:01:00Z").ToUniversalTime()

            Dim cutDate As DateTime = DateTime.UtcNow.AddDays(-28)

            ' Refreshes a file created before the fixed minimum or more than 28 days ago; a copy
            ' created 30 days ago fails, while one created 10 days ago passes if it is also newer
            ' than the minimum.
            If DateTime.Compare(ffCreationDate, minimumVersionDate) < 0 Or DateTime.Compare(ffCreationDate, cutDate) < 0 Then
                'File is outdated or is not signed correctly => downloading file once again from repository
                Functions.LogEvent("DEBUG: Refreshing EPSRMM", False)
                File.Delete(EPSRMM_Path)
                status.Add("GZEPSRMMMISSING", True)
                Return status
            ElseIf Not System.IO.File.Exists(EPSRMM_Path) Then
                Functions.LogEvent(String.Format("DEBUG: {0} is missing, requesting download.", "epsrmm.exe"), False)
                status.Add("GZEPSRMMMISSING", True)
                Return status
            End If
        End If

        ' Reaching here leaves status unchanged, meaning the binary passed every check.
        Return status
    End Function

End Class
