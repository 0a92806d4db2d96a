''' <summary>
''' Links a numeric computer id to endpoint and policy ids; PolicyId starts empty rather than
''' Nothing.
''' </summary>
Public Class EndpointInfo
    Public Property ComputerId As Integer
    Public Property EndpointId As String
    Public Property PolicyId As String = ""
End Class
