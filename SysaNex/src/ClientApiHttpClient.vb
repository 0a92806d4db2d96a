' Sends HTTP requests with JSON bodies to the base address from GetCWStubUri and turns the replies
' into objects with Newtonsoft.Json. Each public verb method builds an HttpRequestMessage from
' that base plus a relative path and hands it to SendAsync. SendAsync attaches an auth token and a
' marker header, then sends the request and blocks until the reply arrives. GetAuthToken caches a
' token for each user id for 29 minutes, and a 401 reply triggers one retry with a freshly fetched
' token. A certificate callback installed for the whole process adds subject checks for requests
' that carry the marker header.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports Newtonsoft.Json

Friend NotInheritable Class ClientApiHttpClient

    ''' <summary>
    ''' When True, GetCWStubUri returns the local address below and GetAuthToken returns an empty
    ''' token instead of calling the auth service.
    ''' </summary>
    Private Shared ReadOnly _isTesting As Boolean = False
    ''' <summary>
    ''' Makes token refreshes in GetAuthToken run one at a time, so concurrent callers for the same
    ''' expired user do not each fetch a token.
    ''' </summary>
    Private Shared ReadOnly _lockObject As New Object
    ''' <summary>
    ''' Keyed by the id from GetUserId, so every caller with no current user shares slot 0; entries
    ''' are only ever overwritten, or all dropped by InvalidateAuthToken.
    ''' </summary>
    Private Shared ReadOnly _tokensCache As New Concurrent.ConcurrentDictionary(Of Integer, AuthTokenInfo)

    Private Shared ReadOnly _cwStubUriLocal As String = "https://localhost:7296"

    ''' <summary>
    ''' Runs once before the class is first used and replaces any validation callback the process
    ''' already had, so the callback applies to the whole process.
    ''' </summary>
    Shared Sub New()
        System.Net.ServicePointManager.ServerCertificateValidationCallback =
            AddressOf _validateCertificate
    End Sub

    Private Shared Function _validateCertificate(
        sender As Object,
        certificate As X509Certificate,
        chain As X509Chain,
        errors As SslPolicyErrors
    ) As Boolean
        Dim request As HttpWebRequest = TryCast(sender, HttpWebRequest)
        ' The starting verdict comes from the platform: any SSL policy error fails validation,
        ' whatever the headers say.
        Dim validCertificate As Boolean = errors = SslPolicyErrors.None

        ' A sender that is not an HttpWebRequest skips the extra check; for a marked request a
        ' null certificate fails, and the subject must contain one of the two listed domain
        ' fragments.
        If request?.Headers.Get("X-Ixrotix-Request") IsNot Nothing Then
            ' Apply custom certificate validation for requests with "X-Ixrotix-Request" header.
            validCertificate = validCertificate _
                          AndAlso certificate IsNot Nothing _
                          AndAlso (certificate.Subject.Contains("ixrotix.work") OrElse certificate.Subject.Contains("ixrotix.com"))
            LogEvent($"DEBUG-ALL: Custom certificate validation is {validCertificate}")
        End If

        Return validCertificate
    End Function

    ''' <summary>
    ''' Serializes data to JSON, POSTs it and deserializes the reply body into T; skipAuth leaves
    ''' out the auth-token headers SendAsync would otherwise add.
    ''' </summary>
    Public Shared Function PostRequest(Of T)(objHost As LabTech.Interfaces.IControlCenter, relativePath As String, data As Object, Optional skipAuth As Boolean = False) As T
        Dim uri As String = GetCWStubUri(objHost) & relativePath

        Try
            Using requestMessage As New HttpRequestMessage(HttpMethod.Post, uri)
                Dim content As New StringContent(JsonConvert.SerializeObject(data), Text.Encoding.UTF8, "application/json")
                requestMessage.Content = content

                Dim response As String = CStr(SendAsync(objHost, requestMessage, data, skipAuth))
                Return JsonConvert.DeserializeObject(Of T)(response)
            End Using
        Catch ex As Exception
            ' Only the message is logged; Throw then rethrows the exception with its original
            ' stack trace intact.
            LogEvent("DEBUG: " & ex.Message)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same as the POST above, but the reply body is ignored: a 404 returns quietly and other
    ''' failures throw from SendAsync.
    ''' </summary>
    Public Shared Sub PostRequest(Of T)(objHost As LabTech.Interfaces.IControlCenter, relativePath As String, data As T)
        Dim uri As String = GetCWStubUri(objHost) & relativePath

        Try
            Using requestMessage As New HttpRequestMessage(HttpMethod.Post, uri)
                Dim content As New StringContent(JsonConvert.SerializeObject(data), Text.Encoding.UTF8, "application/json")
                requestMessage.Content = content

                SendAsync(objHost, requestMessage, data)
            End Using
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The string itself goes through JsonConvert, so it is sent as a quoted JSON string literal,
    ''' not as raw JSON: the value {"a":1} goes out as "{\"a\":1}". Returns whatever SendAsync
    ''' returns: the body string, or Nothing on a 404.
    ''' </summary>
    Public Shared Function PostRequest(
        objHost As LabTech.Interfaces.IControlCenter,
        relativePath As String,
        data As String
    ) As Object
        Dim uri As String = GetCWStubUri(objHost) & relativePath

        Try
            Using requestMessage As New HttpRequestMessage(HttpMethod.Post, uri)
                Dim content As New StringContent(JsonConvert.SerializeObject(data), Text.Encoding.UTF8, "application/json")
                requestMessage.Content = content

                Dim response As Object = SendAsync(objHost, requestMessage, data)
                Return response
            End Using
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)
            Throw
        End Try
    End Function

    Public Shared Sub PutRequest(Of T)(objHost As LabTech.Interfaces.IControlCenter, relativePath As String, data As T)
        Dim uri As String = GetCWStubUri(objHost) & relativePath

        Try
            Using requestMessage As New HttpRequestMessage(HttpMethod.Put, uri)
                Dim content As New StringContent(JsonConvert.SerializeObject(data), Text.Encoding.UTF8, "application/json")
                requestMessage.Content = content

                SendAsync(objHost, requestMessage, data)
            End Using
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' PUT that deserializes the reply into T; like DeleteRequest, it logs the full exception text
    ''' including the stack trace.
    ''' </summary>
    Public Shared Function PutRequest(Of T)(objHost As LabTech.Interfaces.IControlCenter, relativePath As String, data As Object) As T
        Dim uri As String = GetCWStubUri(objHost) & relativePath

        Try
            Using requestMessage As New HttpRequestMessage(HttpMethod.Put, uri)
                Dim content As New StringContent(JsonConvert.SerializeObject(data), Text.Encoding.UTF8, "application/json")
                requestMessage.Content = content

                Dim response As String = CStr(SendAsync(objHost, requestMessage, data))
                Return JsonConvert.DeserializeObject(Of T)(response)
            End Using
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.ToString)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The PATCH method is built from its verb string; otherwise this behaves like the PutRequest
    ''' that ignores the reply.
    ''' </summary>
    Public Shared Sub PatchRequest(Of T)(objHost As LabTech.Interfaces.IControlCenter, relativePath As String, data As T)
        Dim uri As String = GetCWStubUri(objHost) & relativePath

        Try
            Using requestMessage As New HttpRequestMessage(New HttpMethod("PATCH"), uri)
                Dim content As New StringContent(JsonConvert.SerializeObject(data), Text.Encoding.UTF8, "application/json")
                requestMessage.Content = content

                SendAsync(objHost, requestMessage, data)
            End Using
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' No try/catch here, so failures propagate without the DEBUG log line. queryParameters is
    ''' appended after a ? unchanged and must already be URL-encoded: path /x with a=1&amp;b=2
    ''' requests base/x?a=1&amp;b=2.
    ''' </summary>
    Public Shared Function GetRequest(Of T)(objHost As LabTech.Interfaces.IControlCenter, relativePath As String, Optional queryParameters As String = Nothing) As T
        Dim uri As String = GetCWStubUri(objHost) & relativePath

        Using requestMessage As New HttpRequestMessage(HttpMethod.Get, If(queryParameters Is Nothing, uri, $"{uri}?{queryParameters}"))
            Dim response As Object = SendAsync(objHost, requestMessage, Nothing)
            ' A 404 maps to Nothing, which for a value type T becomes its default, such as 0 for
            ' Integer.
            If response Is Nothing Then
                Return Nothing
            End If

            Return JsonConvert.DeserializeObject(Of T)(CStr(response))
        End Using
    End Function

    ''' <summary>
    ''' A DELETE request that carries a JSON body; the reply is discarded.
    ''' </summary>
    Public Shared Sub DeleteRequest(Of T)(objHost As LabTech.Interfaces.IControlCenter, relativePath As String, data As T)
        Dim uri As String = GetCWStubUri(objHost) & relativePath

        Try
            Using requestMessage As New HttpRequestMessage(HttpMethod.Delete, uri)
                Dim content As New StringContent(JsonConvert.SerializeObject(data), Text.Encoding.UTF8, "application/json")
                requestMessage.Content = content

                SendAsync(objHost, requestMessage, data)
            End Using
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.ToString)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ID of the user from objHost.GetUser(0), or 0 when that is Nothing; the value
    ''' serves as the token cache key and as the userId identifier.
    ''' </summary>
    Private Shared Function GetUserId(objHost As LabTech.Interfaces.IControlCenter) As Integer
        Dim user As LabTech.Interfaces.UserInfo = objHost.GetUser(0)

        If user IsNot Nothing Then
            Return user.ID
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Blocks on each task with GetAwaiter().GetResult(). Returns the body string on success,
    ''' Nothing on a 404, or the retry's body after a 401; any other failure status throws.
    ''' </summary>
    Private Shared Function SendAsync(
        objHost As LabTech.Interfaces.IControlCenter,
        requestMessage As HttpRequestMessage,
        data As Object,
        Optional skipAuth As Boolean = False
    ) As Object
        ' The permission and identifiers are built fresh on each call and passed to the retry, so
        ' the refreshed token is requested with the same scope.
        Dim permissions As New List(Of String) From {"resourceserveraccess"}
        Dim identifiers As New List(Of IdentifierRequest) From {
            New IdentifierRequest With {
                .Type = "resourceserveraddress",
                .Value = GetCWStubUri(objHost)
            },
            New IdentifierRequest With {
                .Type = "userId",
                .Value = GetUserId(objHost)
            }
        }

        If Not skipAuth Then
            Dim authData As AuthService_API_Response_AuthToken = GetAuthToken(objHost, permissions, identifiers)
            requestMessage.Headers.Add("X-AuthServer-Token", authData.message)
            requestMessage.Headers.Add("X-AuthServer-Certificate", authData.certificate)
        End If
        ' Added to every request, with or without auth, because _validateCertificate uses it to
        ' single out this class's connections.
        requestMessage.Headers.Add("X-Ixrotix-Request", "True")

        LogEvent($"DEBUG-ALL: {requestMessage.Method} request to {requestMessage.RequestUri}")

        ' A new HttpClient is created for each call and also carries any retry before it is
        ' disposed.
        Using httpClient As New HttpClient
            Using response As HttpResponseMessage = httpClient.SendAsync(requestMessage).ConfigureAwait(False).GetAwaiter().GetResult()
                ' The body is read before the status check so it can be logged when the request
                ' fails.
                Dim bodyString As String = response.Content.ReadAsStringAsync().ConfigureAwait(False).GetAwaiter().GetResult()

                If response.StatusCode = HttpStatusCode.NotFound Then
                    Return Nothing
                ElseIf response.StatusCode = HttpStatusCode.Unauthorized Then
                    ' The client API could have cached an invalid auth token
                    ' Because of that we will try to generate a new auth token and retry once
                    ' In case of auth token is valid, but has not been propagated to the client API cache, then we will refresh the client API cache by retrying once to make sure we don't have to wait till cache is updated (May take up to 5 minutes)
                    Dim requestMessageRetry As New HttpRequestMessage(requestMessage.Method, requestMessage.RequestUri)
                    ' A new message is needed because HttpClient refuses to send the same
                    ' HttpRequestMessage twice; headers are not copied, and the body is serialized
                    ' again from data, so a retried GET stays without a body.
                    If data IsNot Nothing Then
                        requestMessageRetry.Content = New StringContent(JsonConvert.SerializeObject(data), Text.Encoding.UTF8, "application/json")
                    End If

                    Return RetryRequestWithRefreshedAuthToken(objHost, httpClient, requestMessageRetry, permissions, identifiers)
                End If

                ' Any other failure status logs the body, then EnsureSuccessStatusCode throws
                ' HttpRequestException; 2xx replies fall through.
                If Not response.IsSuccessStatusCode Then
                    Functions.LogEvent(
                        $"DEBUG-ALL: {requestMessage.Method} request to {requestMessage.RequestUri} failed, response " &
                        $"content: {bodyString}")
                End If
                response.EnsureSuccessStatusCode()

                Return bodyString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Retries exactly once: a second 401, a 404 or any other failure throws from
    ''' EnsureSuccessStatusCode instead of returning Nothing.
    ''' </summary>
    Private Shared Function RetryRequestWithRefreshedAuthToken(objHost As LabTech.Interfaces.IControlCenter,
                                                   httpClient As HttpClient,
                                                   requestMessage As HttpRequestMessage,
                                                   permissions As List(Of String),
                                                   identifiers As List(Of IdentifierRequest)) As Object
        Functions.LogEvent($"DEBUG-ALL: {requestMessage.Method} unauthorized, regenerating new token")
        ' refreshToken True bypasses the cache, so a new token is fetched and stored even if the
        ' cached one has not expired.
        Dim authData As AuthService_API_Response_AuthToken = GetAuthToken(objHost, permissions, identifiers, True)
        requestMessage.Headers.Add("X-AuthServer-Token", authData.message)
        requestMessage.Headers.Add("X-AuthServer-Certificate", authData.certificate)
        requestMessage.Headers.Add("X-Ixrotix-Request", "True")

        Using response As HttpResponseMessage = httpClient.SendAsync(requestMessage).ConfigureAwait(False).GetAwaiter().GetResult()
            response.EnsureSuccessStatusCode()
            Return response.Content.ReadAsStringAsync().ConfigureAwait(False).GetAwaiter().GetResult()
        End Using
    End Function

    ''' <summary>
    ''' Double-checked lookup: a read without the lock serves the common case, and the lock plus a
    ''' second read stops two threads from both fetching after expiry. Tokens are keyed by user id
    ''' alone, so one stays in use until it expires even if the base URI changes.
    ''' </summary>
    Private Shared Function GetAuthToken(
        objHost As LabTech.Interfaces.IControlCenter,
        permissions As List(Of String),
        Optional identifiers As List(Of IdentifierRequest) = Nothing,
        Optional refreshToken As Boolean = False
    ) As AuthService_API_Response_AuthToken
        If _isTesting Then
            Return New AuthService_API_Response_AuthToken With {
                .certificate = "",
                .message = ""
            }
        Else
            Dim uid As Integer = GetUserId(objHost)
            Dim currentUserTokenInfo As AuthTokenInfo = Nothing

            _tokensCache.TryGetValue(uid, currentUserTokenInfo)

            If currentUserTokenInfo Is Nothing OrElse currentUserTokenInfo.ExpiresOn < Date.Now OrElse refreshToken Then
                SyncLock _lockObject
                    _tokensCache.TryGetValue(uid, currentUserTokenInfo)

                    ' With refreshToken set this recheck still passes, so every forced caller
                    ' fetches its own token.
                    If currentUserTokenInfo Is Nothing OrElse currentUserTokenInfo.ExpiresOn < Date.Now OrElse refreshToken Then
                        ' If the fetch throws, the cache keeps its old entry and the exception
                        ' reaches the caller.
                        Dim token As AuthService_API_Response_AuthToken = AuthService_Functions.getAuthTokenForStub(objHost, permissions, identifiers)
                        ' A token fetched at minute 0 is reused through minute 29; the first call
                        ' after that fetches a new one.
                        currentUserTokenInfo = New AuthTokenInfo With {.Token = token, .ExpiresOn = Date.Now.Add(TimeSpan.FromMinutes(29))}
                        ' Both factories return the new entry, so an existing entry is
                        ' overwritten.
                        _tokensCache.AddOrUpdate(uid,
                            Function(key) currentUserTokenInfo,
                            Function(key, existingTokenInfo) currentUserTokenInfo
                           )
                    End If
                End SyncLock
            End If

            Return currentUserTokenInfo.Token
        End If
    End Function

    ''' <summary>
    ''' The caller joins this base to relativePath by plain concatenation, with no separator added.
    ''' </summary>
    Private Shared Function GetCWStubUri(objHost As LabTech.Interfaces.IControlCenter) As String
        If _isTesting Then
            Return _cwStubUriLocal
        Else
            Return _getCWStubUrl(objHost)
        End If
    End Function

    ''' <summary>
    ''' Drops every user's token, so the next request for each user fetches a new one; it does not
    ''' take _lockObject, so a refresh already under way may store its token afterwards.
    ''' </summary>
    Public Shared Sub InvalidateAuthToken()
        _tokensCache.Clear()
    End Sub

End Class
