''' <summary>
''' Pairs an RMM item name with its BridaTix item name for one event.
''' </summary>
Public Class InventoryEvent
    Public Property EventType As InventoryEventType
    Public Property EventName As String
    Public Property RmmItemName As String
    Public Property BridaTixItemName As String
    Public Property EntityType As InventoryEntityType
End Class
