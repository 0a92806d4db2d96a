''' <summary>
''' Nullable on/off flags for product add-ons, where Nothing leaves an add-on's state unspecified
''' rather than false.
''' </summary>
Public Class ProductAddons

    Public Property Exchange As Boolean?
    Public Property EmailSecurity As Boolean?
    Public Property Encryption As Boolean?
    Public Property RemoteEnginesScanning As Boolean?
    Public Property HyperDetect As Boolean?
    Public Property SandboxAnalyzer As Boolean?
    Public Property EventCorrelator As Boolean?
    Public Property PatchManagement As Boolean?
End Class
