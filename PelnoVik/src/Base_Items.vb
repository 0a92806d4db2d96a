''' <summary>
''' Holds JSON-RPC message shapes: a request envelope with version and id, and a generic response
''' whose Error carries message, code and data.
''' </summary>
Public Class Base_Items
    Public Class APIRequest
        Public Jsonrpc As String
        Public Id As Integer
    End Class

    'If request is unsuccessful
    Public Class [Error]
        Public Property Message As String
        Public Property Code As Integer
        Public Property Data As [Object]
    End Class

    'If request is successful
    Public Class APIResponse(Of T)
        Public Property Jsonrpc As String
        Public Property Id As Integer
        ''' <summary>
        ''' T is chosen per call, so one response class fits every result type.
        ''' </summary>
        Public Property Result As T
        Public Property [Error] As [Error]
    End Class

#Region "User Request Enums"
    Public Class Commands
    End Class

#End Region
End Class
