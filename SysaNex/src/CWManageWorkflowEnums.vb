''' <summary>
''' Implicit values 0 to 4. LoggingOnly is 0, so an unset operation type reads as LoggingOnly.
''' </summary>
Public Enum ComputerOperationType
    LoggingOnly ' Used to log various and sundry cases that may not be linked to the normal operations
    DetectInstall
    Install
    Uninstall
    RebootRequired
End Enum

''' <summary>
''' Maps the BridaTix State Views to numbers
''' </summary>
Public Enum ComputerCommandStatus

    ''' <summary>
    ''' Values 0, 1 and 4 match the same-named InstallState members. Error codes from 16005 up share
    ''' this enum.
    ''' </summary>
    NotInstalled = 0
    Installed = 1
    InstalledWithServicesNotRunning = 2
    RebootRequired = 3
    InstalledWithoutFeatures = 4
    OSNotSupported = 16005
    RMMTDownloadFail = 16021
    RMMTNotFound = 16022
    RMMTBadVersion = 16023
    RMMTBadSignature = 16024
    OperationNotSupported = 16026
    GenericProcFailure = 16100
    NoSigOrInvalidSubOrIss = 17000
    PowershellNotFound = 17001
    CertChainValidationFailed = 17002

End Enum
