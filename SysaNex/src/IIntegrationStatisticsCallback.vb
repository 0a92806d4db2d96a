Imports LabTech.Interfaces
Imports System.Web
Imports LabTech

''' <summary>
''' Returns integration statistics to callers whose authorization headers validate.
''' </summary>
Public Class IIntegrationStatisticsCallback
    Implements LabTech.Interfaces.ICallbackProcessor2

    ''' <summary>
    ''' Holds the host given to Initialize; both services below are built from it.
    ''' </summary>
    Private IASPHost As LabTech.Interfaces.IASPHost
    Private _callbackAuthorizationService As CallbackAuthorizationService
    ''' <summary>
    ''' Builds the statistics text that ProcessCallbackData2 returns as the response body.
    ''' </summary>
    Private _integrationStatisticsService As IntegrationStatisticsService

    ReadOnly Property CallbackProcessorNumber As Integer Implements LabTech.Interfaces.ICallbackProcessor2.CallbackProcessorNumber
        Get
            ' Identifies this processor to the host; it differs from the 77458 used by the tenant
            ' activation callback in this document.
            Return 77456
        End Get
    End Property

    ReadOnly Property Name As String Implements LabTech.Interfaces.ICallbackProcessor2.Name
        Get
            Return "IxrotixGZIntegrationStatisticsCallback"
        End Get
    End Property

    Sub Decommission() Implements LabTech.Interfaces.ICallbackProcessor2.Decommission
    End Sub

    ''' <summary>
    ''' Must run before ProcessCallbackData2, because both services it creates are used there
    ''' without null checks.
    ''' </summary>
    Sub Initialize(host As LabTech.Interfaces.IASPHost) Implements LabTech.Interfaces.ICallbackProcessor2.Initialize
        Me.IASPHost = host
        _callbackAuthorizationService = New CallbackAuthorizationService(IASPHost)
        _integrationStatisticsService = New IntegrationStatisticsService(IASPHost)
    End Sub

    Function ProcessCallbackData2(callbackData As String, incomingRequest As HttpRequest, response As HttpResponse, host As IASPHost) As String Implements ICallbackProcessor2.ProcessCallbackData2
        LogEvent("DEBUG: Start IntegrationStatisticsCallback ProcessCallbackData2", False)
        Try
            ' Validation sits inside the Try here, so an exception thrown by Validate is logged
            ' and answered with status 500 rather than escaping the method.
            Dim authorizationError = _callbackAuthorizationService.Validate(incomingRequest.Headers)

            ' Failed authorization sends the validation message as the body with status 401.
            If authorizationError IsNot Nothing Then
                response.StatusCode = 401
                Return authorizationError
            End If

            LogEvent("DEBUG-ALL: Authorization is valid, showing integration statistics", False)

            ' Returning from inside the Try still runs the Finally block, so the finish entry is
            ' logged on every path.
            Return _integrationStatisticsService.CreateIntegrationStatistics()
        Catch exception As Exception
            LogEvent("ERROR: " & exception.Message, False)
            ' No value is returned on this path, so the function's default result of Nothing
            ' becomes an empty body with status 500.
            response.StatusCode = 500
        Finally
            LogEvent("DEBUG: FINISH IntegrationStatisticsCallback ProcessCallbackData2", False)
        End Try
    End Function


    ''' <summary>
    ''' This member of the older interface only logs and returns Nothing; statistics are produced
    ''' only through ProcessCallbackData2.
    ''' </summary>
    Function ProcessCallbackData(callbackData As String, incomingRequest As HttpRequest, host As IASPHost) As String Implements ICallbackProcessor.ProcessCallbackData
        LogEvent("DEBUG: Start  ProcessCallbackData", False)
        Return Nothing
    End Function
End Class
