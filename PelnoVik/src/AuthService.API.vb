' Posts a challenge string as JSON to the auth service's /api/time endpoint and turns the JSON
' reply into an object holding a time string. getTime builds the request body with
' JavaScriptSerializer, sends it through the system proxy, and deserializes the reply into
' AuthService_API_Response_Time; a failure is logged and passed back to the caller.
Imports LabTech.Interfaces

Imports System.Collections
Imports System.Collections.Specialized
Imports System.Linq
Imports System.Web
Imports System.Web.Configuration
Imports System.Net
Imports System.Web.Script.Serialization
Imports System.Web.Caching

Public Module AuthService_API
    Public Function getTime(ByVal objHost As IServiceHost5, ByVal authservice As String, ByVal challenge As String) As AuthService_API_Response_Time
        Try
            LogEvent("DEBUG: AuthService GetTime send request:" & authservice, False)

            ' The endpoint path is joined by plain string concatenation, so authservice must be an
            ' absolute base URL, or the Uri constructor throws into the Catch below.
            Dim json As ListDictionary = New Specialized.ListDictionary, url As Uri = New Uri(authservice + "/api/time")
            json.Add("challenge", challenge)
            Dim ser As JavaScriptSerializer = New JavaScriptSerializer
            Dim jsonString = ser.Serialize(json)

            Using wc As WebClient = New WebClient()
                wc.Headers.Add("Content-Type", "application/json")
                wc.Proxy = WebRequest.GetSystemWebProxy
                Dim response As String = wc.UploadString(url, "POST", jsonString)
                LogEvent("DEBUG: Response from auth service", False)
                Dim dez As JavaScriptSerializer = New JavaScriptSerializer
                Return dez.Deserialize(Of AuthService_API_Response_Time)(response)
            End Using
        Catch ex As Exception
            LogEvent("DEBUG: AuthService " & ex.Message, False)
            ' A bare Throw rethrows the original exception with its stack trace after the message
            ' is logged, and the Finally log still runs.
            Throw
        Finally
            LogEvent("DEBUG: AuthService FINISH send request", False)
        End Try
    End Function
End Module
Public Class AuthService_API_Response_Time
    Public Property time() As String
        Get
            Return m_time
        End Get
        Set(value As String)
            m_time = value
        End Set
    End Property
    Private m_time As String
End Class
