''' <summary>
''' Package is 0, so an unset FeaturesSyncMode reads as Package.
''' </summary>
Public Enum FeaturesSyncMode
    Package = 0
    Policy = 1
End Enum
