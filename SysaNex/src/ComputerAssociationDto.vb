''' <summary>
''' Links an RMM endpoint id to BridaTix hardware and endpoint ids.
''' </summary>
Public Class ComputerAssociationDto
    Public Property RmmEndpointId As String
    Public Property BridaTixHardwareId As String
    Public Property BridaTixEndpointId As String
End Class
