''' <summary>
''' JSON-RPC reply to package creation, where result is an object carrying a success flag and a list
''' of record strings.
''' </summary>
Public Class BridaTix_API_Response_createPackage

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As createPackage_Result
    Public Property [error] As SysaNex.[error] = Nothing

End Class

Public Class createPackage_Result

    Public Property success As Boolean
    Public Property records As List(Of String)

End Class
