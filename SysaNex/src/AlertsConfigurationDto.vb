''' <summary>
''' Settings for alerts: how many days of history to keep, plus the push-event configuration.
''' </summary>
Public Class AlertsConfigurationDto

    Public Property KeepHistoryDays As Integer

    Public Property PushEvents As PushEventsConfigurationDto

End Class
