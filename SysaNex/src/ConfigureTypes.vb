''' <summary>
''' Runs from -1; UseDefaultPackage and CreateDefaultPackage are aliases equal to UsePackageDefaults
''' (0).
''' </summary>
Public Enum ConfigureTypes
   UNDEFINED = -1
   UsePackageDefaults
   UseCustomPackage
   SyncWithPolicy
   UseDefaultPackage = UsePackageDefaults
   CreateDefaultPackage = UsePackageDefaults
End Enum
