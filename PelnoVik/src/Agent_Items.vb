Public Class Agent_Items
#Region "Get Agent Properties"
    ''' <summary>
    ''' Machine snapshot carried inside Sync_Information. Most values are kept as text, so dates,
    ''' sizes and counts pass through without being parsed. The Integer fields read 0 when they are
    ''' never set.
    ''' </summary>
    Public Class RmmSystemValues
        Public Property ComputerUuid As String
        Public Property OS As String
        Public Property OSVersion As String
        Public Property OSServicePack As String
        Public Property MachineName As String
        Public Property FQDN As String
        Public Property LastWinUpdate As String 'LAST_WINDOWS_UPDATE=2020-09-29T00:00:00Z [DATETIME]
        Public Property MachineDomain As String 'WORKGROUP [STRING]
        Public Property ActiveUser As String 'LOCALN\locale [STRING]
        Public Property InstalledApps As Object()
        Public Property HighestRiskUpdate As String 'CRITICAL [SEVERITY]
        Public Property ManagementServerID As String '(system config)('LTServiceNetWork') ORGANIZATION_ID = ... [USER_ROOT or PASSWORD_ROOT]
        Public Property servicepwd As String 'VNC PASSWORD? = 0000HEXSTRING [NUMERIC]
        Public Property UptimeWindows As String 'rootuptimehrs [NUMERIC]
        Public Property DisplayAll As String
        Public Property UptimeAgent As String 'agentuptimehrs or hms_ir_reboot_pending.eventdata [NUMERIC]
        Public Property SystemGUID As String 'System_GUID
        Public Property MacAddress As String '(00:00:00:00:00)
        Public Property INTIP As String
        Public Property UserApproved As String 'userapproved
        Public Property LastReboot As String 'rootuptime = [DATETIME] (x T x z)
        Public Property AntiVirusProductState As String
        Public Property HardwareVendor As String   'hms_hw_manufacturer [STRING]
        Public Property HardwareModel As String    'HARDWAREMODEL = ...eventdata
        Public Property MemorySize As String
        Public Property ProcessorSpeed As Integer
        Public Property ProcessorCount As Integer
        Public Property ProcessorCurrentUsage As String
        Public Property VideoCard As String
        Public Property ProductCodes As String
        Public Property TimeZoneOffset As Integer
        Public Property ProductId As Integer
        Public Property ScriptSupportEnabled As Integer
    End Class
#End Region

#Region "Post Agent Operations"

#Region "Specific Operations"

    ''' <summary>
    ''' Carries the machine state in a single command. The health values travel beside the nested
    ''' snapshot instead of inside it.
    ''' </summary>
    Public Class Sync_Information
        Inherits SingleCommand
        'Transfers general current computer state to portal
        Public Property ScriptSupportEnabled As Integer
        Public Property ProductHealth As Integer
        Public Property HealthEvents As String
        ''' <summary>
        ''' Stays Nothing unless the sender fills it, so readers must allow for a missing snapshot.
        ''' </summary>
        Public Property RmmSystemValues As RmmSystemValues
    End Class

    Public Class Agent_Duplicate
        Inherits SingleCommand
        'Agent needs to be made to log a duplicate message
        Public Property Detail As String
        ''' <summary>
        ''' Nested so that each command class keeps its own field type, even when the shapes match.
        ''' </summary>
        Public Class DuplicateEvent_Fields
            Public Property Category As String
            ''' <summary>
            ''' The brackets let the keyword String serve as a property name, and it is still called
            ''' String when read by name.
            ''' </summary>
            Public Property [String] As String
        End Class
        ''' <summary>
        ''' The array is Nothing until assigned; an empty array and a missing one are different
        ''' states.
        ''' </summary>
        Public Property Fields As DuplicateEvent_Fields()
    End Class

    Public Class ProcessDetected
        Inherits SingleCommand
        Public Property AmsiScanningProviderName As String
    End Class
#End Region

#Region "Antivirus Change"
    'Reports antivirus updates to the portal and goverment of the specified computer.
    Public Class AntivirusChange
        Inherits SingleCommand
        Public Property WmiProviderVerX86 As Boolean                    'AMS_Support for devices running x86 OSs with existing VM2WMI.dll versions
        Public Property AmsiScanningProviderName As String              'AMS_Scanner_protection
        Public Property AvastScanner As String                          'Avast_Scanner
        Public Property Compatibility As Integer                        'OS_compatible
        ''' <summary>
        ''' Booleans default to False, so a report that never sets Critical or Enabled reads as not
        ''' critical and disabled.
        ''' </summary>
        Public Property Critical As Boolean                             'Current_Product_Update
        Public Property LastUpdateDate As String                        'Last_Update_Date
        Public Property MaliciousSoftwareCheckerProviderName As String  'Malicioussoftwarechecker
        Public Property ProductName As String                           'Product_Name
        Public Property ScanEngineVersion As String                     'Scan_engine_version
        Public Property SpyWare As String                               'Spyware_Installed
        Public Property Updates As Integer                              'VPS Available
        Public Property WindowsDefenderSignatureVersion As String       'VPS_version
        ''' <summary>
        ''' Integer fields default to 0 when unset, which cannot be told apart from a real zero.
        ''' </summary>
        Public Property WmiProviderVersion As Integer                   'WmiProviderVersion
        Public Property FirewallScanner As String                       'Firewallscaner
        Public Property HealthStatus As String
        Public Property Enabled As Boolean
    End Class
#End Region

#Region "Backup Change"
    Public Class BackupChange
        'Gets information on installed backup software on the specific computer
        Inherits SingleCommand
        ''' <summary>
        ''' Wraps one text value; an array of these makes up LastBackup.
        ''' </summary>
        Public Class LastBackup_Fields
            Public Property [String] As String 'First [numeric], success [numeric], time [datestring]
        End Class
        ''' <summary>
        ''' Defaults to False, so an unfilled report shows the backup as disabled.
        ''' </summary>
        Public Property Enabled As Boolean 'Verifies if the backup solution is enabled or disabled
        Public Property LastStatus As String
        Public Property LastBackup As LastBackup_Fields()
        Public Property LastBackupPath As String 'Full path of the last backup
        Public Property LastVersionTime As String 'Time of the installed backup
        Public Property LastVersionType As String 'Type of the installed backup
        Public Property Version As String 'Version of the installed backup
    End Class
#End Region

#Region "Server Reports"
    Public Class ServerChange
        'After each script run, RMM sends removable disks and ports health status.
        Inherits SingleCommand

        Public Property ServerState As String 'Monitoring state
        Public Property HealthStatus As String 'Possible values: Unknown, Excellent, Good, Poor, Bad
    End Class
#End Region

#Region "Device Control Modules"
    Public Class DeviceControlChange
        'If an online computer with installed Device Control agent, reports the state of the USB Storage at script run.
        Inherits SingleCommand

        Public Property [Enabled] As Boolean 'State of the USB Storage on the computer
    End Class
#End Region

#Region "Risk Change"
    Public Class RiskChanges
        Inherits SingleCommand
        ''' <summary>
        ''' Same single-string wrapper as in the other change classes. It is declared per class so
        ''' the nested type names don't clash.
        ''' </summary>
        Public Class Metadata_Fields
            Public Property [String] As String
        End Class

        Public Property Category As String
        Public Property ClassType As String
        Public Property DateTime As String
        Public Property EventData As String
        Public Property Id As String
        ''' <summary>
        ''' Nothing until set; readers should check it before indexing.
        ''' </summary>
        Public Property Metadata As Metadata_Fields()
    End Class
#End Region

#Region "Custom Scan Events"
    'Allows the agent to send results of a custom scan
    Public Class CustomScanEvents
        Inherits SingleCommand
        ''' <summary>
        ''' Separate copy of the wrapper so that CustomScanEvents.Metadata_Fields and
        ''' RiskChanges.Metadata_Fields stay distinct types.
        ''' </summary>
        Public Class Metadata_Fields
            Public Property [String] As String
        End Class
        Public Property Category As String
        Public Property ClassType As String
        Public Property DateTime As String 'Date that custom scan event is detected
        Public Property EventData As String 'String for reporting custom scan data to partner system
        Public Property Id As String 'Custom scan event unique ID
        Public Property Metadata As Metadata_Fields() 'Provides event specific results
        'Success: Base64 encoded string
        'Failed - Invalid raw output: failure message
        'Failed - No output produced: failure message
    End Class
#End Region

#Region "Custom Risk Exceptions"
    Public Class RiskExceptionChanges
        Inherits SingleCommand
        ''' <summary>
        ''' Same wrapper shape, named EventMetadata_Fields to match the EventMetadata property.
        ''' </summary>
        Public Class EventMetadata_Fields
            Public Property [String] As String
        End Class

        Public Property Id As String
        Public Property Category As String 'Distinguishes custom result
        Public Property ClassType As String 'Reports the result
        Public Property DateTime As String 'Date that the exception is detected
        Public Property EventData As String 'Distinguishes the risk exception
        Public Property EventMetadata As EventMetadata_Fields() 'Provides information
    End Class
#End Region
#End Region
End Class
