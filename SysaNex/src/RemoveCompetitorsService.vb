Imports LabTech.Interfaces

''' <summary>
''' Reads the details (modules, product type, competitor removal) of the package mapped to a
''' computer's client and location.
''' </summary>
Public Class RemoveCompetitorsService
    Public Function GetPackageDetailsByComputerInfo(objHost As IControlCenter, accessUrl As String, apiKey As String, clientId As Object, locationId As Object) As bridaTix_API_Response_getPackageDetails
        Dim packagesService As New PackagesService(objHost, accessUrl, apiKey)
        Dim packageInfo As PackageInfoDto = packagesService.GetPackageInfoByLocation(CStr(clientId), CStr(locationId))
        Return BridaTix_API.getPackageDetails(accessUrl, apiKey, New getPackageDetails_Params With {.packageId = packageInfo?.Id})
    End Function
End Class
