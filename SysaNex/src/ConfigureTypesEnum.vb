''' <summary>
''' The values 0, 1 and 2 of ConfigureTypes, without UNDEFINED or aliases.
''' </summary>
Public Enum ConfigureTypesEnum
    UsePackageDefaults
    UseCustomPackage
    SyncWithPolicy
End Enum
