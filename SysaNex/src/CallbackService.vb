' Finds the callback URL in the plugin_ixrotix_gz_settings table, falling back to push-event
' settings, the alerts configuration or the server's FQDN, and stores what it resolves.
' ValidateCallbackUrl checks the URL's shape with a regex and asks a verify-connection endpoint
' whether its host is reachable. It also reports whether that host differs from the stored one.
' UpdateCallbackUrl sends the URL to the tenant API. When the caller says the URL changed, it
' first removes the old auth-service tenants and keys, then enrolls again and stores the new
' encrypted key pair. All persisted state lives in rows of that table, keyed by name.
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports LabTech.Interfaces
Imports Newtonsoft.Json

''' <summary>
''' Resolves, validates and re-registers the callback URL kept in plugin_ixrotix_gz_settings.
''' </summary>
Public Class CallbackService
    Private ReadOnly _controlCenter As IControlCenter
    ''' <summary>
    ''' Used only by GetCallbackUrl, and only when unification registration is active.
    ''' </summary>
    Private ReadOnly _alertsConfigurationService As AlertsConfigurationService

    Public Sub New(controlCenter As IControlCenter, alertsConfigurationService As AlertsConfigurationService)
        _controlCenter = controlCenter
        _alertsConfigurationService = alertsConfigurationService
    End Sub

    Public Function ValidateCallbackUrl(Optional callbackUrl As String = Nothing) As ValidationCallbackUrlResult
        ' Passing Nothing resolves the URL through GetCallbackUrl, which stores it if no row
        ' exists; the later HasCallbackUrlChanged read then finds that same host and yields 0, not
        ' -1.
        Dim url = If(callbackUrl, GetCallbackUrl())

        Dim urlIsValid = IsCallbackUrlValid(url)
        ' A URL with the wrong shape returns early with only ErrorMessage set, so no host is
        ' parsed and no network call is made.
        If Not urlIsValid Then
            Return New ValidationCallbackUrlResult With {
                .ErrorMessage = $"Callback URL is not valid!{Environment.NewLine}"
            }
        End If

        Dim callbackUrlAsUri = New Uri(url)
        Dim callbackUrlHost = $"https://{callbackUrlAsUri.Host}"

        ' The change check runs before reachability, but its result is returned only when the host
        ' is reachable.
        Dim urlHasChanged = HasCallbackUrlChanged(callbackUrlAsUri.Host)
        Dim urlIsReachable = IsCallbackUrlReachable(callbackUrlHost)
        If Not urlIsReachable Then
            Return New ValidationCallbackUrlResult With {
                .ErrorMessage = $"A publicly accessible callback URL that must accept inbound connections is mandatory.{Environment.NewLine}"
            }
        End If

        ' Both checks have passed by this point, so the If expression evaluates to True for
        ' IsValid.
        Return New ValidationCallbackUrlResult With {.HasChanged = urlHasChanged,
            .CallbackUrlHost = callbackUrlHost, .IsValid = If(Not urlIsValid, False, urlIsReachable)}
    End Function

    Public Function GetCallbackUrl() As String
        ' A stored row wins outright: nothing is queried remotely and nothing is written back.
        Dim callbackUrl = getSQLValue(_controlCenter, "Select `value` FROM `plugin_ixrotix_gz_settings` WHERE `name` = 'CallbackUrl'", Nothing)
        If callbackUrl IsNot Nothing Then
            Return callbackUrl
        End If

        LogEvent("DEBUG-ALL: Getting the callback URL from Push Events", False, Nothing)

        ' Without active unification registration the URL comes from the push-event settings API;
        ' otherwise it comes from the alerts configuration. In both cases the fixed
        ' PluginID/PluginData query suffix is stripped.
        If IntegrationStatusService.IsRmmUnificationRegistrationActive(_controlCenter) = False Then
            Try
                Dim PushEventSettings As BridaTix_API_Response_getPushEventSettings = BridaTix_API.getPushEventSettings(_getAPIACCESSURL(_controlCenter), _getAPIKEY(_controlCenter))
                If PushEventSettings.error Is Nothing Then
                    callbackUrl = If(PushEventSettings.result.serviceSettings?.url IsNot Nothing, Replace(PushEventSettings.result.serviceSettings?.url, "?PluginID=76456&PluginData=PushEvent", String.Empty), Nothing)
                End If
            Catch ex As Exception
                LogEvent($"DEBUG: {ex.Message}", False, Nothing)
            End Try
        Else
            Dim alerts = _alertsConfigurationService.GetAlertsConfiguration()
            callbackUrl = If(alerts.PushEvents?.CallbackUrl IsNot Nothing, Replace(alerts.PushEvents?.CallbackUrl, "?PluginID=76456&PluginData=PushEvent", String.Empty), Nothing)
        End If

        ' The last fallback appends the same callback path that IsCallbackUrlValid requires at the
        ' end of a URL.
        If callbackUrl Is Nothing Then
            LogEvent("DEBUG-ALL: Getting FQDN", False, Nothing)
            callbackUrl = $"{GetFQDN(_controlCenter)}/Labtech/callback.aspx"
        End If

        ' Store the new callback URL in the database
        Dim parameters As List(Of IQueryParameter) = New List(Of IQueryParameter) From {
            New QueryParameter() With {.Name = "@CallbackUrl", .Data = callbackUrl},
            New QueryParameter() With {.Name = "@CallbackUrlValidated", .Data = "True"}
        }
        ' Both rows go in one statement, and a row with an existing key is updated instead of
        ' added. CallbackUrlValidated is set to True here without ValidateCallbackUrl being run.
        setSQLValue(_controlCenter, "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('CallbackUrl', @CallbackUrl), ('CallbackUrlValidated', @CallbackUrlValidated) ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)", parameters)

        Return callbackUrl
    End Function

    Public Sub UpdateCallbackUrl(callbackUrl As String, authServiceUrl As String, gzApiKey As String, gzServerAddress As String, hasCallbackUrlNewValue As Boolean)

        LogEvent("DEBUG-ALL: Start UpdateCallbackUrl", False, Nothing)

        ' Status -1 skips the tenant PATCH; any other registration status sends the URL as
        ' ServerAddress.
        If IntegrationStatusService.GetRmmUnificationRegistrationStatus(_controlCenter) <> -1 Then
            ClientApiHttpClient.PatchRequest(_controlCenter, "/api/tenant", New TenantPatchDto() With {
                .ServerAddress = callbackUrl
            })
        End If

        ' The old keys are read before their rows are deleted, because DeleteTenantFromAuthService
        ' needs them and they cannot be read once the rows are gone.
        If hasCallbackUrlNewValue Then
            ' delete on auth service all reference of the previous Callback URL
            Dim oldApiKey1 As String = getAuthApiKey1(_controlCenter)
            DeleteTenantFromAuthService(_controlCenter, oldApiKey1)
            Dim oldAuthEndpointOpsApiKey1 As String = getAuthEndpointOpsApiKey1(_controlCenter)
            DeleteTenantFromAuthService(_controlCenter, oldAuthEndpointOpsApiKey1)

            ClientApiHttpClient.InvalidateAuthToken()

            ' Both the AUTHAPIKEY pair and the AUTHENDPOINTOPSAPIKEY pair are removed, but only
            ' the AUTHAPIKEY pair is written again below.
            setSQLValue(_controlCenter, "DELETE from `plugin_ixrotix_gz_settings` where `name` in ('AUTHAPIKEY1', 'AUTHAPIKEY2')", Nothing)
            setSQLValue(_controlCenter, "DELETE from `plugin_ixrotix_gz_settings` where `name` in ('AUTHENDPOINTOPSAPIKEY1', 'AUTHENDPOINTOPSAPIKEY2')", Nothing)
        End If

        ' Enrollment runs whether or not the URL changed. Its primary key verifies the site at the
        ' callback URL before any key is stored.
        Dim apiKeys = EnrollTenant(_controlCenter, gzApiKey, gzServerAddress, authServiceUrl, callbackUrl, "AuthServiceTenant")
        VerifySite(_controlCenter, apiKeys.primarykey, callbackUrl)

        ' Store the new callback URL in the database
        Dim parameters As List(Of IQueryParameter) = New List(Of IQueryParameter) From {
            New QueryParameter() With {.Name = "@apikey1", .Data = AesEncrypt(_controlCenter, apiKeys.primarykey)},
            New QueryParameter() With {.Name = "@apikey2", .Data = AesEncrypt(_controlCenter, apiKeys.secondarykey)}
        }
        ' The keys are stored AES-encrypted, using the same upsert pattern as GetCallbackUrl.
        setSQLValue(_controlCenter, "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('AUTHAPIKEY1', @apikey1), ('AUTHAPIKEY2', @apikey2) ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)", parameters)

        LogEvent("DEBUG-ALL: Finish UpdateCallbackUrl", False, Nothing)
    End Sub

    Private Function IsCallbackUrlValid(callbackUrl As String) As Boolean
        LogEvent("DEBUG-ALL: Start IsCallbackUrlValid", False, Nothing)

        Dim regex As New Regex("^(https://)([\w-]+\.)+[\w-]+.*(/Labtech/callback.aspx)$", RegexOptions.IgnoreCase)
        Dim match As Match = regex.Match(callbackUrl)
        Return match.Success
    End Function

    Private Function IsCallbackUrlReachable(callbackUrl As String) As Boolean
        LogEvent("DEBUG-ALL: Start IsCallbackUrlReachable", False, Nothing)

        Try
            Dim serverAddress = _getCWStubUrl(_controlCenter) + "/api/verifyconnection"

            ' The host goes into the query string as is, without URL encoding; the answer comes
            ' from the verify-connection endpoint under the stub URL.
            Using request As New HttpRequestMessage(HttpMethod.Get, $"{serverAddress}?callbackUrl={callbackUrl}")
                Using httpClient As New HttpClient()
                    Using response As HttpResponseMessage = httpClient.SendAsync(request).ConfigureAwait(continueOnCapturedContext:=False).GetAwaiter().GetResult()
                        Dim responseAsString As String = response.Content.ReadAsStringAsync().ConfigureAwait(continueOnCapturedContext:=False).GetAwaiter().GetResult()

                        ' The body is read before the status check. A non-success status makes
                        ' this throw HttpRequestException, which the catch turns into False.
                        response.EnsureSuccessStatusCode()

                        ' The body is parsed as JSON and converted with CBool, so a body of true
                        ' gives True. Other exception types, such as from a body that cannot be
                        ' parsed or converted, are not caught here.
                        Return CBool(JsonConvert.DeserializeObject(responseAsString))
                    End Using
                End Using
            End Using
        Catch ex As HttpRequestException
            LogEvent($"DEBUG: Exception in IsCallbackUrlReachable: {ex.Message}", False, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns -1 when nothing is stored, 1 when the stored URL's host differs from the given host,
    ''' and 0 when they match. The argument is a bare host, not a URL.
    ''' </summary>
    Private Function HasCallbackUrlChanged(newCallbackUrl As String) As Integer
        LogEvent("DEBUG-ALL: Start HasCallbackUrlChanged", False, Nothing)

        Dim currentCallbackUrl = getSQLValue(_controlCenter, "SELECT `value` FROM `plugin_ixrotix_gz_settings` WHERE `name` = 'CallbackUrl'", Nothing)
        If currentCallbackUrl Is Nothing Then
            Return -1
        End If

        ' Only hosts are compared, so a change to just the path or scheme yields 0.
        Dim currentUri = New Uri(currentCallbackUrl)
        Return If(currentUri.Host <> newCallbackUrl, 1, 0)
    End Function
End Class
