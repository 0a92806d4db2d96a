Imports System.Security.Cryptography
Imports System.Text
Imports LabTech.Interfaces

''' <summary>
''' Keeps authorization-service keys in plugin_ixrotix_gz_settings, each row AES-encrypted.
''' Re-enrols when a key or the console-key hash is missing or differs.
''' </summary>
Public Module AuthService_Functions

    ''' <summary>
    ''' Shared by both token functions, so only one enrolment runs at a time across the two tenant
    ''' kinds.
    ''' </summary>
    Private LockObject As New Object

    ''' <summary>
    ''' Returns Nothing when the row is absent; otherwise returns the decrypted value.
    ''' </summary>
    Public Function getAuthApiKey1(DBHost As LabTech.Interfaces.IControlCenter) As String
        Dim tvalue As String = getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'AUTHAPIKEY1'")
        If (tvalue Is Nothing) Then
            Return Nothing
        Else
            Return AesDecrypt(DBHost, tvalue)
        End If
    End Function

    Public Function getAuthApiKey2(DBHost As LabTech.Interfaces.IControlCenter) As String
        Dim tvalue As String = getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'AUTHAPIKEY2'")
        If (tvalue Is Nothing) Then
            Return Nothing
        Else
            Return AesDecrypt(DBHost, tvalue)
        End If
    End Function

    Public Function getAuthEndpointOpsApiKey1(DBHost As LabTech.Interfaces.IControlCenter) As String
        Dim tvalue As String = getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'AUTHENDPOINTOPSAPIKEY1'")
        If (tvalue Is Nothing) Then
            Return Nothing
        Else
            Return AesDecrypt(DBHost, tvalue)
        End If
    End Function

    Public Function getAuthEndpointOpsApiKey2(DBHost As LabTech.Interfaces.IControlCenter) As String
        Dim tvalue As String = getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'AUTHENDPOINTOPSAPIKEY2'")
        If (tvalue Is Nothing) Then
            Return Nothing
        Else
            Return AesDecrypt(DBHost, tvalue)
        End If
    End Function

    Public Function getAuthGZApiKeyHash(DBHost As LabTech.Interfaces.IControlCenter, Optional name As String = "AUTHGZAPIKEYHASH") As String
        Dim tvalue As String = getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = @name", New List(Of IQueryParameter) From {New QueryParameter("@name", name)})
        If (tvalue Is Nothing) Then
            Return Nothing
        Else
            Return AesDecrypt(DBHost, tvalue)
        End If
    End Function

    ''' <summary>
    ''' Hex of the SHA-256 over the UTF-8 text. The 32 bytes always become 64 uppercase characters,
    ''' so comparison with the stored hash depends on that case. Nothing as input throws.
    ''' </summary>
    Public Function GetHash(data As String) As String

        ' Create a SHA256   
        Using sha256 As SHA256 = SHA256.Create()
            ' ComputeHash - returns byte array  
            Dim bytes As Byte() = sha256.ComputeHash(Encoding.UTF8.GetBytes(data))

            ' Convert byte array to a string   
            Dim builder As New StringBuilder()
            For i As Integer = 0 To bytes.Length - 1
                ' "X2" pads each byte to two digits, so 0x0A becomes "0A" and the length stays
                ' fixed.
                builder.Append(bytes(i).ToString("X2"))
            Next i
            Return builder.ToString()

        End Using

    End Function


    ''' <summary>
    ''' Enrols and verifies the site under the lock if needed, then requests a 120-minute token. Any
    ''' failure is logged and rethrown.
    ''' </summary>
    Public Function getAuthTokenForStub(DBHost As LabTech.Interfaces.IControlCenter, permissions As List(Of String), Optional identifierRequests As List(Of IdentifierRequest) = Nothing) As AuthService_API_Response_AuthToken
        Try
            LogEvent("DEBUG: GetAuthToken")

            Dim gzApiKey As String = _getAPIKEY(DBHost)
            Dim gzServer As String = _getAPIACCESSURL(DBHost)
            Dim authApiKey1 = getAuthApiKey1(DBHost) ' Key used to access the Auth Server
            Dim gzApiKeyHashed = getAuthGZApiKeyHash(DBHost) ' Hash of the API Key used to create the Auth Server API Key

            ' Compared against the stored hash to detect that the console key has changed since
            ' enrolment.
            Dim gzApiKeyHash = GetHash(gzApiKey)
            Dim authServerUrl As String = _getAuthServerUrl(DBHost)

            Dim pushsettingsrepository = New PushSettingsRepository(DBHost)
            Dim alertsrepository = New AlertsConfigurationService(DBHost, pushsettingsrepository)
            Dim callbackservice = New CallbackService(DBHost, alertsrepository)

            ' Create a new Auth Service Stub API Key if the key is no longer included or the key has changed (or the hash is missing).
            If authApiKey1 Is Nothing Or gzApiKeyHashed Is Nothing Or gzApiKeyHashed <> gzApiKeyHash Then

                ' Enrolment, site verification and key storage run as one serialized block.
                SyncLock (LockObject)

                    ' Perform the auto-registration procedure to get an API key.
                    Dim serverAddress As String = _getServerAddress(DBHost)

                    ' Enrols under the default tenant name "AuthServiceTenant", using the server
                    ' address.
                    Dim apikeys = EnrollTenant(DBHost, gzApiKey, gzServer, authServerUrl, serverAddress)

                    ' Do not forget to validate the site for the redirect URI.
                    VerifySite(DBHost, apikeys.primarykey, serverAddress)

                    ' Save the API Keys.
                    Dim queryParameters As New List(Of IQueryParameter) From
                        {
                            New QueryParameter With {
                                .Name = "@apikey1",
                                .Data = AesEncrypt(DBHost, apikeys.primarykey)
                            },
                            New QueryParameter With {
                                .Name = "@apikey2",
                                .Data = AesEncrypt(DBHost, apikeys.secondarykey)
                            },
                            New QueryParameter With {
                                .Name = "@gzapikeyhash",
                                .Data = AesEncrypt(DBHost, gzApiKeyHash)
                            }
                    }

                    ' Upsert on name, so re-enrolment overwrites earlier keys.
                    setSQLValue(DBHost, "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('AUTHAPIKEY1', @apikey1), ('AUTHAPIKEY2', @apikey2), ('AUTHGZAPIKEYHASH', @gzapikeyhash) ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)",
                                queryParameters)

                    ' Read back through the decrypt path, so the token request uses the value as
                    ' stored.
                    authApiKey1 = getAuthApiKey1(DBHost)

                End SyncLock
            End If

            ' 120 minutes until the token expires.
            ' Return the authentication token.
            Dim aToken = getAuthToken(authServerUrl, authApiKey1, permissions, identifierRequests)
            ' Callers get either a token or an exception, never Nothing.
            If (aToken Is Nothing) Then
                Throw New Exception("Acquire new token failed!")
            End If
            Return aToken
        Catch ex As Exception
            LogEvent("DEBUG: Exception in getAuthToken")
            LogEvent("DEBUG: " & ex.Message)
            Throw ex
        Finally
            LogEvent("DEBUG: END GetAuthToken")
        End Try
    End Function

    ''' <summary>
    ''' Same flow as getAuthTokenForStub, but for the endpoint-operations tenant, with its own key
    ''' rows and a 24-hour token.
    ''' </summary>
    Public Function getEndpointOperationsAuthorizationToken(DBHost As LabTech.Interfaces.IControlCenter, permissions As List(Of String), Optional identifierRequests As List(Of IdentifierRequest) = Nothing) As AuthService_API_Response_AuthToken
        Try
            LogEvent("DEBUG: GetOpsAuthToken")

            Dim gzApiKey As String = _getAPIKEY(DBHost)
            Dim gzServer As String = _getAPIACCESSURL(DBHost)
            Dim authApiKey1 = getAuthEndpointOpsApiKey1(DBHost) ' Key used to access the Auth Server
            ' The hash has its own row, so a re-enrolment of the stub tenant does not hide a key
            ' change from this one.
            Dim gzApiKeyHashed = getAuthGZApiKeyHash(DBHost, "AUTHENDPOINTOPSGZAPIKEYHASH") ' Hash of the API Key used to create the Auth Server API Key

            Dim gzApiKeyHash = GetHash(gzApiKey)
            Dim authServerUrl As String = _getAuthServerUrl(DBHost)

            Dim pushsettingsrepository = New PushSettingsRepository(DBHost)
            Dim alertsrepository = New AlertsConfigurationService(DBHost, pushsettingsrepository)
            Dim callbackService = New CallbackService(DBHost, alertsrepository)

            ' Create a new Auth Service Stub API Key if the key is no longer included or the key has changed (or the hash is missing).
            If authApiKey1 Is Nothing Or gzApiKeyHashed Is Nothing Or gzApiKeyHashed <> gzApiKeyHash Then

                SyncLock (LockObject)

                    ' Perform the auto-registration procedure to get an API key.
                    Dim serverAddress = callbackService.GetCallbackUrl()
                    ' Replace is case-sensitive, so a differently cased callback path is left in
                    ' the address.
                    serverAddress = serverAddress.Replace("/Labtech/callback.aspx", String.Empty)
                    ' This tenant name selects a different settings row for the tenant type sent
                    ' on enrolment.
                    Dim apikeys = EnrollTenant(DBHost, gzApiKey, gzServer, authServerUrl, serverAddress, "AuthServiceEndpointOpsTenant")

                    ' Do not forget to validate the site for the redirect URI.
                    VerifySite(DBHost, apikeys.primarykey, serverAddress)

                    ' Save the API Keys.
                    Dim queryParameters As New List(Of IQueryParameter) From
                        {
                            New QueryParameter With {
                                .Name = "@endpointopsapikey1",
                                .Data = AesEncrypt(DBHost, apikeys.primarykey)
                            },
                            New QueryParameter With {
                                .Name = "@endpointopsapikey2",
                                .Data = AesEncrypt(DBHost, apikeys.secondarykey)
                            },
                            New QueryParameter With {
                                .Name = "@gzapikeyhash",
                                .Data = AesEncrypt(DBHost, gzApiKeyHash)
                            }
                    }

                    ' Upserts the ops keys together with the console-key hash they were enrolled with.
                    setSQLValue(DBHost, "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('AUTHENDPOINTOPSAPIKEY1', @endpointopsapikey1), ('AUTHENDPOINTOPSAPIKEY2', @endpointopsapikey2), ('AUTHENDPOINTOPSGZAPIKEYHASH', @gzapikeyhash) ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)",
                                queryParameters)

                    authApiKey1 = getAuthEndpointOpsApiKey1(DBHost)

                End SyncLock
            End If

            ' 24 hours until the token expires.
            ' Return the authentication token.
            Dim aToken = getAuthToken(authServerUrl, authApiKey1, permissions, identifierRequests, 24 * 60)
            ' Callers get either a token or an exception, never Nothing.
            If aToken Is Nothing Then
                Throw New Exception("Acquire new token failed!")
            End If
            Return aToken
        Catch ex As Exception
            LogEvent("DEBUG: Exception in getOpsAuthToken")
            LogEvent("DEBUG: " & ex.Message)
            Throw ex
        Finally
            LogEvent("DEBUG: END GetOpsAuthToken")
        End Try
    End Function

    ''' <summary>
    ''' Reads the tenant type from the settings row named by authServiceTenantName and enrols with
    ''' it. Throws if the response deserializes to Nothing.
    ''' </summary>
    Public Function EnrollTenant(DBHost As LabTech.Interfaces.IControlCenter, gzApiKey As String, gzServer As String, authServerUrl As String, serverAddress As String, Optional authServiceTenantName As String = "AuthServiceTenant") As AuthService_API_Response_ApiKeys
        LogEvent("DEBUG-ALL: AuthServiceTenant name:" & authServiceTenantName)

        Dim tenantNameParameters As New List(Of IQueryParameter) From
                        {
                            New QueryParameter("@TenantName", authServiceTenantName)
                        }
        ' The looked-up value is passed unchanged as the enrolment type field.
        Dim authServiceTenantType = getSQLValue(
            DBHost,
            "SELECT `value` FROM `plugin_ixrotix_gz_settings` WHERE `name` = @TenantName",
            tenantNameParameters
        )

        ' Send the JSON request to the authservice.
        Dim apikeys = AuthService_API.selfEnrolment(authServerUrl, gzServer, gzApiKey, serverAddress, authServiceTenantType)

        If (apikeys Is Nothing) Then
            Throw New Exception("Auth service self enrolment has failed!")
        End If

        Return apikeys

    End Function


    Public Function VerifySite(DBHost As LabTech.Interfaces.IControlCenter, authApiKey As String, site As String)
        ' Perform site verification.
        Dim authServerUrl = _getAuthServerUrl(DBHost)

        ' The code is stored in SiteVerificationCode before SiteVerification is called, so the row
        ' is current when verification is requested.
        Dim code = AuthService_API.SiteVerificationCode(authServerUrl, authApiKey, site).code

        ' Save the verification code.
        Dim queryParameters As New List(Of IQueryParameter) From
                        {
                            New QueryParameter("@Code", code)
                        }
        setSQLValue(
            DBHost,
            "INSERT INTO `plugin_ixrotix_gz_settings`(`name`,`value`) VALUES ('SiteVerificationCode', @Code) ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)",
            queryParameters
        )
        ' site must not end with "/", or the verification URL gets a double slash before Labtech.
        AuthService_API.SiteVerification(authServerUrl, authApiKey, site, site & "/Labtech/callback.aspx?PluginID=" & 75457 & "&PluginData=none")

        Return Nothing
    End Function

    ''' <summary>
    ''' The success line is logged only if DeleteAuthTenant returns. A failed delete throws before
    ''' reaching it.
    ''' </summary>
    Public Sub DeleteTenantFromAuthService(DBHost As LabTech.Interfaces.IControlCenter, authApiKey As String)
        DeleteAuthTenant(_getAuthServerUrl(DBHost), authApiKey)
        LogEvent("DEBUG-ALL: Tenant deleted successfully from AuthService")
    End Sub

End Module
