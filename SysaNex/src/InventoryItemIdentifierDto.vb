''' <summary>
''' Names one inventory item by its entity type and id.
''' </summary>
Public Class InventoryItemIdentifierDto
    Public Property ItemType As InventoryEntityType
    Public Property ItemId As String
End Class
