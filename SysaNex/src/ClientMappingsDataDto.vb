''' <summary>
''' Holds a list of ClientMappingDataItemDto entries plus one ProductTypeModel; both start as new
''' instances rather than Nothing.
''' </summary>
Public Class ClientMappingsDataDto
    Public Property ClientMappings As New List(Of ClientMappingDataItemDto)
    Public Property ProductType As New ProductTypeModel
End Class

''' <summary>
''' Item type for ClientMappings above.
''' </summary>
Public Class ClientMappingDataItemDto
    Public Property Name As String
    Public Property ClientId As String
    Public Property BridaTixId As String
    Public Property CreateGroups As Boolean
    Public Property FeaturesSyncMode As FeaturesSyncMode
End Class
