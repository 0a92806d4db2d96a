''' <summary>
''' Update payload for tenant settings: three automatic-handling flags and an endpoint synchronize
''' mode.
''' </summary>
Public Class EmTenantConfigForUpdateDto
    Public Property RogueEndpointFoundAuto As Boolean
    Public Property DestinationMovedAuto As Boolean
    Public Property DestinationDeletedAuto As Boolean
    Public Property SynchronizeEndpointMode As EmSynchronizeMode
End Class
