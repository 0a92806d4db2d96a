' Changes a client's product type. ChangeProductType picks a source package by the form's
' configuration mode and builds a product model from it. It then PATCHes the client association's
' feature sync mode and PUTs the new product settings to the client's subscription.
' CreateNewProductType converts the package-creation shape into the API product model through
' private helpers, each masking licensed-only features with the MSP license flags. Several helpers
' catch any exception and return Nothing, so a missing package section yields a null part rather
' than an error.
Imports LabTech.Interfaces
Imports System.Web.Script.Serialization

Public Class ProductTypeService
    Private Property _objHost As IControlCenter
    Private JSS As New JavaScriptSerializer

    Sub New(objHost As IControlCenter)
        _objHost = objHost
    End Sub

    ''' <summary>
    ''' F_CA supplies the configuration mode, the selected add-ons, the product type and, for the
    ''' custom mode, the deployment package. clientId is used both to find the association and in
    ''' the subscription URL.
    ''' </summary>
    Public Sub ChangeProductType(F_CA As FrmCompanySync, clientId As Object, mspLicenseInfo As BridaTix_API_Response_getLicenseInfo)
        Dim newProductSettings As ChangeCompanyProductTypeDto
        ' Default mode fetches the stored package defaults from the API and converts them through
        ' PackageDefaultsService.
        If F_CA.ConfigureTypes = ConfigureTypes.CreateDefaultPackage Then
            Dim pds As New PackageDefaultsService(Me._objHost)
            Dim defautlPackage As PackageDetails.Create = pds.GetPackageDefaults()
            newProductSettings = New ChangeCompanyProductTypeDto With {
                .ParentId = Nothing,
                .ProductTypeModel = CreateNewProductType(defautlPackage, F_CA.SelectedAddons, F_CA.ProductType, mspLicenseInfo)
            }
        ElseIf F_CA.ConfigureTypes = ConfigureTypes.UseCustomPackage Then
            ' Custom mode uses the package the user configured on the form as it is.
            newProductSettings = New ChangeCompanyProductTypeDto With {
                .ParentId = Nothing,
                .ProductTypeModel = CreateNewProductType(F_CA.DeploymentPackage, F_CA.SelectedAddons, F_CA.ProductType, mspLicenseInfo)
            }
        ElseIf F_CA.ConfigureTypes = ConfigureTypes.SyncWithPolicy Then
            ' Policy-sync mode builds its package through PackagesService, which needs the API
            ' access URL and key read by Functions.
            Dim ps As New PackagesService(Me._objHost, Functions._getAPIACCESSURL(Me._objHost), Functions._getAPIKEY(Me._objHost))
            Dim defautlPackage As PackageDetails.Create = ps.CreateSyncWithPolicyPackage()
            newProductSettings = New ChangeCompanyProductTypeDto With {
                .ParentId = Nothing,
                .ProductTypeModel = CreateNewProductType(defautlPackage, F_CA.SelectedAddons, F_CA.ProductType, mspLicenseInfo)
            }
        End If
        ' For any other ConfigureTypes value, newProductSettings stays Nothing, this line is
        ' skipped, and the PUT below gets Nothing as its body.
        If newProductSettings IsNot Nothing Then newProductSettings.ProductTypeModel.ConfigureType = F_CA.ConfigureTypes

        ' Only SyncWithPolicy maps to the policy sync mode; both package-based modes map to
        ' SyncWithCompanyProductType.
        Dim featureSyncMode As FeaturesSyncMode = If(F_CA.ConfigureTypes = ConfigureTypes.SyncWithPolicy, FeaturesSyncMode.SyncWithPolicy, FeaturesSyncMode.SyncWithCompanyProductType)

        Dim companyAssociationsService As New CompanyAssociationsService(Me._objHost)
        Dim clientAssociation = companyAssociationsService.GetClientAssociation(clientId.ToString())
        ' The association's Id, not the client id, forms this URL; for example, Id 42 gives
        ' /api/clientassociations/42.
        Dim associationUrl = $"{"/api/clientassociations"}/{clientAssociation.Id}"
        Functions.LogEvent($"DEBUG: Send request with the new value for featuresSyncMode property to {associationUrl}")
        ' The sync mode is sent before the product type, so the two calls run in this fixed order
        ' on every change.
        ClientApiHttpClient.PatchRequest(Of FeaturesSyncMode)(Me._objHost, associationUrl, featureSyncMode)

        Dim subscriptionUrl = $"{"/api/clientsubscriptions"}/{clientId}"
        Functions.LogEvent($"DEBUG: Send request with the new product type to {subscriptionUrl}")
        ClientApiHttpClient.PutRequest(Of ChangeCompanyProductTypeDto)(Me._objHost, subscriptionUrl, newProductSettings)

        Functions.LogEvent($"DEBUG: Product type updated for client {clientId}")
    End Sub

    ''' <summary>
    ''' Each part is built independently. Scan mode, roles and deployment options may come back
    ''' Nothing when the package lacks them, while missing modules or settings throw.
    ''' </summary>
    Public Function CreateNewProductType(packageDetails As PackageDetails.Create, addons As licenseSubscription, productType As ProductTypes, mspLicenseInfo As BridaTix_API_Response_getLicenseInfo) As ProductTypeModel
        Dim productModules As PackageModules = SetPackageModules(packageDetails.modules, mspLicenseInfo)
        ' The language comes from the package's top-level Language, not from its settings section.
        Dim settings As PackageSettings = SetPackageSettings(packageDetails.settings, packageDetails.Language)
        Dim productAddons As ProductAddons = SetProductAddons(addons, mspLicenseInfo)
        Dim scanMode = SetPackageScanMode(packageDetails.scanMode)
        Dim roles As PackageRoles = SetPackageRoles(packageDetails.roles, mspLicenseInfo)
        Dim DeploymentOptions As PackageDeploymentOptions = SetPackageDeploymentOptions(packageDetails.deploymentOptions)

        Dim productPackageTypeMode As New ProductPackageModel With {
            .Modules = productModules,
            .Settings = settings,
            .ScanMode = scanMode,
            .Roles = roles,
            .DeploymentOptions = DeploymentOptions
        }

        Return New ProductTypeModel With {
            .ProductType = productType,
            .ProductAddons = productAddons,
            .ProductPackage = productPackageTypeMode
        }
    End Function

    ''' <summary>
    ''' No return type is declared, so the result is returned as Object. Modules outside the license
    ''' are forced to False. Licensed EDR, encryption and patch management pass the raw package
    ''' value through instead of testing it against 0.
    ''' </summary>
    Private Function SetPackageModules(packageModules As PackageDetails.Definitions.Modules, mspLicenseInfo As BridaTix_API_Response_getLicenseInfo)
        Dim modules As New PackageModules With {
            .AdvancedAntiExploit = packageModules.advancedAntiExploit <> 0,
            .AdvancedThreatControl = packageModules.atc <> 0,
            .DeviceControl = packageModules.deviceControl <> 0,
            .EdrSensor = If(mspLicenseInfo.result.manageEventCorrelator, packageModules.edrSensor, False),
            .Encryption = If(mspLicenseInfo.result.manageEncryption, packageModules.encryption, False),
            .Firewall = packageModules.firewall <> 0,
            .ContentControl = packageModules.contentControl <> 0,
            .NetworkAttackDefense = packageModules.networkAttackDefense <> 0,
            .PowerUser = packageModules.powerUser <> 0,
            .PatchManagement = If(mspLicenseInfo.result.managePatchManagement, packageModules.patchManagement, False)
        }

        Return modules
    End Function

    ''' <summary>
    ''' There is no Try here, so a package without settings throws a NullReferenceException to the
    ''' caller. A removeCompetitors of 1 becomes True and 0 becomes False.
    ''' </summary>
    Private Function SetPackageSettings(packageSettings As PackageDetails.Definitions.Settings.Create, language As String)
        Dim settings As New PackageSettings With {
                .RemoveCompetitors = packageSettings.removeCompetitors <> 0,
                .UninstallPassword = packageSettings.uninstallPassword,
                .Language = language
        }

        Return settings
    End Function

    ''' <summary>
    ''' A package with no deploymentOptions object throws on the first member read, and the catch
    ''' returns Nothing.
    ''' </summary>
    Private Function SetPackageDeploymentOptions(packageDeploymentOptions As PackageDetails.Definitions.DeploymentOptions) As PackageDeploymentOptions
        Try
            Dim newDeploymentOptions As New PackageDeploymentOptions With {
                .Type = packageDeploymentOptions.type,
                .ProxySettings = New PackageCommunicationProxySettings With {
                    .ProxyServer = packageDeploymentOptions.proxyServer,
                    .ProxyUsername = packageDeploymentOptions.proxyUsername,
                    .ProxyPassword = packageDeploymentOptions.proxyPassword,
                    .ProxyPort = packageDeploymentOptions.proxyPort
                },
                .RelayId = packageDeploymentOptions.relayId,
                .UseCommunicationProxy = packageDeploymentOptions.useCommunicationProxy
            }
            Return newDeploymentOptions
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function SetPackageRoles(packageRoles As PackageDetails.Definitions.Roles, mspLicenseInfo As BridaTix_API_Response_getLicenseInfo) As PackageRoles
        Try
            ' Exchange is kept only when the license manages Exchange; otherwise it is False.
            Dim roles As New PackageRoles With {
                .Exchange = If(mspLicenseInfo.result.manageExchange, packageRoles.exchange, False)
            }

            Return roles
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Computers carry only a main engine, while EC2 and virtual machines carry a main and a
    ''' fallback. Each absent target stays Nothing, and an absent scanMode makes the whole result
    ''' Nothing.
    ''' </summary>
    Private Function SetPackageScanMode(packageScanMode As PackageDetails.Definitions.ScanMode) As PackageScanMode
        Try
            Dim scanMode As New PackageScanMode With {
                .ScanType = packageScanMode.type,
                .Computers = If(packageScanMode.computers Is Nothing, Nothing, New PackageScanEngineConfiguration With {
                    .Main = packageScanMode.computers.main
                }),
                .EC2 = If(packageScanMode.ec2 Is Nothing, Nothing, New PackageScanEngineConfiguration With {
                    .Main = packageScanMode.ec2.main,
                    .Fallback = packageScanMode.ec2.fallback
                }),
                .VirtualMachines = If(packageScanMode.vms Is Nothing, Nothing, New PackageScanEngineConfiguration With {
                    .Main = packageScanMode.vms.main,
                    .Fallback = packageScanMode.vms.fallback
                })
            }
            Return scanMode
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Unlicensed add-ons are set to Nothing (null) rather than False. Each add-on value is read
    ''' only when its license flag is True. A Nothing productAddons with no licensed add-ons
    ''' therefore still yields an all-null object, while with any licensed add-on it throws and
    ''' Nothing is returned.
    ''' </summary>
    Private Function SetProductAddons(productAddons As licenseSubscription, mspLicenseInfo As BridaTix_API_Response_getLicenseInfo) As ProductAddons
        Try
            Dim addons As New ProductAddons With {
                .EmailSecurity = If(mspLicenseInfo.result.manageEmailSecurity, productAddons.manageEmailSecurity, CType(Nothing, Boolean?)),
                .Encryption = If(mspLicenseInfo.result.manageEncryption, productAddons.manageEncryption, CType(Nothing, Boolean?)),
                .Exchange = If(mspLicenseInfo.result.manageExchange, productAddons.manageExchange, CType(Nothing, Boolean?)),
                .RemoteEnginesScanning = If(mspLicenseInfo.result.manageRemoteEnginesScanning, productAddons.manageRemoteEnginesScanning, CType(Nothing, Boolean?)),
                .HyperDetect = If(mspLicenseInfo.result.manageHyperDetect, productAddons.manageHyperDetect, CType(Nothing, Boolean?)),
                .SandboxAnalyzer = If(mspLicenseInfo.result.manageSandboxAnalyzer, productAddons.manageSandboxAnalyzer, CType(Nothing, Boolean?)),
                .EventCorrelator = If(mspLicenseInfo.result.manageEventCorrelator, productAddons.manageEventCorrelator, CType(Nothing, Boolean?)),
                .PatchManagement = If(mspLicenseInfo.result.managePatchManagement, productAddons.managePatchManagement, CType(Nothing, Boolean?))
            }
            Return addons
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
