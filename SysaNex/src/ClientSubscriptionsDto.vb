''' <summary>
''' Records one client's LicenseSubscriptionType, an integer AssignedProductType and eight nullable
''' feature flags; each flag can be Nothing as well as True or False, so it can stay unset.
''' </summary>
Public Class ClientSubscriptionsDto
    Public Property ClientId As String
    Public Property SubscriptionType As LicenseSubscriptionType
    Public Property AssignedProductType As Integer
    Public Property EmailSecurity As Boolean?
    Public Property PatchManagement As Boolean?
    Public Property Edr As Boolean?
    Public Property SecurityForExchange As Boolean?
    Public Property SandboxAnalyzer As Boolean?
    Public Property FullDiskEncryption As Boolean?
    Public Property HyperDetect As Boolean?
    Public Property SecurityForVirtualizedEnvironments As Boolean?
End Class
