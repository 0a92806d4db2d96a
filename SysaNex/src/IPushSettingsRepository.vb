''' <summary>
''' Push settings contract: saving takes a history retention in days, and both reads are keyed by an
''' API key.
''' </summary>
Public Interface IPushSettingsRepository
    Sub SavePushEventsSettings(pushEventsConfiguration As PushEventsConfigurationDto, keepHistoryDays As Integer)
    Function GetPushEventsConfiguration(apiKey As String, callbackUrl As String) As PushEventsConfigurationDto
    Function GetAuthorizationHeader(apiKey As String) As String
End Interface
