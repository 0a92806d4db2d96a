''' <summary>
''' Push-event settings: the callback target, the authorization header value and the subscriptions
''' for each event type.
''' </summary>
Public Class PushEventsConfigurationDto

    Public Property CallbackUrl As String

    Public Property AuthorizationHeader As String

    Public Property EventsSubscriptions As PushEventsSubscriptionsDto

End Class
