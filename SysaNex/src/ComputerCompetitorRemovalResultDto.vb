''' <summary>
''' Pairs BridaTix and RMM company and computer ids with a Content string for competitor removal.
''' </summary>
Public Class ComputerCompetitorRemovalResultDto
    Public Property BridaTixCompanyId As String
    Public Property BridaTixEndpointId As String
    Public Property RmmComputerId As String
    Public Property RmmCompanyId As String
    Public Property Content As String
End Class
