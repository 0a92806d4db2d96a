''' <summary>
''' Usage types; None is zero, so an unset value reads as None.
''' </summary>
Public Enum CWManageUsageTypeDto
    None = 0
    Billing = 1
End Enum
