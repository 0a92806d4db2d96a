''' <summary>
''' Holds a deserialized getLicenseInfo reply: the echoed id, the protocol version, and either
''' result or error.
''' </summary>
Public Class BridaTix_API_Response_getLicenseInfo
    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As getLicenseInfo_Result
    Public Property [error] As [error] = Nothing
End Class
