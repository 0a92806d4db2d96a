' Lets a remote caller confirm that the plugin is loaded. Every request to ProcessCallbackData2
' gets status 200 and a fixed message, with no header validation and no use of the callback data.
Imports LabTech.Interfaces
Imports System.Web
Imports LabTech

Public Class iPluginValidationPresenceCallback
    Implements LabTech.Interfaces.ICallbackProcessor2

    Private IASPHost As LabTech.Interfaces.IASPHost

    ReadOnly Property CallbackProcessorNumber As Integer Implements LabTech.Interfaces.ICallbackProcessor2.CallbackProcessorNumber
        Get
            Return 77454
        End Get
    End Property

    ReadOnly Property Name As String Implements LabTech.Interfaces.ICallbackProcessor2.Name
        Get
            Return "IxrotixGZPluginValidationPresenceCallback"
        End Get
    End Property

    Sub Decommission() Implements LabTech.Interfaces.ICallbackProcessor2.Decommission
    End Sub

    Sub Initialize(host As LabTech.Interfaces.IASPHost) Implements LabTech.Interfaces.ICallbackProcessor2.Initialize
        Me.IASPHost = host
    End Sub

    Function ProcessCallbackData2(callbackData As String, incomingRequest As HttpRequest, response As HttpResponse, host As IASPHost) As String Implements ICallbackProcessor2.ProcessCallbackData2
        response.StatusCode = 200
        Return "Plugin presence is confirmed."
    End Function

    ''' <summary>
    ''' The older entry point only logs and returns Nothing; presence is answered by
    ''' ProcessCallbackData2.
    ''' </summary>
    Function ProcessCallbackData(callbackData As String, incomingRequest As HttpRequest, host As IASPHost) As String Implements ICallbackProcessor.ProcessCallbackData
        LogEvent("DEBUG: Start ProcessCallbackData", False)
        Return Nothing
    End Function
End Class
