''' <summary>
''' Holds a user's id, sid and name for a push notification event.
''' </summary>
Public Class bridaTix_PushNotifications_Params_Event_User
    Public Property id As String
    Public Property sid As String
    Public Property name As String
End Class
