''' <summary>
''' Set of on/off flags, one per security module, where each property records whether that module is
''' included; plain data with no behavior.
''' </summary>
Public Class PackageModules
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
End Class
