''' <summary>
''' Groups inventory items keyed by integer id with a list of policy ids.
''' </summary>
Public Class NetworkInventoryDetails
    Public Property EndpointDetailsDictionary As Dictionary(Of Integer, getNetworkInventoryItems_Item)
    Public Property PolicyIds As List(Of String)
End Class
