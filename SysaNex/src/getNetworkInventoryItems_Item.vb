''' <summary>
''' One inventory entry with its own ID, name and integer type, its parentId and companyId, and a
''' details object holding the machine-specific fields.
''' </summary>
Public Class getNetworkInventoryItems_Item

    Public Property id As String
    Public Property name As String
    Public Property type As Integer
    Public Property parentId As String
    Public Property companyId As String
    Public Property details As getNetworkInventoryItems_Details

End Class
