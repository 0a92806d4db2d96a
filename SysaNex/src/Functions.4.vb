' Builds the Base64-encoded JSON parameter strings that install and uninstall commands carry. It
' also records each computer's install state and issues in the plugin's MySQL tables, and holds
' small helpers for URL rewriting, hashing, reflection checks and display text. The install path
' resolves the location's GZ company and assigned package, then asks the API for installation
' links. It decodes the installer XML address embedded in the Windows link, reads the latest kit
' version from a version file, and merges all of this with stored plugin settings and an
' authorization token. Both parameter builders call getDownloadURLEPSRMM to pick a per-OS tool
' URL. UpdateInstallState takes a detection result, resolves the endpoint ID locally or remotely,
' may send feature commands, and upserts the computer row, with HasAssociationDetailsChanged
' deciding whether lastModified moves.
Imports System.Web.Script.Serialization
Imports System.Collections.Generic
Imports LabTech.Interfaces
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports System.Text


Partial Module Functions


#Region "Install Parameters"
    ''' <summary>
    ''' Returns the Base64 of the serialized GZInstallParams, or Nothing when either API call
    ''' reports an error. Any other exception is logged, reported and rethrown, and the Finally log
    ''' line runs on every exit path.
    ''' </summary>
    Public Function getGZInstallParams(ByVal DBHost As IDatabaseAccess, _ACCESSURL As String, _APIKEY As String, ByVal ComputerInfo As LabTech.Interfaces.ComputerInfo, Optional ByVal automaticDeployment As Boolean = False, Optional permissions As List(Of String) = Nothing) As String
        Try
            LogEvent("DEBUG-ALL: START getGZInstallParams")


            LogEvent("DEBUG: Getting Ixrotix BridaTix Installation Parameters")

            ' DBHost is cast to IControlCenter, so the object passed in must implement both
            ' interfaces; otherwise the cast throws and the catch rethrows.
            Dim LocationInfo As LabTech.Interfaces.LocationInfo = CType(DBHost, IControlCenter).GetLocation(ComputerInfo.LocationID)
            Dim ManageCompanyID As String = _getGZCompanyIDByCWAClientID(DBHost, LocationInfo.ClientID) 'Get GZ Company ID from CWA ClientID

            Dim PackagesService As New PackagesService(DBHost, _ACCESSURL, _APIKEY)
            ' The package is found by the client and location IDs of ComputerInfo, while the
            ' company ID above comes from the location's ClientID.
            Dim AssignedPackageInfo As PackageInfoDto = PackagesService.GetPackageInfoByLocation(ComputerInfo.ClientID, ComputerInfo.LocationID) 'Get assigned package for location

            Dim getPackageDetails_Params As New getPackageDetails_Params()
            getPackageDetails_Params.packageId = AssignedPackageInfo.Id
            Dim PackageDetailsResponse As bridaTix_API_Response_getPackageDetails = BridaTix_API.getPackageDetails(_ACCESSURL, _APIKEY, getPackageDetails_Params) 'Get Package Information

            ' This is true only when the response has an "error" property whose value is not
            ' Nothing, so a successful response with a null error passes through.
            If (checkPropertyExists(PackageDetailsResponse, "error")) Then
                LogEvent("DEBUG: Failed to get Package Details error - " & PackageDetailsResponse.error.data.details)
                Return Nothing
            End If

            Dim getInstallationLinksParams = New getInstallationLinks_Params With {
                .companyId = ManageCompanyID,
                .packageName = PackageDetailsResponse.result.packageName
            }
            Dim getInstallationLinksResults As bridaTix_API_Response_getInstallationLinks = BridaTix_API.getInstallationLinks(_ACCESSURL, _APIKEY, getInstallationLinksParams)

            If (checkPropertyExists(getInstallationLinksResults, "error")) Then
                LogEvent("DEBUG: Failed to get Installation URL - " & getInstallationLinksResults.error.data.details)
                Return Nothing
            End If

            ' Only the first link set in the result is used. An empty result throws an index
            ' error, which the catch reports and rethrows.
            Dim DownloadPath As String = getInstallationLinksResults.result(0).installLinkWindows
            Dim UrlStart = DownloadPath.IndexOf("[")
            ' The text between the first "[" and the next "]" is taken and each "-" becomes "/",
            ' restoring Base64 characters that were made URL-friendly. For example, "p[ab-cd]s"
            ' yields "ab/cd". A link without valid bracketed Base64 makes FromBase64String throw.
            Dim strXML As String = DownloadPath.Substring(UrlStart + 1, DownloadPath.IndexOf("]", UrlStart + 1) - UrlStart - 1).Replace("-", "/")
            Dim bytes As Byte() = Convert.FromBase64String(strXML)
            Dim Installerxmlurl As String = System.Text.Encoding.ASCII.GetString(bytes)
            ' The decoded address may come back rewritten by the server, or by TransformUrl if
            ' that call fails.
            Dim AdjustedInstallerxmlurl As String = AdjustInstallerXmlLinkWithRedirectSettings(DBHost, Installerxmlurl)

            Dim DOWNLOAD_PATH As String
            Dim DOWNLOAD_PATH_64 As String
            Using windowsUpdateWebClient As New System.Net.WebClient()
                ' ServicePointManager is process-wide, so this ORs TLS 1.2 into the existing
                ' protocols for every later connection in the process, not just this client.
                If (System.Net.ServicePointManager.SecurityProtocol.HasFlag(Net.SecurityProtocolType.Tls12) = False) Then
                    LogEvent("DEBUG: TLS 1.2 not detected, enabling")
                    LogEvent("DEBUG: Original Security Protocal = " & System.Net.ServicePointManager.SecurityProtocol.ToString())
                    System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or Net.SecurityProtocolType.Tls12
                    LogEvent("DEBUG: New Security Protocal = " & System.Net.ServicePointManager.SecurityProtocol.ToString())
                End If

                windowsUpdateWebClient.Proxy = System.Net.WebRequest.GetSystemWebProxy()
                Dim VERSION_DAT_URL As String = "https://download.ixrotix.com/SMB/Hydra/release/bst_win/latest.dat"
                ' The version file is split on spaces and the second token names the release
                ' folder. For content "x 1.2", WUFile(1) is "1.2", and both kit URLs are built
                ' under that folder. Content without a space throws an index error.
                Dim WUFile() As String = windowsUpdateWebClient.DownloadString(VERSION_DAT_URL).Split(" ")

                DOWNLOAD_PATH = String.Format("https://download.ixrotix.com/SMB/Hydra/release/bst_win/{0}/fullKit/win32/epskit_x86.exe", WUFile(1))
                DOWNLOAD_PATH_64 = String.Format("https://download.ixrotix.com/SMB/Hydra/release/bst_win/{0}/fullKit/x64/epskit_x64.exe", WUFile(1))
            End Using

            Dim CWAClientParameters As New List(Of IQueryParameter)
            CWAClientParameters.Add(New QueryParameter("@clientId", LocationInfo.ClientID))

            Dim JSON = New JavaScriptSerializer()
            ' If no token comes back, the ?. operators below leave AuthToken and Certificate as
            ' Nothing instead of throwing.
            Dim EndpointAuthorizationToken As AuthService_API_Response_AuthToken = AuthService_Functions.getEndpointOperationsAuthorizationToken(DBHost, permissions)

            ' Settings come from plugin_ixrotix_gz_settings. IFNULL(MAX(...)) yields 0 for reboot
            ' and competitors when no row exists, and 1800000 ms (30 minutes) for the timeout. The
            ' useSetupDownloader query appends a constant 1 through UNION ALL, so a missing
            ' setting becomes True. ForceResumeAfterReboot and KeepSettings are fixed.
            Dim GZInstallParams As New GZInstallParams With {
                .xmlURL = AdjustedInstallerxmlurl,
                .downloadURLWindowsSetupDownloader = getInstallationLinksResults.result(0).installLinkWindows,
                .downloadURLx86 = DOWNLOAD_PATH,
                .downloadURLx64 = DOWNLOAD_PATH_64,
                .downloadURLMAC = getInstallationLinksResults.result(0).installLinkMac,
                .downloadURLMACARM = getInstallationLinksResults.result(0).installLinkMacArm,
                .downloadURLMACDownloader = getInstallationLinksResults.result(0).installLinkMacDownloader,
                .downloadURLLinux = getInstallationLinksResults.result(0).installLinkLinux,
                .DownloadURLRMMTool = getDownloadURLEPSRMM(DBHost, ComputerInfo.ComputerID),
                .ForceResumeAfterReboot = 1,
                .KeepSettings = 0,
                .RebootIfNeeded = Database.getSQLValue(DBHost, "SELECT IFNULL(MAX(`Value`),0) as AUTOMATICREBOOT FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'AUTOMATICREBOOT'"),
                .SkipCompetitors = Database.getSQLValue(DBHost, "SELECT IFNULL(MAX(`Value`),0) as SKIPCOMPETITORS FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'SKIPCOMPETITORS'"),
                .downloadtimeoutMS = Convert.ToUInt32(Database.getSQLValue(DBHost, "SELECT IFNULL(MAX(`Value`),1800000) as DOWNLOADTIMEOUT FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'DOWNLOADTIMEOUT'")),
                .useSetupDownloader = Convert.ToBoolean(Convert.ToInt32(Database.getSQLValue(DBHost, "SELECT `Value` FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'useSetupDownloader' UNION ALL (SELECT 1) LIMIT 1"))),
                .AuthToken = EndpointAuthorizationToken?.message,
                .Certificate = EndpointAuthorizationToken?.certificate,
                .IsEndpointManagementRegistrationActive = IntegrationStatusService.IsEndpointManagementRegistrationActive(DBHost)
            }


            ' The property is only assigned when True, so a False argument leaves whatever default
            ' the type gives it.
            If automaticDeployment = True Then
                GZInstallParams.automaticDeployment = True
            End If

            ' Base64-encoding the JSON lets the whole parameter set travel as one token with no
            ' quotes or spaces.
            Dim JSONInstallParams = JSON.Serialize(GZInstallParams)
            Return EncodeBase64(JSONInstallParams)

        Catch ex As Exception
            LogEvent("DEBUG: Exception in getGZInstallParams")
            LogEvent("DEBUG: " & ex.Message)
            ' There is no computer ID to attach here, so the error is sent without one before
            ' Throw rethrows the original exception.
            Dim ComputerCommandService As New ComputerCommandService(DBHost)
            ComputerCommandService.SendErrorMessageWithoutComputer(ex.Message.ToString())
            Throw
        Finally
            LogEvent("DEBUG-ALL: END getGZInstallParams")
        End Try
    End Function

#End Region


#Region "Uninstall Parameters"
    ''' <summary>
    ''' CInt(computerID) throws on non-numeric text, and nothing here catches it. Without authToken,
    ''' the auth fields serialize as null.
    ''' </summary>
    Public Function getGZUninstallParams(DBHost As IDatabaseAccess, computerID As String, isEndpointManagementActive As Boolean, Optional authToken As AuthService_API_Response_AuthToken = Nothing) As String
        Dim JSON = New JavaScriptSerializer()
        Dim GZUninstallParams As New GZUninstallParams With {
            .AuthToken = authToken?.message,
            .Certificate = authToken?.certificate,
            .DownloadURLRMMTool = getDownloadURLEPSRMM(DBHost, CInt(computerID)),
            .isEndpointManagementRegistrationActive = isEndpointManagementActive
        }

        Dim JSONUninstallParams = JSON.Serialize(GZUninstallParams)
        Return EncodeBase64(JSONUninstallParams)
    End Function
#End Region

#Region "Get EPS RMM Download URL"

    ''' <summary>
    ''' Returns "Failed" for a ComputerID of zero or less, Nothing after an exception or for an
    ''' unrecognized OS type, and otherwise the full tool URL.
    ''' </summary>
    Public Function getDownloadURLEPSRMM(ByVal DBHost As IDatabaseAccess, ByVal ComputerID As Integer) As String
        Dim downloadUrlEPSRMM As String = Nothing
        Try
            LogEvent("DEBUG: Getting Ixrotix BridaTix RMM Tool Download URL for Computer ID: " & ComputerID)
            Dim downloadPath As String = Nothing
            Dim filename As String = Nothing
            Dim HTTPRequestURL As String = ""

            HTTPRequestURL = "https://download.ixrotix.com/SMB/RMM/Tools"

            If ComputerID > 0 Then

                Dim QueryParameters As New List(Of IQueryParameter)
                QueryParameters.Add(New QueryParameter("@computerId", ComputerID))
                ' The SQL maps the inventory OS name to a type. A name containing "microsoft"
                ' gives Win64 or Win32 by the 64bit flag, one containing "mac" gives macOS, and
                ' anything else gives Linux.
                Dim computerOSType As String = Database.getSQLValue(DBHost, "SELECT IF((LOCATE('microsoft',`name`) > 0),IF(`64bit` = 1, 'Win64', 'Win32'),IF((LOCATE('mac',`name`) > 0),'macOS','Linux')) AS `computerOSType` FROM `inv_operatingsystem` WHERE ComputerID = @ComputerID;", QueryParameters)
                LogEvent("DEBUG: OS Request Type -> " & computerOSType)
                If computerOSType = "Win32" OrElse computerOSType = "Win64" Then
                    ' Both Windows variants share the "Win" folder, so only one version lookup is
                    ' needed for them.
                    filename = _getLatestVersion(HTTPRequestURL & "/" & "Win") 'Get latest version of downloader from web folder
                Else
                    filename = _getLatestVersion(HTTPRequestURL & "/" & computerOSType) 'Get latest version of downloader from web folder
                End If

                ' For Win64 with version folder "v", the path is base + "/Win/v/x64/eps.rmm.exe".
                ' Any value other than the four known strings leaves downloadPath Nothing.
                Select Case computerOSType
                    Case "Win32"
                        downloadPath = HTTPRequestURL & "/Win/" & filename & "/Win32/eps.rmm.exe"
                    Case "Win64"
                        downloadPath = HTTPRequestURL & "/Win/" & filename & "/x64/eps.rmm.exe"
                    Case "macOS"
                        downloadPath = HTTPRequestURL & "/" & computerOSType & "/" & filename & "/eps.rmm"
                    Case "Linux"
                        downloadPath = HTTPRequestURL & "/" & computerOSType & "/" & filename & "/eps.rmm"
                    Case Else
                        'Do nothing
                End Select

                downloadUrlEPSRMM = downloadPath
                LogEvent("DEBUG-ALL: EPSRMM Download url: " & downloadUrlEPSRMM)
            Else
                Return "Failed"
            End If

        Catch ex As Exception
            LogEvent("DEBUG: Exception in getDownloadURLEPSRMM")
            LogEvent("DEBUG: " & ex.Message)
            Dim ComputerCommandService As New ComputerCommandService(DBHost)
            ' The exception is reported against the computer but not rethrown, so callers receive
            ' Nothing.
            ComputerCommandService.SendErrorMessage(ex.Message.ToString(), ComputerID)
        End Try

        Return downloadUrlEPSRMM

    End Function

#End Region

    ''' <summary>
    ''' The server-side adjustment is preferred. Any failure, including a network error, falls back
    ''' to the local rewrite in TransformUrl.
    ''' </summary>
    Public Function AdjustInstallerXmlLinkWithRedirectSettings(objHost As LabTech.Interfaces.IControlCenter, installerXmlUrl As String) As String
        Try
            Return ClientApiHttpClient.PostRequest(objHost, "/api/installparameter/adjustinstallerxmlurl", installerXmlUrl)
        Catch ex As Exception
            Return TransformUrl(installerXmlUrl)
        End Try
    End Function

    ''' <summary>
    ''' Replaces only the first literal "-ecs." with "." because of the count of 1 passed to
    ''' Replace. For example, "a-ecs.b-ecs.c" becomes "a.b-ecs.c".
    ''' </summary>
    Public Function TransformUrl(ByVal inputUrl As String) As String
        ' Regular expression pattern to match the substring
        Dim pattern As String = "-ecs\."

        ' Replacement string
        Dim replacement As String = "."

        ' Create a Regex object
        Dim regex As New Regex(pattern)

        ' Perform the replacement
        Return regex.Replace(inputUrl, replacement, 1)
    End Function

    ''' <summary>
    ''' The checks are case-sensitive and run in order, so a name containing both "Microsoft" and
    ''' "Linux" maps to WINDOWS.
    ''' </summary>
    Public Function getOStype(operatingSystem As String) As OSType
        Dim operatingSystemName As String = operatingSystem

        If (operatingSystemName.Contains("Microsoft")) Then
            Return OSType.WINDOWS
        End If

        If (operatingSystemName.Contains("Mac")) Then
            Return OSType.MACOS
        End If

        If (operatingSystemName.Contains("Linux")) Then
            Return OSType.LINUX
        End If
    End Function

    ''' <summary>
    ''' Each byte is written as two lowercase hex digits, padded by "x2" (0x0A becomes "0a"). A
    ''' 16-byte MD5 digest therefore gives a 32-character string.
    ''' </summary>
    Public Function GetMd5Hash(md5Hash As MD5, input As String) As String
        ' Convert the input string to a byte array and compute the hash.
        Dim data As Byte() = md5Hash.ComputeHash(Encoding.UTF8.GetBytes(input))

        ' Create a new Stringbuilder to collect the bytes
        ' and create a string.
        Dim sBuilder As New StringBuilder()

        ' Loop through each byte of the hashed data 
        ' and format each one as a hexadecimal string.
        Dim i As Integer
        For i = 0 To data.Length - 1
            sBuilder.Append(data(i).ToString("x2"))
        Next i

        ' Return the hexadecimal string.
        Return sBuilder.ToString()
    End Function

    ''' <summary>
    ''' The name match is exact and case-sensitive, and a property holding Nothing counts as absent.
    ''' Any exception, such as o being Nothing, is logged and gives False.
    ''' </summary>
    Public Function checkPropertyExists(o As Object, fieldName As String) As Boolean
        Try
            Dim ClassProperties() As System.Reflection.PropertyInfo = o.GetType().GetProperties()
            For Each propertyInfo As System.Reflection.PropertyInfo In ClassProperties
                If (propertyInfo.Name.Equals(fieldName) AndAlso (Not (IsNothing(propertyInfo.GetValue(o, Nothing))))) Then
                    LogEvent(String.Format("DEBUG-ALL: Returning TRUE, property name {0}", fieldName))
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' This is a diagnostic dump of each public property's name and type to the log. Errors are
    ''' logged and swallowed.
    ''' </summary>
    Public Sub LogPropertyNames(o As Object)
        Try
            LogEvent("DEBUG-ALL: START LogPropertyNames")
            Dim ClassProperties() As System.Reflection.PropertyInfo = o.GetType().GetProperties()
            For Each propertyInfo As System.Reflection.PropertyInfo In ClassProperties
                LogEvent("DEBUG: Found Property -> " & propertyInfo.Name & " -> " & propertyInfo.PropertyType.ToString())
            Next
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)
        Finally
            LogEvent("DEBUG-ALL: FINISH LogPropertyNames")
        End Try

    End Sub

    ''' <summary>
    ''' NOTINSTALLED and any value not listed both produce "Not Installed".
    ''' </summary>
    Public Function getInstallState(installState As BridaTix_InstallState) As String
        Dim installStateText = "Not Installed"

        Select Case installState
            Case BridaTix_InstallState.INSTALLED
                installStateText = "Installed"
                Exit Select
            Case BridaTix_InstallState.MISCONFIGURED
                installStateText = "Installed with Issues"
                Exit Select
            Case BridaTix_InstallState.NOTINSTALLED
                installStateText = "Not Installed"
                Exit Select
            Case BridaTix_InstallState.INSTALL_PENDING
                installStateText = "Install Pending"
                Exit Select
            Case BridaTix_InstallState.UNINSTALL_PENDING
                installStateText = "Uninstall Pending"
                Exit Select
            Case BridaTix_InstallState.VERIFY_PENDING
                installStateText = "Verification Pending"
                Exit Select
            Case BridaTix_InstallState.INSTALLED_WITHOUT_FEAUTURES
                installStateText = "Installed without features"
                Exit Select
            Case Else
                'Do nothing
        End Select
        Return installStateText
    End Function

#Region "Install And Issue States Handling"

    ''' <summary>
    ''' Gets the state of a computer based on its InstallStateDto (which is nullable).
    ''' </summary>
    ''' <param name="computerInstallStateDto">The computer install state</param>
    ''' <returns>A string representing the state of the computer (textual representation of install state)</returns>
    Public Function GetComputerInstallStateDisplayText(computerInstallStateDto As ComputerInstallStateDto) As String
        ' A null DTO and an unlisted state give the same text as NotInstalled.
        Dim installStateText = "Not Installed"
        If computerInstallStateDto Is Nothing Then
            Return installStateText
        End If

        Select Case computerInstallStateDto.InstallState
            Case InstallState.Installed
                installStateText = "Installed"
                Exit Select
            Case InstallState.Misconfigured
                installStateText = "Installed with Issues"
                Exit Select
            Case InstallState.NotInstalled
                installStateText = "Not Installed"
                Exit Select
            Case InstallState.InstallPending
                installStateText = "Install Pending"
                Exit Select
            Case InstallState.UninstallPending
                installStateText = "Uninstall Pending"
                Exit Select
            Case InstallState.VerifyPending
                installStateText = "Verification Pending"
                Exit Select
            Case InstallState.InstalledWithoutFeatures
                installStateText = "Installed without features"
                Exit Select
            Case Else
                'Do nothing
        End Select
        Return installStateText
    End Function

    ''' <summary>
    ''' INSERT IGNORE skips a row that would break a unique key instead of raising, so re-adding a
    ''' known issue does nothing.
    ''' </summary>
    Public Sub addIssue(DBHost As IDatabaseAccess, computer As ComputerInfo, issue As String)
        LogEvent("DEBUG-ALL: START Functions.UpdateIssues")

        Dim paramsList As New List(Of IQueryParameter) From {
            New QueryParameter("@computerId", computer.ComputerID),
            New QueryParameter("@issue", issue)
            }
        setSQLValue(DBHost, "INSERT IGNORE INTO `plugin_ixrotix_gz_computers_issues` (`computerId`, `issue`) VALUES (@computerId, @issue)", paramsList)
    End Sub

    ''' <summary>
    ''' Only install states 1, 2, 4 and 0 do any work. Exceptions are reported to the computer with
    ''' an "[Install]" prefix and are not rethrown.
    ''' </summary>
    Public Sub UpdateInstallState(DBHost As IControlCenter, computer As ComputerInfo, Detect As EPSRMM.Detect)
        Try
            LogEvent("DEBUG-ALL: START Functions.UpdateInstallState")
            LogEvent("DEBUG: Updating Installation State and EndpointID for ComputerID (" & computer.ComputerID & ")")

            ' @computerId and @installState are shared by every write below. Each branch appends
            ' the rest of the parameters it needs.
            Dim paramsList As New List(Of IQueryParameter) From {
                New QueryParameter("@computerId", computer.ComputerID),
                New QueryParameter("@installState", Detect.InstallState)
            }

            ' States 1, 2 and 4 record the endpoint association, and state 4 also pushes features.
            ' Any state other than these and 0 writes nothing.
            If Detect.InstallState = 1 OrElse
               Detect.InstallState = 2 OrElse
               Detect.InstallState = 4 Then

                Dim _APIACCESSURL = _getAPIACCESSURL(DBHost)
                Dim _APIKEY = _getAPIKEY(DBHost)

                ' PolicyId starts empty and only the remote lookup fills it in, which is why the
                ' state 4 branch checks it again.
                Dim GZComputerIDByCWAManagedComputerID As EndpointInfo = New EndpointInfo With {
                        .ComputerId = computer.ComputerID,
                        .EndpointId = "",
                        .PolicyId = ""
                    }
                ' A "-1" from the local mapping sends resolution to the remote lookup below.
                GZComputerIDByCWAManagedComputerID.EndpointId = _getGZComputerIDByCWAComputerID(DBHost, computer.ComputerID)

                If GZComputerIDByCWAManagedComputerID.EndpointId Is "-1" Then
                    Dim endpointInformationService = New EndpointInformationService()
                    GZComputerIDByCWAManagedComputerID = endpointInformationService.RetrieveEndpointInformation(Detect.CompanyId, Detect.HardwareId, computer.ComputerID, _APIACCESSURL,
                                                                                                                _APIKEY)
                    ' Exiting here skips the upsert entirely, though the Finally block still logs.
                    If GZComputerIDByCWAManagedComputerID Is Nothing Then
                        Exit Sub
                    End If
                End If

                If Detect.InstallState = 4 Then
                    Dim removeCompetitorsService = New RemoveCompetitorsService()
                    Dim companyId = Detect.CompanyId
                    If IntegrationStatusService.IsRmmUnificationRegistrationActive(DBHost) Then
                        ' When the endpoint ID came from the local mapping, PolicyId is still
                        ' empty, so the endpoint is fetched remotely to get a policy before
                        ' InstallFeatures runs.
                        If GZComputerIDByCWAManagedComputerID.PolicyId Is "" Then
                            Dim endpointInformationService = New EndpointInformationService()
                            GZComputerIDByCWAManagedComputerID = endpointInformationService.RetrieveEndpointInformation(Detect.CompanyId, Detect.HardwareId, computer.ComputerID, _APIACCESSURL,
                                                                                                                        _APIKEY)
                            If GZComputerIDByCWAManagedComputerID Is Nothing Then
                                Exit Sub
                            End If
                        End If
                        Dim syncWithPolicyService = New SyncWithPolicyService()
                        syncWithPolicyService.InstallFeatures(DBHost, computer, GZComputerIDByCWAManagedComputerID.EndpointId, GZComputerIDByCWAManagedComputerID.PolicyId, companyId)
                    Else
                        ' Without unification, features are derived from the package assigned to
                        ' the computer's client and location.
                        Dim result = removeCompetitorsService.GetPackageDetailsByComputerInfo(DBHost, _APIACCESSURL, _APIKEY, computer.ClientID, computer.LocationID)
                        If (checkPropertyExists(result, "error")) Then
                            LogEvent("DEBUG: Failed to get Package Details error - " & result.error.data.details)
                        Else
                            Dim manageFeaturesService = New ManageFeaturesService()
                            Dim packageModules As List(Of String) = manageFeaturesService.GetPackageAvailableModules(DBHost, computer.ComputerID, result.result.modules, result.result.productType)
                            Dim parameters As String = manageFeaturesService.GetSetFeaturesParamsWithPackage(DBHost, packageModules, getDownloadURLEPSRMM(DBHost, computer.ComputerID), True)

                            ' The package's removeCompetitors setting chooses between the two
                            ' command IDs, and both carry the same parameters.
                            If (result.result.settings.removeCompetitors) Then
                                DBHost.SendCommand(CInt(computer.ComputerID), 1076, parameters)
                            Else
                                DBHost.SendCommand(CInt(computer.ComputerID), 1074, parameters)
                            End If
                        End If
                    End If
                End If

                paramsList.Add(New QueryParameter("@customerId", Detect.CompanyId))
                paramsList.Add(New QueryParameter("@groupId", Detect.GroupId))
                ' The hardware ID is stored lowercased, matching the lowercased comparison in
                ' HasAssociationDetailsChanged.
                paramsList.Add(New QueryParameter("@hardwareId", Detect.HardwareId.ToLower()))
                paramsList.Add(New QueryParameter("@endpointId", GZComputerIDByCWAManagedComputerID.EndpointId))
                ' The table write is skipped while endpoint management registration is active, but
                ' any feature commands above have already been sent.
                If Not IntegrationStatusService.IsEndpointManagementRegistrationActive(DBHost)

                    ' When the association changed, lastModified is set along with lastUpdated.
                    ' Otherwise the duplicate-key update leaves lastModified as it was.
                    If HasAssociationDetailsChanged(DBHost, computer.ComputerID, Detect.HardwareId, Detect.InstallState, GZComputerIDByCWAManagedComputerID?.EndpointId) Then
                        setSQLValue(DBHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`computerId`, `installState`, `customerId`, `groupId`, `hardwareId`, `endpointId`, `lastUpdated`,`lastModified`) VALUES (@computerId, @installState, @customerId, @groupId, @hardwareId, @endpointId, NOW(), NOW()) ON DUPLICATE KEY UPDATE `installState` = VALUES(installState), `customerId` = VALUES(`customerId`),`groupId` = VALUES(`groupId`), `hardwareId` = VALUES(`hardwareId`), `endpointId` = VALUES(`endpointId`), `lastUpdated` = VALUES(lastUpdated), `lastModified` = VALUES(lastModified)", paramsList)
                    Else
                        setSQLValue(DBHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`computerId`, `installState`, `customerId`, `groupId`, `hardwareId`, `endpointId`, `lastUpdated`) VALUES (@computerId, @installState, @customerId, @groupId, @hardwareId, @endpointId, NOW()) ON DUPLICATE KEY UPDATE `installState` = VALUES(installState), `customerId` = VALUES(`customerId`),`groupId` = VALUES(`groupId`), `hardwareId` = VALUES(`hardwareId`), `endpointId` = VALUES(`endpointId`), `lastUpdated` = VALUES(lastUpdated)", paramsList)
                    End If


                End If
            End If

            If Detect.InstallState = 0 Then
                ' The old endpoint ID is looked up before the row is nulled, so the detail delete
                ' after the upsert still targets that endpoint's rows. That delete runs whether or
                ' not the upsert is skipped.
                paramsList.Add(New QueryParameter("@endpointId", _getGZComputerIDByCWAComputerID(DBHost, computer.ComputerID)))
                If Not IntegrationStatusService.IsEndpointManagementRegistrationActive(DBHost)
                    ' With every new value Nothing, a change is seen only when the stored hardware
                    ' or endpoint ID is not blank.
                    If HasAssociationDetailsChanged(DBHost, computer.ComputerID, Nothing, Nothing, Nothing) Then
                        setSQLValue(DBHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`computerId`, `installState`, `customerId`, `groupId`, `hardwareId`, `endpointId`, `lastUpdated`, `lastModified`) VALUES (@computerId, @installState, null, null, null, null, NOW(), NOW()) ON DUPLICATE KEY UPDATE `installState` = VALUES(installState), `customerId` = VALUES(`customerId`), `groupId` = VALUES(`groupId`), `hardwareId` = VALUES(`hardwareId`), `endpointId` = VALUES(`endpointId`), `lastUpdated` = VALUES(lastUpdated), `lastModified` = VALUES(lastModified)", paramsList)
                    Else
                        setSQLValue(DBHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`computerId`, `installState`, `customerId`, `groupId`, `hardwareId`, `endpointId`, `lastUpdated`) VALUES (@computerId, @installState, null, null, null, null, NOW()) ON DUPLICATE KEY UPDATE `installState` = VALUES(installState), `customerId` = VALUES(`customerId`), `groupId` = VALUES(`groupId`), `hardwareId` = VALUES(`hardwareId`), `endpointId` = VALUES(`endpointId`), `lastUpdated` = VALUES(lastUpdated)", paramsList)
                    End If
                End If

                'clear any installed features available reported by GZ (Installed directly from GZ or the console.)
                setSQLValue(DBHost, "DELETE FROM `plugin_ixrotix_gz_computers_gzdetails` WHERE `endpointId` = @endpointId", paramsList)
            End If

        Catch ex As Exception
            ' This logs at DEBUG-ALL level and then reports to the computer, so a failure is never
            ' silent.
            LogEvent("DEBUG-ALL: " & ex.Message)
            Dim ComputerCommandService = New ComputerCommandService(DBHost)
            ComputerCommandService.SendErrorMessage("[Install] " & ex.Message.ToString(), CInt(computer.ComputerID))
        Finally
            LogEvent("DEBUG-ALL: FINISH Functions.UpdateInstallState")
            LogEvent("DEBUG: Finished Updating Installation State and EndpointID for ComputerID (" & computer.ComputerID & ")")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Blank and Nothing are treated alike on both sides before comparing. It returns True, False
    ''' or Nothing, and Nothing counts as false in an If.
    ''' </summary>
    Private Function HasAssociationDetailsChanged(DBHost As IControlCenter, computerId As Integer, newHardwareId As String, newInstallState As Integer?, newEndpointId As String)
        If String.IsNullOrWhiteSpace(newHardwareId) Then newHardwareId = Nothing
        If String.IsNullOrWhiteSpace(newEndpointId) Then newEndpointId = Nothing
        Dim queryParameters = New List(Of IQueryParameter)
        queryParameters.Add(New QueryParameter("@computerId", computerId))
        Dim result = Database.GetSQLDataSet(DBHost,
                                    "SELECT `hardwareId`,`endpointId`, `installState` FROM `plugin_ixrotix_gz_computers` WHERE computerId=@computerId",
                                    queryParameters)
        ' A computer with no stored row yields False, so its first insert takes the branch that
        ' leaves lastModified unset.
        If result Is Nothing OrElse result.Tables.Count = 0 OrElse result.Tables(0).Rows.Count = 0 Then Return False
        Dim row = result.Tables(0).Rows(0)
        Dim existingHardwareId = row.Field(Of String)("hardwareId")
        If String.IsNullOrWhiteSpace(existingHardwareId) Then existingHardwareId = Nothing
        Dim existingEndpointId = row.Field(Of String)("endpointId")
        If String.IsNullOrWhiteSpace(existingEndpointId) Then existingEndpointId = Nothing
        Dim existingInstallState = row.Field(Of Integer)("installState")
        ' For example, stored "abc"/"e1"/1 against new "ABC"/"e1"/2 matches the IDs after
        ' lowercasing, so the result depends only on the state, and here it is True.
        If existingHardwareId = newHardwareId?.ToLower() AndAlso
           existingEndpointId = newEndpointId Then
            If Not newInstallState.HasValue Then
                ' With no new state to compare and the IDs matching, Nothing is returned, which
                ' the callers' If treats as unchanged.
                Return Nothing
            Else
                Return existingInstallState <> newInstallState
            End If
        Else
            Return True
        End If
    End Function
End Module
