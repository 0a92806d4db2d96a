' Sends JSON requests to a stub service whose base URL comes from the host, and attaches a
' registration-id header and auth-server token headers to every call. Each public method builds
' the absolute URI from that base plus a relative path and serializes the payload with Json.NET.
' It then hands the message to SendAsync, which adds the tokens, sends synchronously and returns
' the raw body text, or Nothing on 404. Tokens come from GetAuthToken, which caches one per host
' user id for 29 minutes in a shared dictionary guarded by one lock. A 401 reply triggers a single
' resend with a freshly fetched token.
Imports System.Collections.Concurrent
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports LabTech.Interfaces
Imports Newtonsoft.Json

Friend NotInheritable Class CWManageApiHttpClient
    ''' <summary>
    ''' One lock serializes token fetches for every user id, so two threads that both find a stale
    ''' entry make only one fetch between them.
    ''' </summary>
    Private Shared ReadOnly _lockObject As Object = New Object

    ''' <summary>
    ''' Maps the id from GetUserId to the last token fetched for it and that token's local expiry
    ''' time. It is shared by all callers in the process.
    ''' </summary>
    Private Shared ReadOnly _tokensCache As ConcurrentDictionary(Of Integer, AuthTokenInfo) =
            New ConcurrentDictionary(Of Integer, AuthTokenInfo)

    ''' <summary>
    ''' Deserializes the response body into T, so the request payload type can differ from the
    ''' result type. Any failure, including a non-success status raised in SendAsync, is logged by
    ''' message and rethrown with its stack intact.
    ''' </summary>
    Public Shared Function PostRequest(Of T)(objHost As IControlCenter, relativePath As String,
                                             data As Object) As T

        Dim cwStubUri As String = GetCWStubUri(objHost)
        Dim requestUri As String = cwStubUri + relativePath

        ' The registration id is read from the host on each call and is not stored in this class.
        Dim headers = New Dictionary(Of String, String) From {
                {
                    "X-RegistrationId", CStr(_getManageRegistrationId(objHost))
                }
            }

        Try
            Using requestMessage As HttpRequestMessage = New HttpRequestMessage(HttpMethod.Post, requestUri)
                Dim content As StringContent =
                        New StringContent(JsonConvert.SerializeObject(data),
                                          Encoding.UTF8,
                                          "application/json")
                requestMessage.Content = content

                Return JsonConvert.DeserializeObject(Of T)(CStr(SendAsync(objHost, requestMessage, data, headers)))
            End Using
        Catch ex As Exception
            LogDebugEvent(ex.Message)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works like the returning overload but discards the response body, so a 404 passes silently
    ''' while other failures are logged and rethrown.
    ''' </summary>
    Public Shared Sub PostRequest(Of T)(objHost As IControlCenter, relativePath As String, data As T)
        Dim cwStubUri As String = GetCWStubUri(objHost)
        Dim requestUri As String = cwStubUri + relativePath

        Dim headers = New Dictionary(Of String, String) From {
                {
                    "X-RegistrationId", CStr(_getManageRegistrationId(objHost))
                }
            }

        Try
            Using requestMessage As HttpRequestMessage = New HttpRequestMessage(HttpMethod.Post, requestUri)
                Dim content As StringContent =
                        New StringContent(JsonConvert.SerializeObject(data),
                                          Encoding.UTF8,
                                          "application/json")
                requestMessage.Content = content

                SendAsync(objHost, requestMessage, data, headers)
            End Using
        Catch ex As Exception
            LogDebugEvent(ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' PUT counterpart of the non-returning POST, with the same handling of 404 and other failures.
    ''' </summary>
    Public Shared Sub PutRequest(Of T)(objHost As IControlCenter, relativePath As String, data As T)
        Dim cwStubUri As String = GetCWStubUri(objHost)
        Dim requestUri As String = cwStubUri + relativePath

        Dim headers = New Dictionary(Of String, String) From {
                {
                    "X-RegistrationId", CStr(_getManageRegistrationId(objHost))
                }
            }

        Try
            Using requestMessage As HttpRequestMessage = New HttpRequestMessage(HttpMethod.Put, requestUri)
                Dim content As StringContent =
                        New StringContent(JsonConvert.SerializeObject(data), Encoding.UTF8, "application/json")
                requestMessage.Content = content

                SendAsync(objHost, requestMessage, data, headers)
            End Using
        Catch ex As Exception
            LogDebugEvent(ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other methods, this one logs the full exception text, including the stack trace,
    ''' rather than just the message.
    ''' </summary>
    Public Shared Function PutRequest(Of T)(objHost As IControlCenter, relativePath As String,
                                            data As Object) As T

        Dim cwStubUri As String = GetCWStubUri(objHost)
        Dim requestUri As String = cwStubUri + relativePath

        Dim headers = New Dictionary(Of String, String) From {
                {
                    "X-RegistrationId", CStr(_getManageRegistrationId(objHost))
                }
            }

        Try
            Using requestMessage As HttpRequestMessage = New HttpRequestMessage(HttpMethod.Put, requestUri)
                Dim content As StringContent =
                        New StringContent(JsonConvert.SerializeObject(data),
                                          Encoding.UTF8,
                                          "application/json")
                requestMessage.Content = content

                Return JsonConvert.DeserializeObject(Of T)(CStr(SendAsync(objHost, requestMessage, data, headers)))
            End Using
        Catch ex As Exception
            LogDebugEvent(ex.ToString)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This is the only method that accepts extra headers and a query string. queryParameters is
    ''' appended verbatim after '?', so "a=1&amp;b=2" produces base+path+"?a=1&amp;b=2" and must
    ''' already be URL-encoded.
    ''' </summary>
    Public Shared Function GetRequest(Of T)(objHost As IControlCenter, relativePath As String,
                                            Optional queryParameters As String = Nothing,
                                            Optional headers As Dictionary(Of String, String) = Nothing) As T
        Dim cwStubUri As String = GetCWStubUri(objHost)
        Dim requestUri As String = cwStubUri + relativePath

        If headers Is Nothing Then
            headers = New Dictionary(Of String, String)
        End If
        ' Dictionary.Add throws ArgumentException if this key is already present. The caller's own
        ' dictionary also gains the entry, so callers must pass a fresh dictionary on each call.
        headers.Add("X-RegistrationId", CStr(_getManageRegistrationId(objHost)))

        Using requestMessage As HttpRequestMessage =
                    New HttpRequestMessage(HttpMethod.Get,
                                           If(queryParameters Is Nothing, requestUri,
                                              $"{requestUri}?{queryParameters}"))

            Dim response As Object = SendAsync(objHost, requestMessage, Nothing, headers)

            ' SendAsync returns Nothing for a 404, so the caller gets Nothing, the default of T,
            ' instead of an exception.
            If response Is Nothing Then
                Return Nothing
            End If

            Return JsonConvert.DeserializeObject(Of T)(CStr(response))
        End Using
    End Function

    ''' <summary>
    ''' Returns the ID of the user the host gives for 0, or 0 when there is none. That value keys
    ''' the token cache and is sent as the userId identifier.
    ''' </summary>
    Private Shared Function GetUserId(objHost As IControlCenter) As Integer
        Dim user As UserInfo = objHost.GetUser(0)
        If user IsNot Nothing Then
            Return user.ID
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Despite its name, this method blocks by waiting on each task with GetResult.
    ''' ConfigureAwait(False) lets the awaited work complete without the caller's synchronization
    ''' context. It returns the body string on success and Nothing on 404, and
    ''' EnsureSuccessStatusCode throws HttpRequestException for any other failure.
    ''' </summary>
    Private Shared Function SendAsync(objHost As IControlCenter, requestMessage As HttpRequestMessage,
                                      data As Object,
                                      Optional headers As Dictionary(Of String, String) = Nothing) As Object
        Dim permissions As List(Of String) = New List(Of String) From {
                "resourceserveraccess"
            }

        Dim cwStubUri As String = GetCWStubUri(objHost)

        Dim identifiers As List(Of IdentifierRequest) = New List(Of IdentifierRequest) From {
                New IdentifierRequest() With {
                    .Type = "resourceserveraddress",
                    .Value = cwStubUri
                },
                New IdentifierRequest() With {
                    .Type = "userId",
                    .Value = CStr(GetUserId(objHost))
                }
             }

        ' The cached token is used while its entry is unexpired. permissions and identifiers
        ' matter only when a new token has to be fetched.
        Dim authToken As AuthService_API_Response_AuthToken =
                GetAuthToken(objHost, permissions, identifiers)

        requestMessage.Headers.Add("X-AuthServer-Token", authToken.message)
        requestMessage.Headers.Add("X-AuthServer-Certificate", authToken.certificate)

        If headers IsNot Nothing Then
            For Each header In headers
                requestMessage.Headers.Add(header.Key, header.Value)
            Next
        End If

        LogDebugEvent($"{requestMessage.Method} request to {requestMessage.RequestUri}")

        Using httpClient As HttpClient = New HttpClient
            Using response As HttpResponseMessage = httpClient.SendAsync(requestMessage).ConfigureAwait(False).GetAwaiter().GetResult()
                Dim responseData As String = response.Content.ReadAsStringAsync().ConfigureAwait(False).GetAwaiter().GetResult()

                If response.StatusCode = HttpStatusCode.NotFound Then
                    Return Nothing
                ElseIf response.StatusCode = HttpStatusCode.Unauthorized Then
                    ' An HttpRequestMessage cannot be sent twice, so the retry builds a new one
                    ' from the method and URI. It re-serializes data for the body and copies only
                    ' the caller's headers, which leaves the stale auth headers behind.
                    Dim newRequestMessage As HttpRequestMessage = New HttpRequestMessage(requestMessage.Method, requestMessage.RequestUri)

                    If data IsNot Nothing Then
                        newRequestMessage.Content = New StringContent(JsonConvert.SerializeObject(data), Encoding.UTF8, "application/json")
                    End If

                    If headers IsNot Nothing Then
                        For Each header In headers
                            newRequestMessage.Headers.Add(header.Key, header.Value)
                        Next
                    End If

                    Return RetryRequestWithRefreshedAuthToken(objHost, httpClient, newRequestMessage, permissions, identifiers)
                End If

                response.EnsureSuccessStatusCode()

                Return responseData
            End Using
        End Using
    End Function


    ''' <summary>
    ''' Forces a new token, sends the rebuilt message once and returns its body. A second 401, or a
    ''' 404, throws here from EnsureSuccessStatusCode instead of returning Nothing.
    ''' </summary>
    Private Shared Function RetryRequestWithRefreshedAuthToken(objHost As IControlCenter, httpClient As HttpClient, requestMessage As HttpRequestMessage, permissions As List(Of String), identifiers As List(Of IdentifierRequest)) As Object
        LogDebugEvent($"{requestMessage.Method} unauthorised, regenerating new token")

        Dim authToken As AuthService_API_Response_AuthToken = GetAuthToken(objHost, permissions, identifiers, True)

        requestMessage.Headers.Add("X-AuthServer-Token", authToken.message)
        requestMessage.Headers.Add("X-AuthServer-Certificate", authToken.certificate)

        Using response As HttpResponseMessage = httpClient.SendAsync(requestMessage).ConfigureAwait(False).GetAwaiter().GetResult()
            response.EnsureSuccessStatusCode()

            Return response.Content.ReadAsStringAsync().ConfigureAwait(False).GetAwaiter().GetResult()
        End Using
    End Function

    ''' <summary>
    ''' Uses a double-checked lookup. The first check skips the lock when a valid token is cached,
    ''' and the second, inside the lock, stops threads queued behind a fetch from fetching again.
    ''' refreshToken passes both checks, so every forced call fetches.
    ''' </summary>
    Private Shared Function GetAuthToken(objHost As IControlCenter, permissions As List(Of String), Optional identifiers As List(Of IdentifierRequest) = Nothing, Optional refreshToken As Boolean = False) As AuthService_API_Response_AuthToken
        Dim uid As Integer = GetUserId(objHost)

        Dim authTokenInfo As AuthTokenInfo = Nothing
        _tokensCache.TryGetValue(uid, authTokenInfo)

        If authTokenInfo Is Nothing OrElse authTokenInfo.ExpiresOn < DateTime.Now OrElse refreshToken Then
            SyncLock _lockObject
                _tokensCache.TryGetValue(uid, authTokenInfo)

                If authTokenInfo Is Nothing OrElse authTokenInfo.ExpiresOn < DateTime.Now OrElse refreshToken Then
                    Dim token As AuthService_API_Response_AuthToken = AuthService_Functions.getAuthTokenForStub(objHost, permissions, identifiers)

                    ' A token fetched at 10:00 gets ExpiresOn 10:29, so a call at 10:30 finds
                    ' ExpiresOn < Now and fetches again.
                    authTokenInfo = New AuthTokenInfo() With {.Token = token, .ExpiresOn = DateTime.Now.Add(TimeSpan.FromMinutes(29))}

                    ' Both factories return the same object, so this inserts or overwrites the
                    ' entry for uid.
                    _tokensCache.AddOrUpdate(uid, Function(uid_) authTokenInfo, Function(uid_, value_) authTokenInfo)

                End If
            End SyncLock
        End If

        ' authTokenInfo is non-null on every path, because a missing entry always leads to a fetch
        ' and a store.
        Return authTokenInfo.Token
    End Function

    ''' <summary>
    ''' Reads the base URL from the host on each call. Every request URI and the
    ''' resourceserveraddress identifier derive from it.
    ''' </summary>
    Private Shared Function GetCWStubUri(objHost As IControlCenter) As String
        Dim cwStubUri As String = _getCWManageStubUrl(objHost)
        Return cwStubUri
    End Function
End Class
