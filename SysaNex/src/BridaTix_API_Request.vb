' Sends one JSON-RPC call as an HTTP POST and hands back the reply text. The constructor stores
' the base URL. postData then builds a Basic credential from the key, adds id and jsonrpc to the
' caller's dictionary, serializes it with Newtonsoft while leaving out null members, and posts it
' through a new WebClient. It returns the success body after cleanJson, the raw body of a non-404
' HTTP error, or Nothing for a 404 or any other failure.
Imports Newtonsoft.Json
Imports System.Net

Class BridaTix_API_Request

    Public Property path As String

    Public Property params As System.Collections.Specialized.NameValueCollection

    Public Property debug As Boolean

    Public Property URI_BASE As String

    Public Sub New(URI_BASE As String, debug As Boolean)
        Me.debug = debug
        Me.URI_BASE = URI_BASE
    End Sub

    Public Function base64_encode(input As String) As String
        Return Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(input))
    End Function

    Public Function postData(key As String, path As String, Optional postParams As System.Collections.Specialized.ListDictionary = Nothing) As String

        Try

            LogEvent("DEBUG-ALL: START postData")

            ' NUL characters are stripped from the key (Trim keeps NUL), and ":" is appended so
            ' the key becomes the Basic user name with an empty password. For example, "abc"
            ' becomes "abc:" and then "YWJjOg==".
            Dim base64KeyString As String = base64_encode(key.Replace(Convert.ToChar(0).ToString.Trim, "") & ":")

            Dim URL As New Uri(URI_BASE & path)

            ' This changes the caller's postParams. A Nothing dictionary is replaced by an empty
            ' one, and existing "id" and "jsonrpc" entries are overwritten.
            If postParams Is Nothing Then postParams = New System.Collections.Specialized.ListDictionary()
            postParams("id") = Guid.NewGuid.ToString
            postParams("jsonrpc") = "2.0"

            Using client As New WebClient()

                Try

                    ' SecurityProtocol is process-wide, so enabling TLS 1.2 here affects every
                    ' later connection in the process. The Or keeps the flags that were already
                    ' set.
                    If Not Net.ServicePointManager.SecurityProtocol.HasFlag(SecurityProtocolType.Tls12) Then
                        LogEvent("DEBUG: TLS 1.2 not detected, enabling")
                        LogEvent("DEBUG: Original Security Protocal = " & Net.ServicePointManager.SecurityProtocol.ToString)
                        Net.ServicePointManager.SecurityProtocol = Net.ServicePointManager.SecurityProtocol Or SecurityProtocolType.Tls12
                        LogEvent("DEBUG: New Security Protocal = " & Net.ServicePointManager.SecurityProtocol.ToString)
                    End If

                    Dim _jsonSettings As JsonSerializerSettings = New JsonSerializerSettings
                    _jsonSettings.NullValueHandling = NullValueHandling.Ignore

                    client.Headers.Add("Authorization", "Basic " & base64KeyString)
                    client.Headers.Add("Content-Type", "application/json")
                    client.Encoding = Text.Encoding.UTF8
                    client.Proxy = WebRequest.GetSystemWebProxy
                    Dim postString As String = JsonConvert.SerializeObject(postParams, _jsonSettings)

                    'Obfuscate for logging
                    Dim postStringDebug As String = postString
                    ' Masking applies only to the logged copy; postString is sent unchanged.
                    postStringDebug = Text.RegularExpressions.Regex.Replace(postStringDebug, "Bearer\s(\w+)", "Bearer <hidden>")
                    postStringDebug = Text.RegularExpressions.Regex.Replace(postStringDebug, """uninstallPassword"":\s*"".*?[^\\](?="",|""})""", """uninstallPassword"":""<hidden>""")

                    LogEvent("DEBUG-ALL: API Post - " & postStringDebug)

                    Dim response As String = cleanJson(client.UploadString(URL, "POST", postString))


                    LogEvent("DEBUG-ALL: API Response - " & response)

                    Return response

                Catch e As WebException

                    'Check for a 404 Error
                    If CType(e.Response, HttpWebResponse).StatusCode = HttpStatusCode.NotFound Then
                        ' A 404 is rethrown, and the outer Catch turns it into Nothing. With no
                        ' HTTP response at all, e.Response is Nothing and reading StatusCode
                        ' throws, which also ends as Nothing.
                        Throw
                    Else
                        'Grab output string
                        Dim stream As System.IO.Stream = CType(e.Response, HttpWebResponse).GetResponseStream()

                        Using reader As System.IO.StreamReader = New System.IO.StreamReader(stream)

                            Dim responseMessage As String = reader.ReadToEnd

                            LogEvent("DEBUG-ALL: API Response -" & responseMessage)

                            Return responseMessage

                        End Using

                    End If

                End Try

            End Using

        Catch ex As Exception

            LogEvent("DEBUG: " & ex.Message)

            Return Nothing

        Finally

            LogEvent("DEBUG-ALL: FINISH postData")

        End Try

    End Function

End Class
