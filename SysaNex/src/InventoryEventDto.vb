''' <summary>
''' Describes an inventory event by type name and InventoryEntityType, item ids and names on both
''' the Rmm and BridaTix sides, title, description and handling actions.
''' </summary>
Public Class InventoryEventDto

    Public Property EventTypeName As String
    Public Property EntityType As InventoryEntityType
    Public Property RmmItemId As String
    Public Property RmmItemName As String
    Public Property BridaTixItemId As String
    Public Property BridaTixItemName As String
    Public Property Title As String
    Public Property Description As String
    Public Property HandlingActions As List(Of InventoryEventActionDto)

End Class
