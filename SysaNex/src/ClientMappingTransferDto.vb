''' <summary>
''' Carries one client mapping between a client id and a BridaTixId, with its sync options and
''' last-update time.
''' </summary>
Public Class ClientMappingTransferDto

    Public Property ClientId As String

    Public Property BridaTixId As String

    Public Property CreateGroups As Boolean

    Public Property PackageConfiguration As String

    Public Property LastUpdated As Date

    Public Property FeaturesSyncMode As FeaturesSyncMode

End Class
