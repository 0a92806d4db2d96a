''' <summary>
''' Data classes with no logic that describe one paged endpoint-list exchange:
''' getEndpointsList_Params carries the request (parent id, page number and size, managed flag and
''' nested filters), and bridaTix_API_Response_getEndpointsList is the reply envelope whose result
''' holds paging counts and a List of getEndpointsList_Item. The envelope keeps id, jsonrpc, result
''' and [error] side by side in JSON-RPC style. [error] starts as Nothing, so callers can check it
''' before reading result.
''' </summary>
Public Class bridaTix_API_Response_getEndpointsList
    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As getEndpointsList_Result
    Public Property [error] As [error] = Nothing
End Class

Public Class getEndpointsList_Params
    Public Property parentId As String
    Public Property page As Integer
    Public Property perPage As Integer
    Public Property isManaged As Boolean
    Public Property filters As getEndpointsList_Params_Filters
End Class

Public Class getEndpointsList_Params_Filters
    Public Property depth As Filters_Depth
    Public Property details As Filters_Details
End Class

Public Class getEndpointsList_Params_Filters_Security
    Public Property management As getEndpointsList_Params_Filters_Security_Management
End Class

Public Class getEndpointsList_Params_Filters_Security_Management
    Public Property managedWithbest As Boolean
    Public Property managedExchangeServers As Boolean
    Public Property managedRelays As Boolean
    Public Property securityServers As Boolean
End Class

Public Class getEndpointsList_Result
    Public Property total As Integer
    Public Property page As Integer
    Public Property perPage As Integer
    Public Property pagesCount As Integer
    ''' <summary>
    ''' Nothing here creates the list, so it stays Nothing unless something fills it; check it
    ''' before iterating.
    ''' </summary>
    Public Property items As List(Of getEndpointsList_Item)
End Class

Public Class getEndpointsList_Item
    Public Property id As String
    Public Property name As String
    Public Property label As String
    Public Property fqdn As String
    Public Property groupId As String
    Public Property isManaged As Boolean
    Public Property machineType As Integer
    Public Property operatingSystemVersion As String
    Public Property ip As String
    Public Property macs As String()
    Public Property ssid As String
    Public Property managedWithBest As Boolean
End Class
