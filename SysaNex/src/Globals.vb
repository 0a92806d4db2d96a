' Holds plugin-wide settings and shared numeric codes: identity and display constants, DevExpress
' message-box styling, a regex pair for masking an uninstall password inside JSON text, a callback
' query string and token lifetimes. It also defines enums whose explicit values, not their
' declaration order, fix each member's number.
Imports System.Security.Permissions
Imports DevExpress.LookAndFeel

Module Globals

#Region "Globals"

#Region "Globals - General Info"

    ''' <summary>
    ''' A fixed GUID, so the identifier stays the same across runs.
    ''' </summary>
    Public pluginGuid As New Guid("238f519e-6778-4b28-985b-b594efd8d11b")
    ''' <summary>
    ''' Declared without an As clause, so the field is typed Object and holds a 9.75-point Tahoma
    ''' font.
    ''' </summary>
    Public defaultFont = New Font("Tahoma", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    Public Const mVersion As Double = 1
    Public Const mAuthor As String = "Ixrotix"
    Public Const PluginName As String = "Ixrotix BridaTix"
    Public Const PluginNameLong As String = "Ixrotix BridaTix"
    Public Const PluginNameShort As String = "IxrotixGZ"
    Public Const prm_key As String = "YOUR_PRM_KEY"

#End Region

    ''' <summary>
    ''' The properties are typed Object but hold a DevExpress skin name, an SVG palette, and two
    ''' colors parsed from hex strings.
    ''' </summary>
    Public Class XtraMessageBoxCustomStyle
        Public Property SkinName As Object = "The Bezier"
        Public Property SkinSvgPalette As Object = DevExpress.LookAndFeel.SkinSvgPalette.Bezier.OfficeColorful
        Public Property ColorHeader As Object = ColorTranslator.FromHtml("#009EE0")
        Public Property ColorBody As Object = ColorTranslator.FromHtml("#FFFFFF")
    End Class

    Public XtraMessageBoxStyleSettings = New XtraMessageBoxCustomStyle

#Region "Getway Service"
#End Region

#Region "BridaTix"
    ''' <summary>
    ''' Matches the uninstallPassword key, optional whitespace and a quoted value, ending at a quote
    ''' that follows a non-backslash character and is itself followed by a comma or closing brace.
    ''' Escaped quotes inside the value stay in the match, and the lookahead leaves that comma or
    ''' brace in the text.
    ''' </summary>
    Public Const UninstallPasswordPattern As String = """uninstallPassword"":\s*"".*?[^\\](?="",|""})"""
    ''' <summary>
    ''' Replaces the matched pair with the key and the value &lt;hidden&gt;, dropping any whitespace
    ''' after the colon.
    ''' </summary>
    Public Const UninstallPasswordReplacement As String = """uninstallPassword"":""<hidden>"""

#End Region

    ''' <summary>
    ''' The PluginID value 76456 equals PUSH_EVENTS_PROCESSOR in CallbackProcessorsNumbers.
    ''' </summary>
    Public Const PushEventsCallbackQueryString As String = "?PluginID=76456&PluginData=PushEvent"

    Public Const AuthTokenValidityPeriodInMinutes As Integer = 30
    ''' <summary>
    ''' 1440 minutes is 24 hours, compared with 30 minutes for AuthTokenValidityPeriodInMinutes.
    ''' </summary>
    Public Const EndpointOpsAuthTokenValidityInMinutes As Integer = 1440
#End Region

#Region "Enums"

    Public Enum DisplayScreen
        None
        Client
        Location
        Computer
        Dashboard
    End Enum

    Public Enum pluginPermissions
        PLUGIN_CONFIGURE = 1
        CLIENT_CONFIGURE = 2
    End Enum


#Region "Enums - General"


    Public Enum CallbackProcessorsNumbers
        VERIFY_CODE_PROCESSOR = 75457
        PUSH_EVENTS_PROCESSOR = 76456
        TENANT_ACTIVATION_PROCESSOR = 77455
        PLUGIN_PRESENCE_VALIDATION = 77454
        INTEGRATION_STATISTICS_PROCESSOR = 77456
        EXECUTE_COMMANDS_PROCESSOR = 77457
        ENDPOINT_MANAGEMENT_TENANT_ACTIVATION_PROCESSOR = 77458
        PLUGIN_MANAGE_MAPPINGS_PROCESSOR = 78010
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
        DETECT = 2000
        REMOVE_COMPETITORS_AND_FEATURES_SYNC = 1076
        FEATURES_DIFF_SYNC = 1077
    End Enum

    Public Enum scanTaskType
        QUICK_SCAN = 1
        FULL_SCAN = 2
        MEMORY_SCAN = 3
    End Enum

#End Region

#Region "Enums - Getway Service"
#End Region

#Region "Enums - BridaTix"

    ''' <summary>
    ''' MISCONFIGURED takes the value 2 by following INSTALLED at 1; the other members have explicit
    ''' values.
    ''' </summary>
    Public Enum BridaTix_InstallState
        NOTINSTALLED = 0
        INSTALLED
        MISCONFIGURED
        INSTALLED_WITHOUT_FEAUTURES = 4
        INSTALL_PENDING = 21
        UNINSTALL_PENDING = 20
        VERIFY_PENDING = 99
    End Enum

#End Region

#Region "Enums - Integration"
    ''' <summary>
    ''' Implicit values run from RdOnly at 0 to Uninstalled at 3; Enabled is an alias of Active, so
    ''' both equal 1.
    ''' </summary>
    Public Enum IntegrationStatus
        RdOnly
        Active
        Disabled
        Uninstalled
        NoIntegration = -1
        Enabled = Active
    End Enum
#End Region

#Region "Enums - Quarantine"
    ''' <summary>
    ''' PENDING_REMOVE through RESTORE_FAILED take the values 1 to 4, and SAVE_FAILED follows
    ''' PENDING_SAVE as 17.
    ''' </summary>
    Public Enum quarantineItems_ActionStatus
        NONE = 0
        PENDING_REMOVE
        PENDING_RESTORE
        REMOVE_FAILED
        RESTORE_FAILED
        PENDING_SAVE = 16
        SAVE_FAILED
    End Enum
#End Region

#Region "Enums - Blocked / Current"
    ''' <summary>
    ''' Members combine as bit flags, so Blocked Or Current gives 3.
    ''' </summary>
    <Flags()> Public Enum EventTypeAlerts
        Blocked = 1
        Current = 2
    End Enum

#End Region


#Region "Enums - Protection Type"
    Public Enum OSType
        WINDOWS = 1
        MACOS = 2
        LINUX = 3
        WINWORKSTATION = 4
        WINSERVER = 5
    End Enum
#End Region

#End Region

End Module
