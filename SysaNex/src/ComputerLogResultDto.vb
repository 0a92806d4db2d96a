''' <summary>
''' Has the same id layout as the removal result, with a log Content string.
''' </summary>
Public Class ComputerLogResultDto
    Public Property BridaTixCompanyId As String
    Public Property BridaTixEndpointId As String
    Public Property RmmComputerId As String
    Public Property RmmCompanyId As String
    Public Property Content As String
End Class
