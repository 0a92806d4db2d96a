''' <summary>
''' Bundles inventory synchronization settings: an integer mode and sync level, an Auto flag per
''' event kind such as rogue endpoints or moved destinations, prefix switches for takeover and
''' genesis plus the prefix text, reversal and group-creation flags, a package configuration level,
''' and integer values for association and destination cases.
''' </summary>
Public Class SynchronizeInventorySettingsDto

    Public Property SynchronizeInventoryMode As Integer

    Public Property RogueEndpointFoundAuto As Boolean

    Public Property DestinationGenesisAuto As Boolean

    Public Property DestinationMovedAuto As Boolean

    Public Property DestinationDeletedAuto As Boolean

    Public Property MissingAssociationFoundAuto As Boolean

    Public Property EligibleForUpgradeAuto As Boolean

    Public Property SourceGoneSuperNovaAuto As Boolean

    Public Property UsePrefixForTakeover As Boolean

    Public Property UsePrefixForGenesis As Boolean

    Public Property UsePrefixForGenesisMode As Integer

    Public Property IsSyncReversed As Boolean

    Public Property Prefix As String

    Public Property CreateGroups As Boolean

    Public Property PackageConfigurationLevel As PackageConfigurationLevel

    Public Property PrefixBasedAssociationMissing As Integer
    Public Property AssociationMissing As Integer
    Public Property DestinationDeleted As Integer
    Public Property DestinationMoved As Integer
    Public Property SyncLevel As Integer

End Class
