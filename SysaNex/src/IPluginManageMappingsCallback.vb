' Answers an authenticated callback that maps a list of company ids from one system to their
' counterparts in another. The callback data is a URL-encoded JSON integer array. CWManageService
' resolves the mapping, which is returned as a JSON list of ManageId/AutomateId pairs. Rejected
' headers get status 401, and a failed lookup gets 500.
Imports LabTech.Interfaces
Imports System.Web
Imports LabTech
Imports Newtonsoft.Json

Public Class IPluginManageMappingsCallback
    Implements LabTech.Interfaces.ICallbackProcessor2

    ''' <summary>
    ''' Set by Initialize; the request path uses the two services built there rather than this
    ''' field.
    ''' </summary>
    Private IASPHost As LabTech.Interfaces.IASPHost
    Private _cwManageService As CWManageService
    Private _callbackAuthorizationService As CallbackAuthorizationService

    ReadOnly Property CallbackProcessorNumber As Integer Implements LabTech.Interfaces.ICallbackProcessor2.CallbackProcessorNumber
        Get
            Return 78010
        End Get
    End Property

    ReadOnly Property Name As String Implements LabTech.Interfaces.ICallbackProcessor2.Name
        Get
            Return "IxrotixGZIPluginManageMappingsCallback"
        End Get
    End Property

    Sub Decommission() Implements LabTech.Interfaces.ICallbackProcessor2.Decommission
    End Sub

    Sub Initialize(host As LabTech.Interfaces.IASPHost) Implements LabTech.Interfaces.ICallbackProcessor2.Initialize
        Me.IASPHost = host
        _cwManageService = New CWManageService(host)
        _callbackAuthorizationService = New CallbackAuthorizationService(host)
    End Sub

    Function ProcessCallbackData2(callbackData As String, incomingRequest As HttpRequest, response As HttpResponse, host As IASPHost) As String Implements ICallbackProcessor2.ProcessCallbackData2
        LogEvent("DEBUG-ALL: Start EndpointManagementTenantActivationCallback - ProcessCallbackData2", False)
        Dim authorizationError = _callbackAuthorizationService.Validate(incomingRequest.Headers)

        If authorizationError IsNot Nothing Then
            LogEvent($"DEBUG: Error: {authorizationError}", False)
            response.StatusCode = 401
            Return authorizationError
        Else
            response.StatusCode = 200
        End If

        ' For example, "%5B3%2C7%5D" decodes to "[3,7]" and then to {3, 7}. This step sits outside
        ' the Try, so a malformed body throws from here rather than producing the 500 reply.
        Dim companyIds = JsonConvert.DeserializeObject(Of Integer())(HttpUtility.UrlDecode(callbackData))
        Try
            Dim idMapping = _cwManageService.GetManageToAutomateMapping(companyIds)
            ' Each key/value pair of the mapping becomes one object. For example, key 3 with value
            ' 41 serializes as {"ManageId":3,"AutomateId":41}.
            Return JsonConvert.SerializeObject((From cw In idMapping Select New With {.ManageId = cw.Key, .AutomateId = cw.Value}).ToList())
        Catch ex As Exception
            response.StatusCode = 500

            ' The exception message is returned in the JSON body, alongside status 500.
            Return JsonConvert.SerializeObject(New With {.Message = "Error processing request", .[error] = ex.Message})
        End Try
    End Function

    ''' <summary>
    ''' Legacy entry point that only logs and returns Nothing.
    ''' </summary>
    Function ProcessCallbackData(callbackData As String, incomingRequest As HttpRequest, host As IASPHost) As String Implements ICallbackProcessor.ProcessCallbackData
        LogEvent("DEBUG: Start ProcessCallbackData", False)
        Return Nothing
    End Function
End Class
