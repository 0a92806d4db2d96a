''' <summary>
''' Values shared by the install command and what SysaNex sends it.
''' </summary>
Public Class CommonLogicHelper
    ''' <summary>SysaNex sends ForceResumeAfterReboot=1 and KeepSettings=0 (Functions.4.vb).</summary>
    Public Enum YesNoOption
        No = 0
        Yes = 1
    End Enum

    ''' <summary>
    ''' Exit codes of epsrmm -runInstaller / -runSetupDownloader, given the Windows error codes of the
    ''' same meaning (3010, success with a restart required, is read as a literal).
    ''' </summary>
    Public Enum InstallReturnCodes
        Success = 0
        NotSuperUser = 5                ' ERROR_ACCESS_DENIED
        InvalidParam = 87               ' ERROR_INVALID_PARAMETER
        InsufficientDiskSpace = 112     ' ERROR_DISK_FULL
        PendingSystemRestart = 350      ' ERROR_FAIL_NOACTION_REBOOT
        CompetitorUninstallFail = 1603  ' ERROR_INSTALL_FAILURE
        AlreadyInstalled = 1638         ' ERROR_PRODUCT_VERSION
    End Enum
End Class
