' Fetches the tenant configuration by calling ClientApiHttpClient.GetRequest on
' /api/endpoints/tenant with no parameters, through the host given at construction.
Imports LabTech.Interfaces

Public Class DeploymentSettingsService
  Dim WithEvents _objHost As LabTech.Interfaces.IControlCenter

  Public Sub New(ByVal objHost As LabTech.Interfaces.IControlCenter)
    _objHost = objHost
  End Sub

  Public Function LoadTenantConfiguration() As EmTenantDto

    Return ClientApiHttpClient.GetRequest(Of EmTenantDto)(_objHost, "/api/endpoints/tenant", Nothing)

  End Function
End Class
