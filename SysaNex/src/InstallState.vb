''' <summary>
''' Maps the BridaTix Install State Views
''' </summary>
Public Enum InstallState
    ''' <summary>
    ''' Configuration states skip 3. Pending states sit apart at 20, 21 and 99.
    ''' </summary>
    NotInstalled = 0
    Installed = 1
    Misconfigured = 2
    InstalledWithoutFeatures = 4
    ' OTHER NON-CONFIGURATION STATES
    InstallPending = 21
    UninstallPending = 20
    VerifyPending = 99
End Enum
