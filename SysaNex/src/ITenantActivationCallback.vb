' Applies a registration status pushed by an authenticated callback and records it in the plugin
' settings table. When the stored status is Enabled and the new one is Disabled, the tenant's
' client mappings, packages, deployments and default package are first fetched from the client API
' and written into the plugin tables. The status is then passed to PushConnectWiseDataService and
' saved as its integer value, and an inventory update check follows.
Imports LabTech.Interfaces
Imports System.Web
Imports LabTech

Public Class ITenantActivationCallback
    Implements ICallbackProcessor2

    ''' <summary>
    ''' Set by Initialize and used to build the push service; the SQL helpers use the host passed
    ''' into each call instead.
    ''' </summary>
    Private _aspHost As LabTech.Interfaces.IASPHost
    Private _callbackAuthorizationService As CallbackAuthorizationService

    ReadOnly Property CallbackProcessorNumber As Integer Implements ICallbackProcessor2.CallbackProcessorNumber
        Get
            Return 77455
        End Get
    End Property

    ReadOnly Property Name As String Implements ICallbackProcessor2.Name
        Get
            Return "IxrotixGZTenantActivationCallback"
        End Get
    End Property

    Sub Decommission() Implements ICallbackProcessor2.Decommission

    End Sub

    Sub Initialize(ByVal host As IASPHost) Implements ICallbackProcessor2.Initialize
        _aspHost = host
        _callbackAuthorizationService = New CallbackAuthorizationService(_aspHost)
    End Sub

    ''' <summary>
    ''' On success it sets status 200 and returns a confirmation. An exception is logged, sets
    ''' status 500, and the function returns Nothing. The Finally log runs in every case, including
    ''' the 401 return.
    ''' </summary>
    Function ProcessCallbackData2(callbackData As String, incomingRequest As HttpRequest, response As HttpResponse, host As IASPHost) As String Implements ICallbackProcessor2.ProcessCallbackData2
        LogEvent("DEBUG: Start ProcessCallbackData2", False)
        Try
            Dim authorizationError = _callbackAuthorizationService.Validate(incomingRequest.Headers)

            If authorizationError IsNot Nothing Then
                response.StatusCode = 401
                Return authorizationError
            End If

            LogEvent("DEBUG: Authorization is valid, changing tenant registration status", False)

            ' callbackData must be an IntegrationStatus member name or number; anything else
            ' throws into the Catch.
            Dim registrationStatus As IntegrationStatus = [Enum].Parse(GetType(IntegrationStatus), callbackData)

            ' The data transfer happens only on the Enabled-to-Disabled change; every other
            ' transition goes straight to registration.
            If IntegrationStatusService.GetRmmUnificationRegistrationStatus(host) = IntegrationStatus.Enabled AndAlso registrationStatus = IntegrationStatus.Disabled Then
                Dim _tenantDataTransfer As TenantDataTransferDto = ClientApiHttpClient.GetRequest(Of TenantDataTransferDto)(host, "/api/tenant/datatransfer", Nothing)
                StoreTransferedRMMIData(host, _tenantDataTransfer)
            End If

            Dim pushConnectWiseDataService = New PushConnectWiseDataService(_aspHost)
            pushConnectWiseDataService.RegisterTenant(registrationStatus)

            ' The status is stored as the enum's integer value rather than its name.
            Dim args = New List(Of IQueryParameter) From {
                        New QueryParameter("@integrationStatus", Convert.ToInt32(registrationStatus))
                    }

            setSQLValue(host, "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES ('RmmUnificationRegistrationStatus', @integrationStatus)", args)
            ' This runs only after the new status has been registered and stored.
            pushConnectWiseDataService.CheckForInventoryUpdates()

            LogEvent($"DEBUG: Tenant registered in {registrationStatus} mode", False)
            response.StatusCode = 200
            Return $"Tenant registered in {registrationStatus} mode"
        Catch exception As Exception
            LogEvent("ERROR: " & exception.Message, False)
            response.StatusCode = 500
        Finally
            LogEvent("DEBUG: FINISH ProcessCallbackData2", False)
        End Try
    End Function

    ''' <summary>
    ''' Replaces the local client mapping and package tables with the transferred data, then upserts
    ''' deployments and the default package. Any exception propagates to the Catch in
    ''' ProcessCallbackData2.
    ''' </summary>
    Private Sub StoreTransferedRMMIData(objHost As LabTech.Interfaces.IASPHost, tenantDataTransfer As TenantDataTransferDto)
        ' Truncating first means no earlier mapping or package row survives the transfer. The
        ' deployment table is not cleared, so its rows are only added or updated.
        setSQLValue(objHost, "TRUNCATE TABLE `plugin_ixrotix_gz_clientmapping`")
        setSQLValue(objHost, "TRUNCATE TABLE `plugin_ixrotix_gz_packages`")

        For Each mapping In tenantDataTransfer.ClientMappings
            ' CreateGroups is stored as 0 or 1, the package settings are encrypted with
            ' AesEncrypt, and LastUpdated uses the sortable "s" format yyyy-MM-ddTHH:mm:ss.
            Dim clientMappingArguments = New List(Of IQueryParameter) From {
                    New QueryParameter("@ClientID", mapping.ClientId),
                    New QueryParameter("@GZCustomerID", mapping.BridaTixId),
                    New QueryParameter("@CreateGroups", Convert.ToInt32(mapping.CreateGroups)),
                    New QueryParameter("@PackageSettings", AesEncrypt(objHost, mapping.PackageConfiguration)),
                    New QueryParameter("@LastUpdated", mapping.LastUpdated.ToString("s"))
            }
            LogEvent($"DEBUG-ALL: Package Settings for client {mapping.ClientId}: {mapping.PackageConfiguration}", False)

            ' After the truncate, a duplicate key can only come from the transfer itself, and then
            ' the later entry's values win.
            setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_clientmapping` (`ClientID`, `GZCustomerID`, `createGroups`, `PackageSettings`, `LastUpdated`) VALUES (@ClientID, @GZCustomerID, @CreateGroups, @PackageSettings, @LastUpdated) ON DUPLICATE KEY UPDATE `GZCustomerID` = VALUES(`GZCustomerID`), `PackageSettings` = VALUES(`PackageSettings`), `createGroups` = VALUES(`createGroups`), `LastUpdated` = VALUES(`LastUpdated`)", clientMappingArguments)
        Next

        For Each package In tenantDataTransfer.Packages
            Dim args = New List(Of IQueryParameter) From {
                    New QueryParameter("@packageId", package.PackageId),
                    New QueryParameter("@companyId", package.BridaTixClientId),
                    New QueryParameter("@name", package.PackageName)
            }

            setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_packages` (`packageId`, `companyId`, `name`) VALUES (@packageId, @companyId, @name) ON DUPLICATE KEY UPDATE `companyId` = VALUES(companyId), `name` = VALUES(name)", args)

            ' A package without a LocationId is recorded with location 0.
            args = New List(Of IQueryParameter) From {
                New QueryParameter("@LocationID", If(package.LocationId Is Nothing, 0, package.LocationId)),
                New QueryParameter("@PackageID", package.PackageId),
                New QueryParameter("@ClientID", package.ClientId)
            }

            ' On a duplicate key only PackageID and the timestamp change, and lastUpdated comes
            ' from the database clock in UTC.
            setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_deployment` (`ClientID`, `LocationID`, `PackageID`, `lastUpdated`) VALUES (@ClientID, @LocationID, @PackageID, UTC_TIMESTAMP()) ON DUPLICATE KEY UPDATE `PackageID` = VALUES(`PackageID`), `lastUpdated` = VALUES(`lastUpdated`)", args)
        Next

        ' The default package is normalized from the transferred defaults, passed through
        ' sanitizeParams, serialized, cleaned by cleanJson and encrypted before being stored under
        ' 'defaultPackage'.
        Dim package_internal_normalized = PackageDefaultsService.CreateDefaultPackage(tenantDataTransfer.PackageDefaults)
        Dim serializer = New Web.Script.Serialization.JavaScriptSerializer()
        Dim pack_str = AesEncrypt(objHost, cleanJson(serializer.Serialize(BridaTix_API.sanitizeParams(package_internal_normalized))))

        Dim arguments = New List(Of IQueryParameter) From {
            New QueryParameter("@defaultPackage", pack_str)
        }

        setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('defaultPackage', @defaultPackage) ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)", arguments)
    End Sub

    ''' <summary>
    ''' Legacy entry point that only logs and returns Nothing.
    ''' </summary>
    Function ProcessCallbackData(callbackData As String, incomingRequest As HttpRequest, host As IASPHost) As String Implements ICallbackProcessor.ProcessCallbackData
        LogEvent("DEBUG: Start ProcessCallbackData", False)
        Return Nothing
    End Function
End Class
