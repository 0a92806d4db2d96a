''' <summary>
''' Groups twelve Boolean package settings with UninstallPassword and Language strings; with no
''' initializers, a fresh instance has every Boolean False and both strings Nothing.
''' </summary>
Public Class PackageDefaultsDto

    Public Property AdvancedThreatControl As Boolean
    Public Property AdvancedAntiExploit As Boolean
    Public Property DeviceControl As Boolean
    Public Property EdrSensor As Boolean
    Public Property Encryption As Boolean
    Public Property Firewall As Boolean
    Public Property ContentControl As Boolean
    Public Property NetworkAttackDefense As Boolean
    Public Property PowerUser As Boolean
    Public Property PatchManagement As Boolean
    Public Property Exchange As Boolean
    Public Property RemoveCompetitors As Boolean
    Public Property UninstallPassword As String
    Public Property Language As String
End Class
