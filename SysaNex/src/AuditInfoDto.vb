''' <summary>
''' Holds a client id together with the value before and after a change.
''' </summary>
Public Class AuditInfoDto

    Public Property ClientId As String

    Public Property OriginalValue As String

    Public Property CurrentValue As String

End Class
