''' <summary>
''' Type starts as BridaTixLicenseType.UNDEFINED. Every manage flag is a nullable Boolean that
''' starts at False instead of Nothing, so unset flags read False. assignedProductType starts at
''' ProductTypes.BEST.
''' </summary>
Public Class licenseSubscription
    Property type As BridaTixLicenseType = BridaTixLicenseType.UNDEFINED
    Property manageExchange As Boolean? = False
    Property manageEncryption As Boolean? = False
    Property manageRemoteEnginesScanning As Boolean? = False
    Property manageHyperDetect As Boolean? = False
    Property manageSandboxAnalyzer As Boolean? = False
    Property managePatchManagement As Boolean? = False
    Property manageEventCorrelator As Boolean? = False
    Property manageEmailSecurity As Boolean? = False
    Property assignedProductType As ProductTypes? = ProductTypes.BEST
End Class
