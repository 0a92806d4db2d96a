''' <summary>
''' Endpoint synchronization settings: flags for which situations are handled automatically, whether
''' a deployment window is used, label setting, and the sync mode.
''' </summary>
Public Class EmSynchronizeEndpointSettingsDto
    Public Property MissingAssociationAuto As Boolean
    Public Property RogueEndpointFoundAuto As Boolean
    Public Property UseDeploymentWindow As Boolean
    Public Property DestinationMovedAuto As Boolean
    Public Property DestinationDeletedAuto As Boolean
    Public Property DestinationGenesisAuto As Boolean
    Public Property SetLabelInGz As Boolean
    Public Property SynchronizeEndpointMode As EmSynchronizeMode
End Class
