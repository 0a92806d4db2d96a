' Sends plugin log entries to a remote logging endpoint through ClientApiHttpClient. Each severity
' method wraps its message in a PluginLogDto with a fixed LoggingLevel and passes it to
' LogMessage, which does the sending. An entry is posted only while RMM unification registration
' is reported as active. Logging failures never reach the caller.
Imports LabTech.Interfaces

Module AppInsightsLogger
    Public IsRmmActive As Boolean?
    Public Sub LogMessage(ByVal controlCenter As IControlCenter, ByVal pluginLog As PluginLogDto)
        Try
            If Not IsRmmActive Then IsRmmActive = IntegrationStatusService.IsRmmUnificationRegistrationActive(controlCenter)
            ' The registration status is queried on every call, so an entry is posted or dropped
            ' according to the status at that moment.
            If IntegrationStatusService.IsRmmUnificationRegistrationActive(controlCenter) Then
                ClientApiHttpClient.PostRequest(controlCenter, "/api/logging/pluginlog", pluginLog)
            End If
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Public Sub LogTrace(ByVal controlCenter As IControlCenter, ByVal message As String)
        Dim pluginLog As New PluginLogDto With {
            .Content = message,
            .SeverityLevel = LoggingLevel.Trace
        }
        LogMessage(controlCenter, pluginLog)
    End Sub
    Public Sub LogDebug(ByVal controlCenter As IControlCenter, ByVal message As String)
        Dim pluginLog As New PluginLogDto With {
            .Content = message,
            .SeverityLevel = LoggingLevel.Debug
        }
        LogMessage(controlCenter, pluginLog)
    End Sub
    Public Sub LogInfo(ByVal controlCenter As IControlCenter, ByVal message As String)
        Dim pluginLog As New PluginLogDto With {
            .Content = message,
            .SeverityLevel = LoggingLevel.Information
        }
        LogMessage(controlCenter, pluginLog)
    End Sub
    Public Sub LogWarning(ByVal controlCenter As IControlCenter, ByVal message As String)
        Dim pluginLog As New PluginLogDto With {
            .Content = message,
            .SeverityLevel = LoggingLevel.Warning
        }
        LogMessage(controlCenter, pluginLog)
    End Sub
    Public Sub LogError(ByVal controlCenter As IControlCenter, ByVal message As String)
        Dim pluginLog As New PluginLogDto With {
            .Content = message,
            .SeverityLevel = LoggingLevel.LError
        }
        LogMessage(controlCenter, pluginLog)
    End Sub
End Module
