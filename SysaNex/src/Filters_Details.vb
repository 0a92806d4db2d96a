''' <summary>
''' Holds the hardwareId, macs and ssid strings. Each is Nothing by default.
''' </summary>
Public Class Filters_Details
    Property hardwareId As String
    Property macs As String
    Property ssid As String
End Class
