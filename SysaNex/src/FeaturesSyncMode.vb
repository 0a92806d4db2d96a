''' <summary>
''' Only two distinct values: None and SyncWithCompanyProductType equal Package (0), and
''' SyncWithPolicy and ActivePolicy equal Policy (1).
''' </summary>
Public Enum FeaturesSyncMode
    Package = 0
    Policy = 1
    None = Package
    SyncWithCompanyProductType = Package
    SyncWithPolicy = Policy
    ActivePolicy = Policy
End Enum
