''' <summary>
''' Carries a ParentId together with the ProductTypeModel to apply.
''' </summary>
Public Class ChangeCompanyProductTypeDto
    Public Property ParentId As String
    Public Property ProductTypeModel As ProductTypeModel
End Class
