' Carries two DataTables together: client mappings and BridaTix companies.
Imports System.Data
Public Class ClientMappingsData
    Public Property ClientMappingsDataTable As DataTable
    Public Property BridaTixCompaniesDataTable As DataTable
End Class
