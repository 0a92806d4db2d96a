''' <summary>
''' Same fields as CompanyAssociationDto minus its integer Id, plus a CreateGroups flag;
''' LastModifiedDate is likewise nullable.
''' </summary>
Public Class CompanyMappingDto
    Public Property RmmCompanyId As String
    Public Property BridaTixCompanyId As String
    Public Property CreatedDate As Date
    Public Property LastModifiedDate As Date?
    Public Property CreateGroups As Boolean
    Public Property PackageConfiguration As String
    Public Property FeaturesSyncMode As FeaturesSyncMode
End Class
