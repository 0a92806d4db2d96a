''' <summary>
''' Outcome of validating a callback URL, with its host, a change indicator and any error message.
''' </summary>
Public Class ValidationCallbackUrlResult

    Public Property IsValid As Boolean

    Public Property CallbackUrlHost As String

    Public Property HasChanged As Integer

    Public Property ErrorMessage As String

End Class

Public Enum UpdatePushEventHost
    NotSet = -1
    Clean = 0
    Dirty = 1
End Enum
