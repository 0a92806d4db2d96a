''' <summary>
''' Describes the product to deploy as a tree: the product type and configure mode at the top, then
''' a package built from modules, scan mode, settings, roles and deployment options. Scan mode
''' chooses a main and a fallback engine separately for computers, virtual machines and EC2.
''' Deployment options carry a relay ID and proxy settings that apply when a communication proxy is
''' used. Nested objects are not created by these classes, so a freshly constructed model has them
''' as Nothing.
''' </summary>
Public Class ProductTypeModel
    Public Property ProductType As ProductTypeEnum
    Public Property ProductPackage As ProductPackageModel
    Public Property ProductAddons As ProductAddons
    Public Property ConfigureType As ConfigureTypesEnum
End Class

Public Class ProductPackageModel
    Public Property Modules As PackageModules
    Public Property ScanMode As PackageScanMode
    Public Property Settings As PackageSettings
    Public Property Roles As PackageRoles
    Public Property DeploymentOptions As PackageDeploymentOptions
End Class

Public Class PackageDeploymentOptions
    ''' <summary>
    ''' Packages use IxrotixCloud unless Type is set otherwise.
    ''' </summary>
    Public Property Type As DeploymentTypes = DeploymentTypes.IxrotixCloud
    Public Property RelayId As String
    Public Property UseCommunicationProxy As Boolean
    Public Property ProxySettings As PackageCommunicationProxySettings
End Class

Public Class PackageCommunicationProxySettings
    Public Property ProxyServer As String
    ''' <summary>
    ''' Nullable so that "no port given" can be told apart from port zero.
    ''' </summary>
    Public Property ProxyPort As Integer?
    Public Property ProxyUsername As String
    Public Property ProxyPassword As String
End Class

Public Class PackageRoles
    Public Property Exchange As Boolean
End Class

Public Class PackageSettings
    Public Property RemoveCompetitors As Boolean
    Public Property UninstallPassword As String
    Public Property Language As String
End Class

Public Class PackageScanMode

    ''' <summary>
    ''' A new scan mode is Automatic until a caller sets a different type.
    ''' </summary>
    Public Property ScanType As PackageScanModeType = PackageScanModeType.Automatic

    Public Property Computers As PackageScanEngineConfiguration

    Public Property VirtualMachines As PackageScanEngineConfiguration

    Public Property EC2 As PackageScanEngineConfiguration

End Class

Public Class PackageScanEngineConfiguration


    Public Property Main As PackageScanEngineType


    Public Property Fallback As PackageScanEngineType

End Class
