Imports LabTech.Interfaces
Imports System.Web
Imports LabTech

''' <summary>
''' Sets the tenant's Endpoint Management registration status from an IntegrationStatus name passed
''' as the callback data.
''' </summary>
Public Class IEndpointManagementTenantActivationCallback
    Implements LabTech.Interfaces.ICallbackProcessor2

    ''' <summary>
    ''' Holds the host passed to Initialize, which is used only to build the authorization service;
    ''' ProcessCallbackData2 works against its own host argument instead.
    ''' </summary>
    Private _aspHost As LabTech.Interfaces.IASPHost
    ''' <summary>
    ''' Created in Initialize, so Initialize must run before ProcessCallbackData2 or the Validate
    ''' call fails on a null field.
    ''' </summary>
    Private _callbackAuthorizationService As CallbackAuthorizationService

    ReadOnly Property Name As String Implements LabTech.Interfaces.ICallbackProcessor2.Name
        Get
            Return "IxrotixGZEndpointManagementTenantActivationCallback"
        End Get
    End Property

    ReadOnly Property CallbackProcessorNumber As Integer Implements LabTech.Interfaces.ICallbackProcessor2.CallbackProcessorNumber
        Get
            ' Identifies this processor to the host; the statistics callback in this document
            ' returns 77456, so the two numbers stay distinct.
            Return 77458
        End Get
    End Property

    Sub Initialize(ByVal host As IASPHost) Implements ICallbackProcessor2.Initialize
        _aspHost = host
        ' The validator is built once here and reused for every incoming request.
        _callbackAuthorizationService = New CallbackAuthorizationService(_aspHost)
    End Sub

    Sub Decommission() Implements ICallbackProcessor2.Decommission

    End Sub

    Function ProcessCallbackData2(callbackData As String, incomingRequest As HttpRequest, response As HttpResponse, host As IASPHost) As String Implements ICallbackProcessor2.ProcessCallbackData2
        LogEvent("DEBUG-ALL: Start EndpointManagementTenantActivationCallback - ProcessCallbackData2", False)
        ' Validate yields Nothing when the request headers pass; otherwise it yields the message
        ' text sent back to the caller.
        Dim authorizationError = _callbackAuthorizationService.Validate(incomingRequest.Headers)

        ' This check sits outside the Try, so an exception thrown by Validate leaves the method
        ' instead of being answered with status 500.
        If authorizationError IsNot Nothing Then
            LogEvent($"DEBUG: Error: {authorizationError}", False)
            response.StatusCode = 401
            Return authorizationError
        End If

        LogEvent("DEBUG: Authorization is valid, proceeding to execute command", False)

        Try
            ' callbackData must be an IntegrationStatus member name. Any other text makes
            ' Enum.Parse throw, which is caught below and answered with status 500.
            Dim registrationStatus As IntegrationStatus = [Enum].Parse(GetType(IntegrationStatus), callbackData)

            ' Asking for the status already stored returns 200 and leaves the settings row
            ' untouched.
            If IntegrationStatusService.GetEndpointManagementRegistrationStatus(host) = registrationStatus Then
                response.StatusCode = 200
                Return $"Tenant already having integration status set to {registrationStatus}"
            End If

            ' The enum is converted to its integer value before binding, so it reaches the
            ' statement as a number rather than as a name.
            Dim args = New List(Of IQueryParameter) From {
                        New QueryParameter("@integrationStatus", Convert.ToInt32(registrationStatus))
                    }

            ' The status is stored as the enum's integer value under the name
            ' EndpointManagementRegistrationStatus.
            setSQLValue(host, "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES ('EndpointManagementRegistrationStatus', @integrationStatus)", args)

            ' The same message goes to the local log, to Application Insights and back to the
            ' caller as the response body.
            LogEvent($"DEBUG: Tenant registered in Endpoint Management in {registrationStatus} mode", False)
            AppInsightsLogger.LogInfo(host, $"Tenant registered in Endpoint Management in {registrationStatus} mode")
            response.StatusCode = 200
            Return $"Tenant registered in Endpoint Management in {registrationStatus} mode"
        Catch exception As Exception
            ' The Catch block has no Return, so the function ends with its default result of
            ' Nothing and the caller gets status 500 with no message.
            LogEvent("ERROR: " & exception.Message, False)
            AppInsightsLogger.LogError(host, $"Activate tenant in endpoint management error:{exception}")
            response.StatusCode = 500
        Finally
            LogEvent("DEBUG: FINISH EndpointManagementTenantActivationCallback - ProcessCallbackData2", False)
        End Try
    End Function


    ''' <summary>
    ''' This member of the older interface only logs and returns Nothing; request handling happens
    ''' in ProcessCallbackData2.
    ''' </summary>
    Function ProcessCallbackData(callbackData As String, incomingRequest As HttpRequest, host As IASPHost) As String Implements ICallbackProcessor.ProcessCallbackData
        LogEvent("DEBUG: Start ProcessCallbackData", False)
        Return Nothing
    End Function
End Class
