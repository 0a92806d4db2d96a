''' <summary>
''' Links an RmmCompanyId to a BridaTixCompanyId under an integer Id; LastModifiedDate stays Nothing
''' until set.
''' </summary>
Public Class CompanyAssociationDto
    Public Property Id As Integer
    Public Property RmmCompanyId As String
    Public Property BridaTixCompanyId As String
    Public Property CreatedDate As Date
    Public Property LastModifiedDate As Date?
    Public Property PackageConfiguration As String
    Public Property FeaturesSyncMode As FeaturesSyncMode
End Class
