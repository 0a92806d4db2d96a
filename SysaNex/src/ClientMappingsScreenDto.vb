''' <summary>
''' Pairs CompanyDto and ClientMappingDto lists, both left Nothing until assigned.
''' </summary>
Public Class ClientMappingsScreenDto
    Public Property BridaTixCompanies As List(Of CompanyDto)
    Public Property ClientMappings As List(Of ClientMappingDto)
End Class
