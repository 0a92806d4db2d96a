''' <summary>
''' Shared constants and enumerations used across the agent. They cover the name behind LogEvent's
''' file paths, the install folder and tool file name, expected certificate subjects, retry
''' settings, and service and download addresses. They also hold numeric codes for operations,
''' install states, permissions, data-collection records, remote commands and product types.
''' </summary>
Module Globals

    Public pluginGuid As New Guid("ec4aaaca-4a4a-468f-87b4-9d033a499d5e")
    Public Const mVersion As Double = 1.0                                       ' Major.Minor
    Public Const mAuthor As String = "Ixrotix"
    Public Const PluginName As String = "Ixrotix BridaTix Remote Agent"
    Public Const PluginNameLong As String = "Ixrotix BridaTix Remote Agent"
    ''' <summary>
    ''' Prefix of every log and control file under %windir%\Temp, so it fixes their names.
    ''' </summary>
    Public Const PluginNameShort As String = "IxrotixGZRA"
    ''' <summary>
    ''' The backslash at each end lets it sit between a base folder and a file name by plain
    ''' concatenation. executeEPSRMM's running-process check matches this folder plus EpsRmmExeName
    ''' in lowercase.
    ''' </summary>
    Public Const DestinationPath As String = "\packages\BridaTix\"
    Public Const EpsRmmExeName As String = "epsrmm.exe"
    Public Const EpsRmmExeCertificateSubject As String = "Ixrotix SRL"
    Public Const InstallerFileCertificateSubject As String = "Ixrotix SRL"
    Public Const SetupdownloaderUrlCertificateSubject As String = "*.bridatix.ixrotix.com"
    Public Const FullkitUrlCertificateSubject As String = "download.ixrotix.com"
    Public Const InstallerXmlUrlCertificateSubject As String = "*.bridatix.ixrotix.com"
    ''' <summary>
    ''' Number of retry attempts; RetryDownloadTimeout below works out to 10 × 1000 = 10,000 ms.
    ''' </summary>
    Public Const NoOfRetryDownloadAndValidation As Integer = 5
    Public Const RetryDownloadTimeout As Integer = 1000 * 10
    Public Const AuthServiceUrl As String = "https://authorization-service.rmm.ixrotix.com"
    Public Const CompetitorRemovalExceptionJSONUrl As String = "https://download.ixrotix.com/SMB/RMM/Configuration/exclusion.jso"
    Public Const CompetitorRemovalURLCertificateSubject As String = "download.ixrotix.com"
    Public Const EpsRmmExeUrlCertificateSubject As String = "download.ixrotix.com"
    Public Const RmmToolVersionLatestURL As String = "https://download.ixrotix.com/SMB/RMM/Tools/Win/latest.dat"
    Public Const RmmToolVersionLatestURLSubject As String = "download.ixrotix.com"
    Public Const CompetitorRemovalFileName As String = "\competitorRemovalException.jso"
    Public Const prm_key As String = "<PRM_KEY>"

    ''' <summary>
    ''' Values 1 to 3 match EPSRMM.Detect.Operation; LoggingOnly (0) has no counterpart there.
    ''' </summary>
    Public Enum ComputerOperationType
        LoggingOnly = 0
        DetectInstall = 1
        Install = 2
        Uninstall = 3
    End Enum

    Public Enum IntegrationStatus
        RdOnly = 0
        Active = 1
    End Enum

    Public Enum EpsRmmIssueType
        Unknown = 0
        IssueExecutingEpsRmmTools = 1
        EpsRmmToolsDetectionFailed = 2
    End Enum

    ''' <summary>
    ''' INSTALLED, MISCONFIGURED and INSTALLED_WITHOUT_FEATURES share values with
    ''' EPSRMM.Detect.Install; NOTINSTALLED and the pending states 20 and 21 exist only here.
    ''' </summary>
    Public Enum BridaTix_InstallState
        NOTINSTALLED = 0
        INSTALLED = 1
        MISCONFIGURED = 2
        INSTALLED_WITHOUT_FEATURES = 4
        INSTALL_PENDING = 21
        UNINSTALL_PENDING = 20
    End Enum

    Public Enum pluginPermissions
        PLUGIN_CONFIGURE = 1
        CLIENT_CONFIGURE = 2
    End Enum

    Public Enum iGatherConfigurationNumbers
        SYSINFO = 2003250829
        LEGACYOSDETECTED = 2005051622
        ROGUEAGENT = 2005051623
        UPDATEAGENTDETAILS = 2008181729
        COMMANDRESULT = 2008181730
        COMPETITORREMOVALRESULT = 2008181731
        LOGRESULT = 2008181732
    End Enum

    Public Enum remoteCommand_ID
        SYSTEM_INFO = 123
        INSTALL = 1070
        UNINSTALL = 1071
        ADD_FEATURES = 1072
        REMOVE_FEATURES = 1073
        SET_FEATURES = 1074
        REMOVE_ALL_COMPETITORS = 1075
        REMOVE_COMPETITORS_AND_FEATURES_SYNC = 1076
        FEATURES_DIFF_SYNC = 1077
        DETECT = 2000
    End Enum

    ''' <summary>
    ''' UNDEFINED (-1) is the default of GZFeaturesParams.ProductType.
    ''' </summary>
    Public Enum ProductTypes
        UNDEFINED = -1
        BEST = 0
        EDR = 3
    End Enum
End Module
