' Downloads a signed binary to a local path and accepts it only when all of these checks pass:
' Windows trust verification, a timestamped Authenticode signature whose signer has the expected
' subject, a signer chain that is valid at the signing time, and, if asked, a minimum file
' version. TryDownloadAndBinaryValidation drives the flow. It first checks any existing file, and
' if that check does not succeed it runs up to five rounds of delete, wait, URL certificate check,
' download and validate. The trust check goes through IsTrusted to VerifyObjectTrust. The signer
' check goes through ValidateCertificate, which needs IsTimestamped to supply the signing time
' before ValidateCertificateChain can build the chain as of that time. Both native-call routines
' free their unmanaged buffers in nested Finally blocks and rethrow exceptions, which
' ValidateCertificate and TryDownloadAndBinaryValidation catch and turn into False.
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates
Imports LabTech.Extensibility
Imports LabTech.Interfaces

Public Class Authenticode

    ''' <summary>
    '''     The function downloads the requested binary/file in the destination path and validates its certificate and chain
    ''' </summary>
    ''' <param name="objServiceHost">IServiceHost object</param>
    ''' <param name="destinationPath">Binary path</param>
    ''' <param name="fileCertSubject">Binary certificate subject</param>
    ''' <param name="binaryURL">Binary download URL</param>
    ''' <param name="LTDownloads">When True, use LabTech.Networking.Download.[LTDownloadFile], When False use LabTech.Downloader.[DownloadFile]</param>
    ''' <param name="downloadtimeoutMS">Download timeout in miliseconds</param>
    ''' <param name="binaryURLCertificateSubject">Download URL certificate subject</param>
    ''' <returns>True if success, False otherwise</returns>
    Public Shared Function TryDownloadAndBinaryValidation(
        ByRef objServiceHost As LabTech.Interfaces.IServiceHost4,
        destinationPath As String, fileCertSubject As String,
        binaryURL As String, binaryURLCertificateSubject As String,
        Optional ByVal LTDownloads As Boolean = False,
        Optional ByVal downloadtimeoutMS As Integer = 30 * 60 * 1000,
        Optional ByVal force As Boolean = False,
        Optional ByVal deleteFileIfExists As Boolean = False,
        Optional ByVal compareVersion As Boolean = False,
        Optional ByVal binaryVersion As String = "",
        Optional ByVal versionURL As String = "",
        Optional ByVal versionURLCertSubject As String = "") As Boolean

        ' Any exception in this block aborts the remaining attempts and falls through to the
        ' failure log and a False result. That includes an exception rethrown by VerifyObjectTrust
        ' through IsTrusted, or a failed delete of a locked file.
        Try
            Functions.LogEvent("DEBUG: Validating downloaded file " & IO.Path.GetFileName(destinationPath), False)

            ' Remove existing binary
            If deleteFileIfExists Then
                ' File.Delete does not throw when the file is absent, so this also works on a
                ' fresh path. The Exists check afterwards catches the case where the file is still
                ' present.
                System.IO.File.Delete(destinationPath)
                If System.IO.File.Exists(destinationPath) Then
                    Functions.LogEvent("DEBUG-ALL: Cannot delete existing binary", False)
                    Return False
                End If
            End If

            ' If the binary already exists, just validate the binary
            If System.IO.File.Exists(destinationPath) Then
                ' An existing file is reused only if it passes both the trust check and the signer
                ' check. Otherwise control drops to the download loop, which deletes the file and
                ' fetches it again.
                If IsTrusted(destinationPath) AndAlso ValidateCertificate(destinationPath, fileCertSubject) Then
                    If Not compareVersion Then
                        Functions.LogEvent("DEBUG: Downloaded file " & IO.Path.GetFileName(destinationPath) & " validated successfully", False)
                        Return True
                    Else
                        ' Either specify the version or give a version URL
                        If (String.IsNullOrEmpty(binaryVersion) AndAlso String.IsNullOrEmpty(versionURL)) OrElse
                            (Not String.IsNullOrEmpty(binaryVersion) AndAlso Not String.IsNullOrEmpty(versionURL)) Then

                            ' This return skips the download loop entirely, so a bad pair of
                            ' version arguments fails fast even though the existing file passed
                            ' its signature checks.
                            Functions.LogEvent("DEBUG-ALL: Binary version and binary version from URL are both defined or not defined", False)
                            Return False
                        End If

                        ' In the existing-file path, failing the version URL certificate also
                        ' returns False at once, without attempting a download.
                        Dim latestVersion As String
                        ' Get the expected binary version, either specified or fetched from version URL
                        If Not String.IsNullOrEmpty(binaryVersion) Then
                            latestVersion = binaryVersion
                        Else
                            ' Validate certificate of the version URL
                            If Not Utils.ValidateUrlCertificate(versionURL, versionURLCertSubject) Then
                                Functions.LogEvent("DEBUG-ALL: Failed to validate certificate for version URL " & versionURL, False)
                                Return False
                            Else
                                ' The fetched content is used as the version string unchanged and
                                ' is passed on to FileVersionCompare.
                                latestVersion = Utils.GetFileContentFromUrl(versionURL)
                            End If
                        End If
                        Functions.LogEvent("DEBUG-ALL: Latest binary version " & latestVersion, False)

                        ' Get the downloaded binary version
                        Dim downloadedVersion As String = FileVersionInfo.GetVersionInfo(destinationPath).FileVersion
                        ' FileVersion can be Nothing when the file has no version resource.
                        ' FileVersionCompare then returns False, and the file is downloaded again
                        ' instead of accepted.
                        Functions.LogEvent("DEBUG-ALL: Binary version " & downloadedVersion, False)

                        ' Compare Versions
                        If FileVersionCompare(downloadedVersion, latestVersion) Then
                            Functions.LogEvent("DEBUG-ALL: Downloaded binary validated successfully", False)
                            Return True
                        End If
                    End If
                End If
            End If

            ' Download and validate the binary 5 attempts
            For i = 1 To 5
                ' Up to five attempts. Download, trust, signer or version failures move on to the
                ' next attempt, but a failed URL certificate check or bad version arguments return
                ' immediately.
                Functions.LogEvent("DEBUG-ALL: Retry download and validation no " & i, False)

                ' Each attempt starts by removing whatever an earlier attempt or an earlier run
                ' left behind. If the file cannot be removed, the method gives up instead of
                ' validating a stale file.
                If System.IO.File.Exists(destinationPath) Then ' Remove existing binary
                    System.IO.File.Delete(destinationPath)
                    If System.IO.File.Exists(destinationPath) Then
                        Functions.LogEvent("DEBUG-ALL: Cannot delete existing binary", False)
                        Return False
                    End If
                End If

                ' A fixed 10-second pause comes before every attempt, including the first. Five
                ' failed attempts therefore spend at least 50 seconds waiting, on top of the
                ' download time.
                System.Threading.Thread.Sleep(10000)

                ' The server certificate for the binary URL is checked on every attempt, before
                ' any bytes are fetched.
                If Not Utils.ValidateUrlCertificate(binaryURL, binaryURLCertificateSubject) Then
                    Functions.LogEvent("DEBUG-ALL: Failed to validate certificate for url " & binaryURL, False)
                    Return False
                End If

                ' DownloadBinary deletes the destination again and forwards LTDownloads, the
                ' timeout and force to Functions.LTDownloadFile.
                If Not DownloadBinary(objServiceHost, binaryURL, destinationPath, LTDownloads, downloadtimeoutMS, force) Then
                    Functions.LogEvent("DEBUG-ALL: Failed to download binary " & IO.Path.GetFileName(destinationPath), False)
                Else
                    ' The order matters. IsTrusted runs Windows trust verification first, and the
                    ' subject, timestamp and chain checks in ValidateCertificate run only after it
                    ' succeeds.
                    If Not IsTrusted(destinationPath) Then
                        Functions.LogEvent("DEBUG-ALL: Failed to validate file trust for " & IO.Path.GetFileName(destinationPath), False)
                    ElseIf Not ValidateCertificate(destinationPath, fileCertSubject) Then
                        Functions.LogEvent("DEBUG-ALL: Failed to validate file certificate for " & IO.Path.GetFileName(destinationPath), False)
                    Else
                        ' With compareVersion False, a trusted file with the right signer ends the
                        ' method with True on the first attempt that gets this far.
                        If Not compareVersion Then
                            Functions.LogEvent("DEBUG: Downloaded file " & IO.Path.GetFileName(destinationPath) & " validated successfully", False)
                            Return True
                        Else
                            ' The version source rules repeat those of the existing-file path. A
                            ' version mismatch here does not return, so the loop downloads again,
                            ' up to the attempt limit.
                            Functions.LogEvent("DEBUG-ALL: Compare version", False)
                            ' Either specify the version or give a version URL
                            If (String.IsNullOrEmpty(binaryVersion) AndAlso String.IsNullOrEmpty(versionURL)) OrElse
                                (Not String.IsNullOrEmpty(binaryVersion) AndAlso Not String.IsNullOrEmpty(versionURL)) Then

                                Functions.LogEvent("DEBUG-ALL: Binary version and binary version from URL are both defined or not defined", False)
                                Return False
                            End If

                            Dim latestVersion As String
                            ' Get the expected binary version, either specified or fetched from version URL
                            If Not String.IsNullOrEmpty(binaryVersion) Then
                                latestVersion = binaryVersion
                            Else
                                ' Validate certificate of the version URL
                                If Not Utils.ValidateUrlCertificate(versionURL, versionURLCertSubject) Then
                                    Functions.LogEvent("DEBUG-ALL: Failed to validate certificate for url " & versionURL, False)
                                    Return False
                                Else
                                    ' The version URL is fetched again on every attempt that
                                    ' reaches this point, so a changed published version is picked
                                    ' up on the next try.
                                    latestVersion = Utils.GetFileContentFromUrl(versionURL)
                                End If
                            End If
                            Functions.LogEvent("DEBUG-ALL: Latest binary version " & latestVersion, False)

                            ' Get the downloaded binary version
                            Dim downloadedVersion As String = FileVersionInfo.GetVersionInfo(destinationPath).FileVersion
                            ' The version is read from the newly downloaded file, which passed the
                            ' trust and signer checks just above.
                            Functions.LogEvent("DEBUG-ALL: Binary version " & downloadedVersion, False)

                            ' Compare Versions
                            If Not FileVersionCompare(downloadedVersion, latestVersion) Then
                                ' A file that is older than the expected version counts as a
                                ' failed attempt and is deleted at the top of the next iteration.
                                Functions.LogEvent("DEBUG-ALL: Binary version comparison failed", False)
                            Else
                                Functions.LogEvent("DEBUG: Downloaded file " & IO.Path.GetFileName(destinationPath) & " validated successfully", False)
                                Return True
                            End If
                        End If
                    End If
                End If
            Next
            ' Reached only after all five attempts fail without an early return. The last
            ' downloaded file is removed so that a later call cannot find it and reuse it.
            If System.IO.File.Exists(destinationPath) Then
                System.IO.File.Delete(destinationPath)
            End If
        Catch ex As Exception
            ' Only the message is logged. The method then goes on to the shared failure log and
            ' returns False.
            Functions.LogEvent("DEBUG-ALL: " & ex.Message.ToString, False)
        End Try

        Functions.LogEvent("DEBUG: Failed to download and validate file " & IO.Path.GetFileName(destinationPath), False)

        Return False
    End Function

    ''' <summary>
    ''' Compares two file versions, and returns True if versionStr1 >= versionStr2
    ''' </summary>
    ''' <param name="versionStr1">File Version 1</param>
    ''' <param name="versionStr2">File Version 2</param>
    ''' <returns>True if versionStr1 >= versionStr2, False otherwise</returns>
    Public Shared Function FileVersionCompare(ByVal versionStr1 As String, ByVal versionStr2 As String) As Boolean
        ' An empty or Nothing string on either side is treated as a failed comparison rather than
        ' an error.
        If String.IsNullOrEmpty(versionStr1) OrElse String.IsNullOrEmpty(versionStr2) Then
            Functions.LogEvent("DEBUG-ALL: Versions value are invalid. Binary version:" & versionStr1 & " Latest version: " & versionStr2, False)
            Return False
        End If

        Try
            ' Version parsing needs two to four numeric components. A string such as "abc" or "5"
            ' throws, is logged in the Catch, and gives False.
            Dim punbversion As Version = New Version(versionStr1)
            Dim pbversion As Version = New Version(versionStr2)

            If punbversion >= pbversion Then
                Functions.LogEvent("DEBUG-ALL: File version validated successfully", False)
                Return True
            End If
        Catch ex As Exception
            ' A parse failure is logged here, then falls through to the failure log and returns
            ' False.
            Functions.LogEvent("DEBUG-ALL: " & ex.Message.ToString, False)
        End Try

        Functions.LogEvent("DEBUG-ALL: File version validation failed", False)
        Return False
    End Function

    ''' <summary>
    ''' The function validates the certificate for the specified file.
    ''' </summary>
    ''' <param name="filepath">Specifies the file path</param>    
    ''' <param name="certSubject">Certificate subject name</param>
    ''' <returns>True the certificate is valid, False otherwise</returns>
    Public Shared Function ValidateCertificate(ByVal filepath As String, ByVal certSubject As String) As Boolean
        Functions.LogEvent("DEBUG: Validating certificate", False)
        ' IsTimestamped fills this ByRef value with the countersignature time. It is left without
        ' a value when the file has no usable timestamp.
        Dim signingTime As DateTime? = Nothing

        ' The timestamp must be checked first, because the chain check below needs the signing
        ' time. Any exception, including one rethrown from the native code in IsTimestamped, is
        ' caught below and becomes False.
        Try
            ' Timestamp is required
            If Not IsTimestamped(filepath, signingTime) Then
                Functions.LogEvent("DEBUG-ALL: The file is not timestamped", False)
                Return False
            End If

            ' CreateFromSignedFile throws for a file with no embedded signature. That lands in the
            ' Catch and returns False.
            Dim fileSigningCertificate As X509Certificate = X509Certificate.CreateFromSignedFile(filepath)
            Dim fileSigningCertificate2 As X509Certificate2 = New X509Certificate2(fileSigningCertificate)
            ' The simple name of the signer certificate must equal certSubject exactly.
            ' String.Equals is ordinal and case-sensitive, so a difference only in letter case
            ' fails the check.
            Dim subName As String = fileSigningCertificate2.GetNameInfo(X509NameType.SimpleName, False)

            ' Check the subject of the certificate
            If Not subName.Equals(certSubject) Then
                Functions.LogEvent("DEBUG-ALL: Certificate subject is not valid", False)
                Return False
            End If

            ' Verify the certificate chain
            If Not ValidateCertificateChain(fileSigningCertificate2, signingTime) Then
                Functions.LogEvent("DEBUG-ALL: Certificate chain validation failed", False)
                Return False
            End If
        Catch ex As Exception
            ' The exception is not passed on: every failure in this method becomes a False result.
            Functions.LogEvent("DEBUG-ALL: " & ex.Message.ToString, False)
            Return False
        End Try

        Functions.LogEvent("DEBUG: Certificate validated successfully", False)
        Return True
    End Function

    ''' <summary>
    '''     The function will verify that the file has be trusted.
    ''' </summary>
    ''' <param name="fileName">Specifies the file</param>
    ''' <returns>True if the file is trusted, false otherwise</returns>
    Public Shared Function IsTrusted(fileName As String) As Boolean
        Functions.LogEvent("DEBUG: Trust verification of " & fileName, False)

        ' VerifyObjectTrust logs and rethrows native-call exceptions instead of returning False,
        ' so callers must be ready to catch them.
        Return VerifyObjectTrust(fileName)
    End Function

    ''' <summary>
    ''' The function will download the requested binary in the destination path.
    ''' </summary>
    ''' <param name="url">download url</param>
    ''' <param name="destinationPath">file destination path</param>
    ''' <returns>True if download succeeded, false otherwise</returns>
    Private Shared Function DownloadBinary(
        ByRef objServiceHost As LabTech.Interfaces.IServiceHost4,
        url As String,
        destinationPath As String,
        Optional ByVal LTDownloads As Boolean = False,
        Optional ByVal downloadtimeoutMS As Integer = 30 * 60 * 1000,
        Optional ByVal force As Boolean = False) As Boolean

        Functions.LogEvent("DEBUG: Download binary " & IO.Path.GetFileName(destinationPath), False)
        ' Stays False unless LTDownloadFile returns normally. If that call throws, the Catch
        ' returns False.
        Dim downloaded As Boolean = False

        Try
            ' A leftover file is removed first, so that after a failed download nothing at the
            ' destination can be mistaken for the new download.
            If System.IO.File.Exists(destinationPath) Then
                System.IO.File.Delete(destinationPath)
            End If

            ' The result comes from Functions.LTDownloadFile. LTDownloads, the timeout in
            ' milliseconds and force are passed through unchanged.
            downloaded = Functions.LTDownloadFile(
                objServiceHost,
                url,
                destinationPath,
                LTDownloads,
                downloadtimeoutMS,
                force)

        Catch ex As Exception
            Functions.LogEvent("DEBUG-ALL: " & ex.Message.ToString, False)
            ' The result is still False here, because the assignment above never completed.
            Return downloaded
        End Try

        Functions.LogEvent("DEBUG: File " & IO.Path.GetFileName(destinationPath) & " downloaded successfully", False)

        Return downloaded
    End Function

    ''' <summary>
    ''' The function will verify that the file has be trusted.
    ''' </summary>
    ''' <param name="filename">specifies the file</param>
    ''' <returns>True is file is trusted, false otherwise</returns>
    Private Shared Function VerifyObjectTrust(ByVal filename As String) As Boolean
        ' A zero window handle is passed to WinVerifyTrust, and the UI choice below is set to the
        ' WTD_UI_NONE value, so verification runs without user prompts.
        Dim hwnd As IntPtr = IntPtr.Zero
        ' The action GUID selects the trust policy for WinVerifyTrust. Its bytes are copied into
        ' unmanaged memory below, because the native call takes a pointer to the GUID.
        Dim action As New Guid("{00AAC56B-CD44-11d0-8CC2-00C04FC295EE}")
        Dim actionBytes As Byte() = action.ToByteArray()
        ' The path is copied into unmanaged memory because WINTRUST_FILE_INFO holds only a pointer
        ' to the string. This buffer must stay alive until WinVerifyTrust returns, and it is freed
        ' in the outermost Finally.
        Dim filePtr As IntPtr = Marshal.StringToHGlobalAuto(filename)
        Dim Result As Boolean = False

        Try
            ' _cbStruct has to match the marshalled size of the structure, because the native side
            ' reads that field to learn which version of the structure it has been given.
            Dim filedata As WinCrypt.WINTRUST_FILE_INFO = New WinCrypt.WINTRUST_FILE_INFO()
            filedata._cbStruct = Marshal.SizeOf(GetType(WinCrypt.WINTRUST_FILE_INFO))
            filedata._pcwszFilePath = filePtr
            filedata._hFile = IntPtr.Zero
            filedata._pgKnownSubject = IntPtr.Zero
            ' The file-info structure is copied into its own block so that WINTRUST_DATA can point
            ' at it through _pFile.
            Dim pData As IntPtr = Marshal.AllocHGlobal(filedata._cbStruct)

            Try
                ' fDeleteOld is False because the block was just allocated and holds no earlier
                ' structure to release.
                Marshal.StructureToPtr(filedata, pData, False)

                Dim WTD As WinCrypt.WINTRUST_DATA = New WinCrypt.WINTRUST_DATA()
                WTD._cbStruct = Marshal.SizeOf(GetType(WinCrypt.WINTRUST_DATA))
                WTD._pPolicyCallbackData = IntPtr.Zero
                WTD._pSIPClientData = IntPtr.Zero
                WTD._dwUIChoice = 2 'WinCrypt.WTD_UI_NONE
                WTD._fdwRevocationChecks = 0 'WinCrypt.WTD_REVOKE_NONE
                WTD._dwUnionChoice = 1 'WinCrypt.WTD_CHOICE_FILE
                WTD._pFile = pData
                ' With state action 0 the call keeps no state data, so, unlike IsTimestamped, no
                ' second call is needed to close it.
                WTD._dwStateAction = 0 'WTD_STATEACTION_IGNORE
                WTD._hWVTStateData = IntPtr.Zero
                WTD._pwszURLReference = IntPtr.Zero
                WTD._dwProvFlags = 16 '&H10
                WTD._dwUIContext = 0 'WinCrypt.WTD_UICONTEXT_EXECUTE
                WTD._pSignatureSettings = IntPtr.Zero
                ' Signature settings are attached only when the OS version compares above 6.2.0.0.
                ' Otherwise _pSignatureSettings stays zero and the settings structure is never
                ' marshalled.
                Dim wtfsIsRequired As Boolean = (Environment.OSVersion.Version > New Version(6, 2, 0, 0))

                Dim pWtfs As IntPtr = IntPtr.Zero
                Dim wtfs As WinCrypt.WINTRUST_SIGNATURE_SETTINGS = New WinCrypt.WINTRUST_SIGNATURE_SETTINGS()
                If wtfsIsRequired Then
                    wtfs = New WinCrypt.WINTRUST_SIGNATURE_SETTINGS()
                    wtfs._cbStruct = Marshal.SizeOf(GetType(WinCrypt.WINTRUST_SIGNATURE_SETTINGS))
                    wtfs._dwIndex = 0
                    wtfs._dwFlags = 2 'WSS_GET_SECONDARY_SIG_COUNT
                    wtfs._cSecondarySigs = 0
                    wtfs._dwVerifiedSigIndex = 0
                    wtfs._pCryptoPolicy = IntPtr.Zero
                    pWtfs = Marshal.AllocHGlobal(wtfs._cbStruct)
                End If

                Try
                    ' pWtfs is non-zero only when the settings block was allocated above. That
                    ' same test guards its release in the matching Finally.
                    If pWtfs <> IntPtr.Zero Then
                        Marshal.StructureToPtr(wtfs, pWtfs, False)
                        WTD._pSignatureSettings = pWtfs
                    End If

                    ' Each unmanaged block has its own Try/Finally, and the blocks are released in
                    ' reverse order of allocation, so a failure at any step still frees everything
                    ' allocated before it.
                    Dim actionIdPtr As IntPtr = Marshal.AllocHGlobal(actionBytes.Length)

                    Try
                        Marshal.Copy(actionBytes, 0, actionIdPtr, actionBytes.Length)
                        ' WINTRUST_DATA is marshalled last, after every pointer it holds (file
                        ' info, signature settings) has been filled in.
                        Dim wvtDataPtr As IntPtr = Marshal.AllocHGlobal(WTD._cbStruct)

                        Try
                            ' WinVerifyTrust returns 0 only on success. Any other status, whatever
                            ' its cause, leaves Result False.
                            Marshal.StructureToPtr(WTD, wvtDataPtr, False)

                            'Verification
                            If WinCrypt.WinVerifyTrust(hwnd, actionIdPtr, wvtDataPtr) = 0 Then
                                Functions.LogEvent("DEBUG-ALL: " & filename & " is trusted", False)
                                Result = True
                            Else
                                Functions.LogEvent("DEBUG-ALL: " & filename & " is not trusted", False)
                            End If
                        Catch ex As Exception
                            Functions.LogEvent("DEBUG-ALL: Exception in trust verification of " & filename, False)
                            Functions.LogEvent("DEBUG-ALL: " & ex.Message, False)
                            ' Each nested level logs the message and rethrows it, so one native
                            ' failure writes several log lines before it reaches the caller.
                            Throw ex
                        Finally
                            Marshal.FreeHGlobal(wvtDataPtr)
                        End Try
                    Catch ex As Exception
                        Functions.LogEvent("DEBUG-ALL: " & ex.Message, False)
                        Throw ex
                    Finally
                        Marshal.FreeHGlobal(actionIdPtr)
                    End Try
                Catch ex As Exception
                    Functions.LogEvent("DEBUG-ALL: " & ex.Message, False)
                    Throw ex
                Finally
                    If pWtfs <> IntPtr.Zero Then
                        Marshal.FreeHGlobal(pWtfs)
                    End If
                End Try
            Catch ex As Exception
                Functions.LogEvent("DEBUG-ALL: " & ex.Message, False)
                Throw ex
            Finally
                Marshal.FreeHGlobal(pData)
            End Try
        Catch ex As Exception
            Functions.LogEvent("DEBUG-ALL: " & ex.Message, False)
            Throw ex
        Finally
            ' The path buffer is freed last, after every structure that pointed to it has been
            ' released.
            Marshal.FreeHGlobal(filePtr)
        End Try

        Functions.LogEvent("DEBUG: Finished verifying file trust successfully", False)

        ' Result is True only when the single WinVerifyTrust call returned 0.
        Return Result
    End Function

    ''' <summary>
    ''' The function will build and validate the chain of certificates.
    ''' </summary>
    ''' <param name="cert">Specifies the certificate to be verified.</param>
    ''' <param name="signingTime">Specifies the signing time for the certificate.</param>
    ''' <returns>True is the certificate/chain is valid, false otherwise</returns>
    Private Shared Function ValidateCertificateChain(ByRef cert As X509Certificate2, ByRef signingTime As DateTime?) As Boolean
        Functions.LogEvent("DEBUG-ALL: Validating certificate chain", False)
        ' Without a signing time the chain cannot be checked as of the signing moment, so the
        ' check fails instead of falling back to the current time.
        If Not signingTime.HasValue Then
            Functions.LogEvent("DEBUG-ALL: Signing time is null", False)
            Return False
        End If

        ' Revocation mode NoCheck means no revocation lookups happen, so the EntireChain
        ' revocation flag does not change the result. VerificationFlags NoFlag means no chain
        ' status errors are ignored.
        Dim certChain As X509Chain = New X509Chain
        certChain.ChainPolicy.RevocationFlag = X509RevocationFlag.EntireChain
        certChain.ChainPolicy.RevocationMode = X509RevocationMode.NoCheck
        certChain.ChainPolicy.VerificationFlags = X509VerificationFlags.NoFlag
        ' The 3-minute limit bounds how long Build may spend fetching missing certificates over
        ' the network.
        certChain.ChainPolicy.UrlRetrievalTimeout = New TimeSpan(0, 3, 0)
        ' Validity periods are checked against the signing time rather than the current time. A
        ' signer certificate that has expired since then still passes, as long as it was valid
        ' when the file was signed.
        certChain.ChainPolicy.VerificationTime = signingTime.Value
        ' Build returns False for any chain status error, such as an untrusted root or a
        ' certificate that was not valid at the verification time.
        If Not certChain.Build(cert) Then
            Functions.LogEvent("DEBUG-ALL: Certificate chain validation failed", False)
            Return False
        End If

        Functions.LogEvent("DEBUG-ALL: Certificate chain validated successfully", False)

        Return True
    End Function

    ''' <summary>
    ''' The function will verify if the certificate is timestamped and will 
    ''' validate the chain for the timestamp in the certificate sign.
    ''' </summary>
    ''' <param name="filename">specifies the file to be verified.</param>
    ''' <param name="signingTime">Specifies the signing date</param>
    ''' <returns>True if certificate is timestamped, false otherwise</returns>
    Private Shared Function IsTimestamped(ByVal filename As String, ByRef signingTime As DateTime?) As Boolean
        ' Filled by FileTimeToSystemTime below, as the middle step of turning the countersignature
        ' FILETIME into a Date.
        Dim systemTime As WinCrypt.SYSTEMTIME = Nothing
        Functions.LogEvent("DEBUG-ALL: Verifying if file is timestamped", False)

        Dim hwnd As IntPtr = IntPtr.Zero
        Dim action As New Guid("{00AAC56B-CD44-11d0-8CC2-00C04FC295EE}")
        Dim actionBytes As Byte() = action.ToByteArray()
        ' The unmanaged setup matches VerifyObjectTrust, but here the call is made up to three
        ' times. The first call checks trust and reads the signature count. The second keeps
        ' provider state open so the countersignature can be read. The third closes that state.
        Dim filePtr As IntPtr = Marshal.StringToHGlobalAuto(filename)
        Dim Result As Boolean = False

        Try
            Dim filedata As WinCrypt.WINTRUST_FILE_INFO = New WinCrypt.WINTRUST_FILE_INFO()
            filedata._cbStruct = Marshal.SizeOf(GetType(WinCrypt.WINTRUST_FILE_INFO))
            filedata._pcwszFilePath = filePtr
            filedata._hFile = IntPtr.Zero
            filedata._pgKnownSubject = IntPtr.Zero
            Dim pData As IntPtr = Marshal.AllocHGlobal(filedata._cbStruct)

            Try
                Marshal.StructureToPtr(filedata, pData, False)

                Dim WTD As WinCrypt.WINTRUST_DATA = New WinCrypt.WINTRUST_DATA()
                WTD._cbStruct = Marshal.SizeOf(GetType(WinCrypt.WINTRUST_DATA))
                WTD._pPolicyCallbackData = IntPtr.Zero
                WTD._pSIPClientData = IntPtr.Zero
                WTD._dwUIChoice = 2 'WinCrypt.WTD_UI_NONE
                WTD._fdwRevocationChecks = 0 'WinCrypt.WTD_REVOKE_NONE
                WTD._dwUnionChoice = 1 'WinCrypt.WTD_CHOICE_FILE
                WTD._pFile = pData
                WTD._dwStateAction = 0 'WTD_STATEACTION_IGNORE
                WTD._hWVTStateData = IntPtr.Zero
                WTD._pwszURLReference = IntPtr.Zero
                WTD._dwProvFlags = 16 '&H10
                WTD._dwUIContext = 0 'WinCrypt.WTD_UICONTEXT_EXECUTE
                WTD._pSignatureSettings = IntPtr.Zero
                Dim wtfsIsRequired As Boolean = (Environment.OSVersion.Version > New Version(6, 2, 0, 0))
                Dim pWtfs As IntPtr = IntPtr.Zero
                Dim wtfs As WinCrypt.WINTRUST_SIGNATURE_SETTINGS = New WinCrypt.WINTRUST_SIGNATURE_SETTINGS()

                If wtfsIsRequired Then
                    wtfs = New WinCrypt.WINTRUST_SIGNATURE_SETTINGS()
                    wtfs._cbStruct = Marshal.SizeOf(GetType(WinCrypt.WINTRUST_SIGNATURE_SETTINGS))
                    wtfs._dwIndex = 0
                    wtfs._dwFlags = 2 'WSS_GET_SECONDARY_SIG_COUNT
                    wtfs._cSecondarySigs = 0
                    wtfs._dwVerifiedSigIndex = 0
                    wtfs._pCryptoPolicy = IntPtr.Zero
                    pWtfs = Marshal.AllocHGlobal(wtfs._cbStruct)
                End If

                Try
                    If pWtfs <> IntPtr.Zero Then
                        Marshal.StructureToPtr(wtfs, pWtfs, False)
                        WTD._pSignatureSettings = pWtfs
                    End If

                    Dim actionIdPtr As IntPtr = Marshal.AllocHGlobal(actionBytes.Length)

                    Try
                        Marshal.Copy(actionBytes, 0, actionIdPtr, actionBytes.Length)
                        Dim wvtDataPtr As IntPtr = Marshal.AllocHGlobal(WTD._cbStruct)

                        Try
                            Marshal.StructureToPtr(WTD, wvtDataPtr, False)

                            ' This first call uses state action 0 (the value commented as
                            ' WTD_STATEACTION_IGNORE), so it only decides trust. No provider data
                            ' is kept for inspection.
                            Dim status As Integer = WinCrypt.WinVerifyTrust(hwnd, actionIdPtr, wvtDataPtr)

                            ' Crypto API verification of Authenticode certificate
                            If status = 0 Then
                                ' After a successful call the native side may have written the
                                ' secondary signature count into the settings block, so the
                                ' structure is read back before the count is used.
                                If pWtfs <> IntPtr.Zero Then
                                    wtfs = CType(Marshal.PtrToStructure(pWtfs, GetType(WinCrypt.WINTRUST_SIGNATURE_SETTINGS)), WinCrypt.WINTRUST_SIGNATURE_SETTINGS)
                                End If
                                ' numSignatures is the count of secondary signatures. Only a
                                ' negative count ends the check here, so a file with zero
                                ' secondary signatures goes on.
                                Dim numSignatures As Integer = wtfs._cSecondarySigs
                                If numSignatures < 0 Then
                                    Functions.LogEvent("DEBUG-ALL: No signature found", False)
                                    Return Result
                                End If

                                'Validation of a counter signature
                                If pWtfs <> IntPtr.Zero Then
                                    ' The settings are rewritten so that the next call verifies
                                    ' the signature at index numSignatures. For example, a count
                                    ' of 0 selects index 0.
                                    wtfs._dwIndex = numSignatures
                                    wtfs._dwFlags = 1
                                    Marshal.StructureToPtr(wtfs, pWtfs, False)
                                End If

                                ' State action 1 asks WinVerifyTrust to keep the provider state
                                ' data, whose handle it writes into _hWVTStateData inside the
                                ' unmanaged WINTRUST_DATA. That state must be closed later, which
                                ' the Finally below does.
                                WTD._dwStateAction = 1 'WTD_STATEACTION_VERIFY
                                WTD._hWVTStateData = IntPtr.Zero
                                Marshal.StructureToPtr(WTD, wvtDataPtr, False)
                                ' The structure is marshalled again first, because the native call
                                ' reads only the unmanaged copy, not the managed WTD.
                                status = WinCrypt.WinVerifyTrust(hwnd, actionIdPtr, wvtDataPtr)

                                Try
                                    If status = 0 Then ' WinVerifyTrust returned a success code
                                        ' The state handle written by the native call exists only
                                        ' in the unmanaged copy. Copying it back into WTD lets the
                                        ' Finally close the same state.
                                        Dim data As WinCrypt.WINTRUST_DATA = Marshal.PtrToStructure(wvtDataPtr, GetType(WinCrypt.WINTRUST_DATA))
                                        WTD = data
                                        ' Turns the state handle into a pointer to the
                                        ' CRYPT_PROVIDER_DATA structure, which holds the signer
                                        ' list.
                                        Dim pProvData As IntPtr = WinCrypt.WTHelperProvDataFromStateData(WTD._hWVTStateData)
                                        Dim provData As WinCrypt.CRYPT_PROVIDER_DATA = CType(Marshal.PtrToStructure(pProvData, GetType(WinCrypt.CRYPT_PROVIDER_DATA)), WinCrypt.CRYPT_PROVIDER_DATA)
                                        ' Picks the last signer. For example, _csSigners 1 gives
                                        ' index 0, and _csSigners 0 gives -1, which is rejected
                                        ' just below.
                                        Dim idxSigner As Integer = (provData._csSigners - 1)

                                        If idxSigner < 0 Then
                                            Functions.LogEvent("DEBUG-ALL: No countersignature was found", False)
                                            Return Result
                                        End If

                                        ' Passing True with counter-signer index 0 asks for the
                                        ' first countersigner of the chosen signer. That
                                        ' countersigner carries the timestamp.
                                        Dim pProvSigner As IntPtr = WinCrypt.WTHelperGetProvSignerFromChain(pProvData, idxSigner, True, 0)
                                        Dim provSigner As WinCrypt.CRYPT_PROVIDER_SGNR = CType(Marshal.PtrToStructure(pProvSigner, GetType(WinCrypt.CRYPT_PROVIDER_SGNR)), WinCrypt.CRYPT_PROVIDER_SGNR)
                                        ' idxSigner is reused here as the certificate index within
                                        ' the countersigner's chain. With one signer this is
                                        ' certificate 0.
                                        Dim pProvCert As IntPtr = WinCrypt.WTHelperGetProvCertFromChain(pProvSigner, idxSigner)
                                        Dim provCert As WinCrypt.CRYPT_PROVIDER_CERT = CType(Marshal.PtrToStructure(pProvCert, GetType(WinCrypt.CRYPT_PROVIDER_CERT)), WinCrypt.CRYPT_PROVIDER_CERT)
                                        ' A zero size means no certificate data was found, so
                                        ' there is nothing to build a chain from.
                                        If provCert._cbStruct <= 0 Then
                                            Functions.LogEvent("DEBUG-ALL: Certificate data is invalid", False)
                                            Return Result
                                        End If

                                        ' The X509Certificate2 is created from the native
                                        ' certificate context pointer. It is the timestamping
                                        ' certificate, not the file signer certificate checked in
                                        ' ValidateCertificate.
                                        Dim signingCertificate As X509Certificate2 = New X509Certificate2(provCert._pCert)

                                        ' A signer without a usable timestamp is verified as of
                                        ' the current system time, so if both halves of its
                                        ' verify-as-of FILETIME match the provider's system
                                        ' time, the timestamp is rejected and the result stays
                                        ' False.
                                        If provSigner._sftVerifyAsOf.dwHighDateTime = provData._sftSystemTime.dwHighDateTime AndAlso provSigner._sftVerifyAsOf.dwLowDateTime = provData._sftSystemTime.dwLowDateTime Then
                                            Functions.LogEvent("DEBUG-ALL: Timestamp data in the countersignature is not valid", False)
                                            Return Result
                                        End If

                                        ' The countersignature time is converted from FILETIME to
                                        ' SYSTEMTIME and then to a variant time. The resulting
                                        ' Date is used both to validate the timestamp chain and as
                                        ' the signing time handed back to the caller.
                                        Dim time As Date = Nothing

                                        ' The return values of these two conversions are not
                                        ' checked, so a failed conversion leaves time at its
                                        ' default value.
                                        WinCrypt.FileTimeToSystemTime(provSigner._sftVerifyAsOf, systemTime)
                                        WinCrypt.SystemTimeToVariantTime(systemTime, time)
                                        ' Validate certificate chain
                                        If Not ValidateCertificateChain(signingCertificate, time) Then
                                            Functions.LogEvent("DEBUG-ALL: Failed to validate certificate chain for the timestamp in the countersignature", False)
                                            Return False
                                        End If
                                        ' signingTime is set only after the timestamp certificate
                                        ' chain is valid as of that time, so the caller never
                                        ' receives a time from an unverified countersignature.
                                        signingTime = time
                                        Result = True
                                    Else
                                        'If trust validation fails, skip the rest.
                                        Functions.LogEvent("DEBUG-ALL: File trust validation failed", False)
                                        Return Result
                                    End If
                                Catch ex As Exception
                                    Functions.LogEvent("DEBUG-ALL: Exception in retrieving trust provider information", False)
                                    Functions.LogEvent("DEBUG-ALL: " & ex.Message, False)
                                    Throw ex
                                Finally
                                    ' Runs whether verification succeeded, failed or threw, and
                                    ' releases the state opened by the call with state action 1.
                                    ' The WTD written here carries the handle copied back after
                                    ' success.
                                    WTD._dwStateAction = 2 'WTD_STATEACTION_CLOSE
                                    'Free resources
                                    Marshal.StructureToPtr(WTD, wvtDataPtr, False)
                                    ' A failing close is only logged. It does not change Result or
                                    ' raise an exception.
                                    status = WinCrypt.WinVerifyTrust(hwnd, actionIdPtr, wvtDataPtr)
                                    If status <> 0 Then
                                        Functions.LogEvent("DEBUG-ALL: Deallocation of memory used for file trust validation failed", False)
                                    End If
                                End Try
                            Else
                                ' Only this status gets a specific log message. Every other
                                ' non-zero status from the first call returns False without a log
                                ' line here.
                                If status = &H800B0100 Then
                                    Functions.LogEvent("DEBUG-ALL: " & filename & " has no Authenticode signatures", False)
                                End If
                            End If
                        Catch ex As Exception
                            Functions.LogEvent("DEBUG-ALL: Exception in trust verification of " & filename, False)
                            Functions.LogEvent("DEBUG-ALL: " & ex.Message, False)
                            Throw ex
                        Finally
                            Marshal.FreeHGlobal(wvtDataPtr)
                        End Try
                    Catch ex As Exception
                        Functions.LogEvent("DEBUG-ALL: " & ex.Message, False)
                        Throw ex
                    Finally
                        Marshal.FreeHGlobal(actionIdPtr)
                    End Try
                Catch ex As Exception
                    Functions.LogEvent("DEBUG-ALL: " & ex.Message, False)
                    Throw ex
                Finally
                    If pWtfs <> IntPtr.Zero Then
                        Marshal.FreeHGlobal(pWtfs)
                    End If
                End Try
            Catch ex As Exception
                Functions.LogEvent("DEBUG-ALL: " & ex.Message, False)
                Throw ex
            Finally
                Marshal.FreeHGlobal(pData)
            End Try
        Catch ex As Exception
            Functions.LogEvent("DEBUG-ALL: " & ex.Message, False)
            Throw ex
        Finally
            Marshal.FreeHGlobal(filePtr)
        End Try

        Functions.LogEvent("DEBUG-ALL: Finished verifying if file is timestamped successfully", False)

        ' True only when the file passed trust verification, a countersignature certificate was
        ' found, its timestamp differed from the provider's system time, and its chain built as of
        ' that time.
        Return Result
    End Function
End Class
