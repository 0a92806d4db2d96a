''' <summary>
''' On-demand endpoint sync request: admin id, manual-schedule flag, items to sync.
''' </summary>
Public Class SynchronizeEndpointsTaskOnDemandDto
    Public Property AdminId As String
    Public Property IsManualScheduled As Boolean
    Public Property SyncItemIdentifiers As List(Of InventoryItemIdentifierDto)
End Class
