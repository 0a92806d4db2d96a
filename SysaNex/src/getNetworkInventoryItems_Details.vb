''' <summary>
''' Per-machine details nested in an inventory item: label, FQDN, group, operating system, IP, SSID
''' and several management flags. The parentheses after macs make it a String array, and policy
''' reuses the type of another response's policy section.
''' </summary>
Public Class getNetworkInventoryItems_Details

    Public Property label As String
    Public Property fqdn As String
    Public Property groupId As String
    Public Property isManaged As Boolean
    Public Property machineType As Integer
    Public Property operatingSystemVersion As String
    Public Property ip As String
    Public Property macs() As String
    Public Property ssid As String
    Public Property managedWithBest As Boolean
    Public Property managedExchangeServer As Boolean
    Public Property managedRelay As Boolean
    Public Property policy As getManagedEndpointDetails_Policy

End Class
