' Sends one blocking HTTP request per call to a base URL fixed at construction and returns the
' response body as a string. Each method creates and disposes its own HttpClient and adds the
' optional API key and a fixed marker header. It logs the full URL with the numeric status, then
' throws through EnsureSuccessStatusCode on any non-2xx status. The module functions in
' AuthService_API create a new instance for every call.
Imports System.Net.Http
Imports System.Text
Imports System.Threading.Tasks
Imports System.Web.UI
Imports Newtonsoft.Json

Friend Class AuthService_API_Request

    ''' <summary>
    ''' Stores the base as given; it is not checked or normalised.
    ''' </summary>
    Sub New(URI_BASE As String)
        MyBase.New()
        Me.URI_BASE = URI_BASE
    End Sub

    ''' <summary>
    ''' Perform a GET request
    ''' </summary>
    Public Function GetRequestContent(path As String, Optional apiKey As String = Nothing) As String
        Using client As HttpClient = New HttpClient()
            Dim uri As String = URI_BASE & path

            If apiKey IsNot Nothing Then
                client.DefaultRequestHeaders.Add("X-API-KEY", apiKey)
            End If

            ' Add the header used to avoid CSRF attacks.
            client.DefaultRequestHeaders.Add("X-Ixrotix-Request", "True")

            ' GetResult blocks the calling thread, and ConfigureAwait(False) keeps the
            ' continuation off any captured context, which would otherwise risk a deadlock on a UI
            ' or ASP.NET thread.
            Using result As HttpResponseMessage = client.GetAsync(uri).ConfigureAwait(False).GetAwaiter().GetResult()

                ' The status is logged before the success check, so failed calls still leave a log
                ' line.
                LogEvent("DEBUG-ALL: GET " & uri & "; status code: " & CType(result.StatusCode, Integer))
                ' Check if the message was successful.
                result.EnsureSuccessStatusCode()
                ' Returning inside both Using blocks disposes the response and client only after
                ' the body has been read.
                Return result.Content.ReadAsStringAsync().ConfigureAwait(False).GetAwaiter().GetResult()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Perform a POST request
    ''' </summary>
    Public Function Post(path As String, data As String, Optional apiKey As String = Nothing)
        ' A fresh client per call means DefaultRequestHeaders start empty, so headers never pile
        ' up across requests.
        Using client As HttpClient = New HttpClient()
            Dim uri As String = URI_BASE & path
            ' The body is sent as UTF-8 with a JSON content type; data must already be serialized
            ' JSON.
            Dim content = New StringContent(data, Encoding.UTF8, "application/json")

            If apiKey IsNot Nothing Then
                ' Unlike GET and DELETE, the key is attached to the content headers, which still
                ' go out with the request.
                content.Headers.Add("X-API-KEY", apiKey)
            End If

            ' Add the header used to avoid CSRF attacks.
            client.DefaultRequestHeaders.Add("X-Ixrotix-Request", "True")

            Using result As HttpResponseMessage = client.PostAsync(uri, content).ConfigureAwait(False).GetAwaiter().GetResult
                LogEvent("DEBUG-ALL: POST " & uri & "; status code: " & CType(result.StatusCode, Integer))
                ' Check if the message was successful.
                result.EnsureSuccessStatusCode()
                Return result.Content.ReadAsStringAsync().ConfigureAwait(False).GetAwaiter().GetResult
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Perform a DELETE request
    ''' </summary>
    Public Function Delete(path As String, Optional apiKey As String = Nothing)
        ' DELETE carries no body, so the key goes on the client's default headers.
        Using client As HttpClient = New HttpClient
            Dim uri As String = URI_BASE & path
            If apiKey IsNot Nothing Then
                client.DefaultRequestHeaders.Add("X-API-KEY", apiKey)
            End If

            ' Add the header used to avoid CSRF attacks.
            client.DefaultRequestHeaders.Add("X-Ixrotix-Request", "True")

            Using result As HttpResponseMessage = client.DeleteAsync(uri).ConfigureAwait(False).GetAwaiter().GetResult
                LogEvent("DEBUG-ALL: DELETE " & uri & "; status code: " & CType(result.StatusCode, Integer))
                ' Check if the message was successful.
                result.EnsureSuccessStatusCode()
                Return result.Content.ReadAsStringAsync().ConfigureAwait(False).GetAwaiter().GetResult
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Read on every call, so changing it sends later requests from this instance to the new base.
    ''' </summary>
    Public Property URI_BASE As String

End Class
