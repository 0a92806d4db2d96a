' Stores the default install-package settings through the API and converts them into the
' package-creation shape. SavePackageDefaultsSettings copies dashboard values into a DTO, PUTs it,
' and returns the converted package. GetPackageDefaults GETs the stored DTO and converts it the
' same way. Both use CreateDefaultPackage, so saved and fetched defaults map identically.
Imports LabTech.Interfaces

Public Class PackageDefaultsService
    Private Property _objHost As IControlCenter

    Sub New(objHost As IControlCenter)
        _objHost = objHost
    End Sub

    ''' <summary>
    ''' No return type is declared, so the PackageDetails.Create result comes back as Object.
    ''' Encryption, patch management and EDR are copied only when the license manages them;
    ''' otherwise they keep the DTO's default.
    ''' </summary>
    Public Function SavePackageDefaultsSettings(ByVal mspLicenseInfo As BridaTix_API_Response_getLicenseInfo, ByVal packageDefaultsDashboardValues As PackageDefaultsDashboardValues)
        Dim model As New PackageDefaultsDto

        model.AdvancedThreatControl = packageDefaultsDashboardValues.AdvancedThreatControl
        model.AdvancedAntiExploit = packageDefaultsDashboardValues.AdvancedAntiExploit
        model.Firewall = packageDefaultsDashboardValues.Firewall
        model.ContentControl = packageDefaultsDashboardValues.ContentControl
        model.NetworkAttackDefense = packageDefaultsDashboardValues.NetworkAttackDefense
        model.DeviceControl = packageDefaultsDashboardValues.DeviceControl
        model.PowerUser = packageDefaultsDashboardValues.PowerUser
        If mspLicenseInfo.result.manageEncryption Then
            model.Encryption = packageDefaultsDashboardValues.Encryption
        End If
        If mspLicenseInfo.result.managePatchManagement Then
            model.PatchManagement = packageDefaultsDashboardValues.PatchManagement
        End If
        If mspLicenseInfo.result.manageEventCorrelator Then
            model.EdrSensor = packageDefaultsDashboardValues.EdrSensor
        End If
        model.Exchange = packageDefaultsDashboardValues.Exchange
        model.RemoveCompetitors = packageDefaultsDashboardValues.RemoveCompetitors
        model.UninstallPassword = packageDefaultsDashboardValues.UninstallPassword
        model.Language = packageDefaultsDashboardValues.Language

        ClientApiHttpClient.PutRequest(Of PackageDefaultsDto)(_objHost, "/api/packagedefaults", model)

        ' The returned package is built from the local model, not from anything the PUT returns.
        Return CreateDefaultPackage(model)
    End Function

    Public Function GetPackageDefaults()
        Dim packageDefaults = ClientApiHttpClient.GetRequest(Of PackageDefaultsDto)(_objHost, "/api/packagedefaults")

        Return CreateDefaultPackage(packageDefaults)
    End Function

    ''' <summary>
    ''' Flags become 1 or 0 through Convert.ToInt32, with Nothing giving 0, and antimalware is
    ''' always 1. For example, Firewall True and Encryption Nothing yield firewall 1 and encryption
    ''' 0. Scan mode and deployment options are not set here.
    ''' </summary>
    Public Shared Function CreateDefaultPackage(packageDefaults As PackageDefaultsDto) As PackageDetails.Create
        Dim package As New PackageDetails.Create With {
            .modules = New PackageDetails.Definitions.Modules With {
                .antimalware = 1,
                .advancedAntiExploit = Convert.ToInt32(packageDefaults.AdvancedAntiExploit),
                .atc = Convert.ToInt32(packageDefaults.AdvancedThreatControl),
                .contentControl = Convert.ToInt32(packageDefaults.ContentControl),
                .deviceControl = Convert.ToInt32(packageDefaults.DeviceControl),
                .edrSensor = Convert.ToInt32(packageDefaults.EdrSensor),
                .encryption = Convert.ToInt32(packageDefaults.Encryption),
                .firewall = Convert.ToInt32(packageDefaults.Firewall),
                .networkAttackDefense = Convert.ToInt32(packageDefaults.NetworkAttackDefense),
                .patchManagement = Convert.ToInt32(packageDefaults.PatchManagement),
                .powerUser = Convert.ToInt32(packageDefaults.PowerUser)
            },
            .settings = New PackageDetails.Definitions.Settings.Create With {
                .removeCompetitors = Convert.ToInt32(packageDefaults.RemoveCompetitors),
                .uninstallPassword = IIf(packageDefaults.UninstallPassword Is Nothing, "", packageDefaults.UninstallPassword)
            },
            .roles = New PackageDetails.Definitions.Roles With {
                .exchange = Convert.ToInt32(packageDefaults.Exchange)
            },
            .language = packageDefaults.Language
        }

        Return package
    End Function
End Class
