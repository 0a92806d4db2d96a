''' <summary>
''' Log entry content with severity, posted by AppInsightsLogger.LogMessage.
''' </summary>
Public Class PluginLogDto
    Public Property Content As String
    Public Property SeverityLevel As LoggingLevel
End Class
