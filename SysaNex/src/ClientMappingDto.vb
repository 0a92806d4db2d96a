''' <summary>
''' Pairs a ClientId with a BridaTixId, an ExclusionId and a CreateGroups flag.
''' </summary>
Public Class ClientMappingDto
    Public Property ClientId As String
    Public Property BridaTixId As String

    Public Property ExclusionId As String
    Public Property CreateGroups As Boolean
End Class
