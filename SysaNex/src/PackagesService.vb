' Reads and writes the deployment package assigned to each client and location, along with the
' list of packages a client can choose from. Most public methods branch on
' IntegrationStatusService.IsRmmUnificationRegistrationActive. When it is active they call the
' client API under /api/packagemappings or /api/packages. Otherwise they use local plugin tables
' plus the BridaTix API, with the access URL and API key given to the constructor. Saving first
' reads the current mapping through GetPackageInfoByLocation, so a change can be audited before it
' is overwritten. CreateSyncWithPolicyPackage stands apart and only builds a package definition.
Imports System.Net.Http
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces

Public Class PackagesService
    Private ReadOnly _controlCenter As IControlCenter
    Private ReadOnly _accessUrl As String
    Private ReadOnly _apiKey As String

    Public Sub New(controlCenter As IControlCenter, accessUrl As String, apiKey As String)
        _controlCenter = controlCenter
        _accessUrl = accessUrl
        _apiKey = apiKey
    End Sub

    Public Function GetPackageMappings() As List(Of PackageMappingDto)
        Return ClientApiHttpClient.GetRequest(Of List(Of PackageMappingDto))(_controlCenter, $"/api/packagemappings", Nothing)
    End Function

    Public Sub SavePackageMapping(packageMapping As PackageMappingDto, Optional updateDeploymentSettings As Boolean = False)
        ' This must run before any write, because it compares the currently stored package against
        ' the new one and would see the new value if called afterwards.
        AuditPackageMappingUpdate(packageMapping)

        If IntegrationStatusService.IsRmmUnificationRegistrationActive(_controlCenter) Then
            Dim url = $"/api/packagemappings"
            ClientApiHttpClient.PostRequest(Of List(Of PackageMappingDto))(_controlCenter, url, New List(Of PackageMappingDto) From {packageMapping})

            ' With registration active, the deployment-type flags are still kept in the local
            ' table. PackageId is blanked on the caller's own DTO before the legacy upsert, so the
            ' local row stores the Workstations, Servers, MacOS and Linux flags with an empty
            ' package id, and the caller sees PackageId changed after the call.
            If updateDeploymentSettings Then
                packageMapping.PackageId = ""
                SavePackageMappingLegacy(packageMapping, updateDeploymentSettings)
            End If
        Else
            SavePackageMappingLegacy(packageMapping, updateDeploymentSettings)
        End If
    End Sub

    Public Sub RefreshPackageMappings(ssm As DevExpress.XtraSplashScreen.SplashScreenManager)
        ssm.SetWaitFormCaption("Please Wait")

        If IntegrationStatusService.IsRmmUnificationRegistrationActive(_controlCenter) Then
            ssm.SetWaitFormDescription("Refreshing Package Details")
            ClientApiHttpClient.PostRequest(Of Object)(_controlCenter, $"/api/packagemappings/refresh", Nothing, False)
        Else
            ssm.SetWaitFormDescription("Checking for New Locations") 'This first to ensure everything is up to date!
            NewLocationCheck(_controlCenter, _accessUrl, _apiKey, False)
            ssm.SetWaitFormDescription("Refreshing Package Details") 'This second to ensure it picks up location settings.
            _getPackageListCache(_controlCenter, _accessUrl, _apiKey)
        End If
    End Sub

    Public Function GetPackages(companyId As String) As List(Of PackageInfoDto)
        If IntegrationStatusService.IsRmmUnificationRegistrationActive(_controlCenter) Then
            Dim url = $"/api/packages?clientid={companyId}"
            Return ClientApiHttpClient.GetRequest(Of List(Of PackageInfoDto))(_controlCenter, url, Nothing)
        Else
            Return GetPackagesLegacy(companyId)
        End If
    End Function

    Public Function GetCurrentPackageIdForCompany(clientId As String) As String
        If IntegrationStatusService.IsRmmUnificationRegistrationActive(_controlCenter) Then
            Dim url = $"/api/packagemappings?clientid={clientId}"
            Dim packageMappings = ClientApiHttpClient.GetRequest(Of List(Of PackageMappingDto))(_controlCenter, url, Nothing)

            ' A company-wide mapping (RmmGroupId blank or "0") is preferred. Failing that, the
            ' first mapping whose RmmCompanyId equals the client id is used, which may be a
            ' location-specific one. Nothing is returned when neither exists.
            Dim packageMapping = packageMappings.
                Where(Function(pm) String.IsNullOrWhiteSpace(pm.RmmGroupId) OrElse pm.RmmGroupId = "0").
                FirstOrDefault()
            If packageMapping Is Nothing Then
                packageMapping = packageMappings.FirstOrDefault(Function(p) p.RmmCompanyId = clientId)
            End If

            Return packageMapping?.PackageId
        Else
            Return GetCurrentPackageIdLegacy(clientId, "")
        End If
    End Function

    Public Function GetCurrentPackageId(clientId As String, Optional locationId As String = "") As String
        If IntegrationStatusService.IsRmmUnificationRegistrationActive(_controlCenter) Then
            Dim url = $"/api/packagemappings?clientid={clientId}"
            Dim packageMappings = ClientApiHttpClient.GetRequest(Of List(Of PackageMappingDto))(_controlCenter, url, Nothing)

            ' An exact location match wins. Otherwise it falls back to the company-wide
            ' mapping, and Nothing comes back if the API returned none.
            Dim packageMapping = packageMappings.FirstOrDefault(Function(p) p.RmmGroupId = locationId)
            If packageMapping Is Nothing Then
                packageMapping = packageMappings.
                    Where(Function(pm) String.IsNullOrWhiteSpace(pm.RmmGroupId) OrElse pm.RmmGroupId = "0").
                    FirstOrDefault()
            End If

            Return packageMapping?.PackageId
        Else
            Return GetCurrentPackageIdLegacy(clientId, locationId)
        End If
    End Function

    Public Function GetPackageInfoByLocation(clientId As String, locationId As String) As PackageInfoDto
        If IntegrationStatusService.IsRmmUnificationRegistrationActive(_controlCenter) Then
            ' The API filters by both ids, and only the first returned mapping is used, with its
            ' id and name copied into a PackageInfoDto.
            Dim url = $"/api/packagemappings?clientId={clientId}&locationId={locationId}"
            Dim packageMapping = ClientApiHttpClient.GetRequest(Of List(Of PackageMappingDto))(_controlCenter, url, Nothing).
                    FirstOrDefault()
            If (Not packageMapping Is Nothing) Then
                Return New PackageInfoDto() With {.Id = packageMapping.PackageId, .Name = packageMapping.PackageName}
            Else
                Return Nothing
            End If
        Else
            ' The legacy path converts both ids with CInt, so they must be numeric strings here.
            Return GetPackageInfoByLocationIdLegacy(_controlCenter, CInt(clientId), CInt(locationId))
        End If
    End Function

    ''' <summary>
    ''' An entry is written only when a previous package is known and differs from the new one,
    ''' so first-time mappings and unchanged saves are not audited. An empty RmmGroupId is a
    ''' company-wide mapping and is audited under location 0 of its client.
    ''' </summary>
    Private Sub AuditPackageMappingUpdate(packageMapping As PackageMappingDto)
        Dim previousPackageMapping = GetPackageInfoByLocation(packageMapping.RmmCompanyId, packageMapping.RmmGroupId)

        If previousPackageMapping IsNot Nothing AndAlso previousPackageMapping.Id <> packageMapping.PackageId Then
            ' For a company-wide mapping no location is looked up; instead, a bare LocationInfo
            ' holding just the client id is passed to the audit.
            Dim location = If(String.IsNullOrWhiteSpace(packageMapping.RmmGroupId), New LocationInfo With {.ClientID = CInt(packageMapping.RmmCompanyId)}, _controlCenter.GetLocation(CInt(packageMapping.RmmGroupId)))
            auditFunctions.AuditUpdateDeploymentPackage(_controlCenter, location, previousPackageMapping.Name, packageMapping.PackageName)
        End If
    End Sub

    Private Sub SavePackageMappingLegacy(packageMapping As PackageMappingDto, Optional updateDeploymentTypes As Boolean = False)
        ' This is an upsert: a new row is inserted, and when it collides with an existing unique
        ' key only PackageID and lastUpdated are overwritten, so the deployment-type columns keep
        ' their stored values. lastUpdated is always taken from the server's UTC_TIMESTAMP().
        Dim val As String = "INSERT INTO `plugin_ixrotix_gz_deployment` (`ClientID`, `LocationID`, `PackageID`, `lastUpdated`) VALUES (@ClientID, @LocationID, @PackageID, UTC_TIMESTAMP()) ON DUPLICATE KEY UPDATE `PackageID` = VALUES(`PackageID`), `lastUpdated` = VALUES(`lastUpdated`)"
        Dim parameters As New List(Of IQueryParameter)
        parameters.Add(New QueryParameter("@PackageID", packageMapping.PackageId))
        parameters.Add(New QueryParameter("@ClientID", packageMapping.RmmCompanyId))
        parameters.Add(New QueryParameter("@LocationID", packageMapping.RmmGroupId))

        ' When requested, the four deployment-type values are bound as Int32, and the statement is
        ' replaced by one that inserts those columns and, on a key collision, also overwrites
        ' them.
        If updateDeploymentTypes Then
            parameters.Add(New QueryParameter("@Workstations", Convert.ToInt32(packageMapping.Workstations)))
            parameters.Add(New QueryParameter("@Servers", Convert.ToInt32(packageMapping.Servers)))
            parameters.Add(New QueryParameter("@MacOS", Convert.ToInt32(packageMapping.MacOS)))
            parameters.Add(New QueryParameter("@Linux", Convert.ToInt32(packageMapping.Linux)))

            val = "INSERT INTO `plugin_ixrotix_gz_deployment` (`ClientID`, `LocationID`, `PackageID`, `Workstations`, `Servers`, `MacOS`, `Linux`, `lastUpdated`) VALUES (@ClientID, @LocationID, @PackageID, @Workstations, @Servers, @MacOS, @Linux, UTC_TIMESTAMP()) ON DUPLICATE KEY UPDATE `PackageID` = VALUES(`PackageID`), `Workstations` = VALUES(`Workstations`), `Servers` = VALUES(`Servers`), `MacOS` = VALUES(`MacOS`), `Linux` = VALUES(`Linux`), `lastUpdated` = VALUES(`lastUpdated`)"
        End If

        setSQLValue(_controlCenter, val, parameters)
    End Sub

    Private Function GetPackagesLegacy(clientId As String) As List(Of PackageInfoDto)
        Dim parameters As New List(Of IQueryParameter)
        parameters.Add(New QueryParameter("@ClientID", clientId))
        ' The client's mapped GZCustomerID, passed through CStr, becomes the companyId for the
        ' package list request.
        Dim result = getSQLValue(_controlCenter, "SELECT GZCustomerID FROM plugin_ixrotix_gz_clientmapping WHERE ClientID = @ClientID", parameters)

        Dim packages As New List(Of PackageInfoDto)
        Dim packageListParams = New getPackagesList_Params With {.companyId = CStr(result)}
        Dim apiResponsePackageList As BridaTix_API_Response_getPackagesList = BridaTix_API.getPackagesList(_accessUrl, _apiKey, packageListParams)

        ' An error in the first response aborts the call before any paging starts, with its
        ' details as the exception message.
        If checkPropertyExists(apiResponsePackageList, "error") Then
            Throw New Exception(apiResponsePackageList.error.data.details)
        End If

        Dim pageNumber As Integer = 0

        ' The first response only supplies pagesCount. The loop then makes pagesCount requests,
        ' collecting the id and name of each item and setting the request page to one past the
        ' page the response reports; e.g. pagesCount 3 gives three requests inside the loop.
        While pageNumber < apiResponsePackageList.result.pagesCount
            apiResponsePackageList = BridaTix_API.getPackagesList(_accessUrl, _apiKey, packageListParams)

            For Each resultItem As getPackagesList_Items In apiResponsePackageList.result.items
                Dim pkg As New PackageInfoDto() With {.Id = resultItem.id, .Name = resultItem.name}
                packages.Add(pkg)
            Next

            pageNumber += 1
            packageListParams.page = apiResponsePackageList.result.page + 1
        End While

        Return packages
    End Function

    Private Function GetPackageInfoByLocationIdLegacy(DBHost As IDatabaseAccess, ClientID As Integer, LocationID As Integer) As PackageInfoDto
        Dim parameters As New List(Of IQueryParameter)
        Dim param = New QueryParameter() With {.Name = "@LocationID", .Data = CStr(LocationID)}
        parameters.Add(param)
        ' Takes the package recorded for this exact location. When there is none, MAX over no rows
        ' is NULL, and IFNULL falls back to the LocationID 0 row of the client that owns the
        ' location in Locations.
        Dim packageId = CStr(getSQLValue(DBHost, "SELECT IFNULL(MAX(`PackageID`), (SELECT `PackageID` FROM `plugin_ixrotix_gz_deployment` WHERE ClientID = (SELECT `ClientID` FROM `Locations` WHERE `LocationID` = @LocationID) AND LocationID = 0))  FROM `plugin_ixrotix_gz_deployment` d WHERE `LocationID` = @LocationID", parameters))

        parameters = New List(Of IQueryParameter)

        param = New QueryParameter() With {.Name = "@packageId", .Data = packageId}
        parameters.Add(param)
        ' MAX wrapped in COALESCE yields a single value, which falls back to 'Unknown' when no
        ' package row matches the id.
        Dim packageName = CStr(getSQLValue(DBHost, "SELECT COALESCE(MAX(Name),'Unknown') AS packageName FROM plugin_ixrotix_gz_packages  WHERE packageID = @packageId", parameters))

        Return New PackageInfoDto() With {.Id = packageId, .Name = packageName}
    End Function

    Private Function GetCurrentPackageIdLegacy(clientId As String, Optional locationId As String = "") As String
        Dim parameters As New List(Of IQueryParameter) From {
            New QueryParameter("@ClientID", clientId),
            New QueryParameter("@LocationID", locationId),
            New QueryParameter("@UserName", _controlCenter.GetUser(0).Name)
        }
        ' Results are limited to this client, and only when the user returned by GetUser(0) has a
        ' usersec row for it with computerid 0. With @LocationID empty the location-level package
        ' is forced to NULL, so the result is the client's LocationID 0 package. With a location
        ' given, that location's package is used, and the LocationID 0 package fills in when it
        ' has none.
        Dim val As String = "SELECT ifnull(IF(@LocationID = '', NULL, d.packageId), (SELECT sd.packageid FROM `plugin_ixrotix_gz_deployment` sd LEFT JOIN `plugin_ixrotix_gz_packages` sp ON (sd.PackageID = sp.packageid) WHERE sd.`ClientID` = c.`ClientID` and sd.`LocationID` = 0 )) as packageId FROM `Clients` c LEFT JOIN `locations` l ON (l.clientid = c.clientid) LEFT JOIN `plugin_ixrotix_gz_deployment` d ON (d.`locationid` = l.`locationid`) LEFT JOIN `plugin_ixrotix_gz_clientmapping` cm ON (c.clientID = cm.ClientID) LEFT JOIN `plugin_ixrotix_gz_packages` pkg ON (d.PackageID = pkg.packageid) JOIN `usersec` on (usersec.`clientid` = c.`clientid` and usersec.computerid = 0) JOIN `users` ON (users.`userid` = usersec.`UserID`) WHERE `users`.name = @UserName AND c.ClientID = @ClientID AND (@LocationID = '' OR l.LocationID = @LocationID) ORDER BY c.`name`, l.`name`"
        Return CStr(getSQLValue(_controlCenter, val, parameters))
    End Function

    Public Function CreateSyncWithPolicyPackage() As PackageDetails.Create
        ' Only the antimalware module is enabled (1); every other module is 0, competitor removal
        ' is switched on and the language is en_US.
        Return New PackageDetails.Create With {
            .modules = New PackageDetails.Definitions.Modules With {
                .antimalware = 1,
                .advancedAntiExploit = 0,
                .atc = 0,
                .contentControl = 0,
                .deviceControl = 0,
                .edrSensor = 0,
                .encryption = 0,
                .firewall = 0,
                .networkAttackDefense = 0,
                .patchManagement = 0,
                .powerUser = 0
            },
            .settings = New PackageDetails.Definitions.Settings.Create With {
                .removeCompetitors = 1,
                .uninstallPassword = ""
            },
            .roles = New PackageDetails.Definitions.Roles With {
                .exchange = 0
            },
            .language = "en_US"
        }
    End Function
End Class
