''' <summary>
''' Identifies one RMM endpoint in an exclusion record with an integer Id.
''' </summary>
Public Class ComputerExclusionDto
    Public Property Id As Integer
    Public Property RmmEndpointId As String
End Class
