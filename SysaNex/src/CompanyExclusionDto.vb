''' <summary>
''' Names an excluded entity by id and ExclusionType, with a nullable LastModifiedDate.
''' </summary>
Public Class CompanyExclusionDto
    Public Property ExcludedEntityId As String
    Public Property ExclusionType As ExclusionType
    Public Property CreatedDate As Date
    Public Property LastModifiedDate As Date?
End Class
