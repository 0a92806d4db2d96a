' Holds install settings as plain read-write properties on top of the download URL, token and
' certificate inherited from GZParams. Each property only stores and returns its backing field,
' with no validation or conversion, so callers supply and interpret every value. Options come as
' Integer switches, Boolean flags and a ULong timeout; string fields start as Nothing and the
' others at their type's default.
Imports LabTech.Interfaces

Public Class GZInstallParams : Inherits GZParams

    ''' <summary>
    ''' Download locations are kept as separate strings per target (SetupDownloader, x86, x64, MAC,
    ''' MACARM, MACDownloader and Linux); nothing here chooses between them.
    ''' </summary>
    Property downloadURLWindowsSetupDownloader() As String
        Get
            Return m_downloadURLWindowsSetupDownloader
        End Get
        Set(ByVal value As String)
            m_downloadURLWindowsSetupDownloader = value
        End Set
    End Property 'downloadURLWindowsSetupDownloader
    Private m_downloadURLWindowsSetupDownloader As String

    Property downloadURLx86() As String
        Get
            Return m_downloadURLx86
        End Get
        Set(ByVal value As String)
            m_downloadURLx86 = value
        End Set
    End Property
    Private m_downloadURLx86 As String

    Property downloadURLx64() As String
        Get
            Return m_downloadURLx64
        End Get
        Set(ByVal value As String)
            m_downloadURLx64 = value
        End Set
    End Property
    Private m_downloadURLx64 As String

    Property downloadURLMAC() As String
        Get
            Return m_downloadURLMAC
        End Get
        Set(ByVal value As String)
            m_downloadURLMAC = value
        End Set
    End Property
    Private m_downloadURLMAC As String
    Property downloadURLMACARM() As String
        Get
            Return m_downloadURLMACARM
        End Get
        Set(ByVal value As String)
            m_downloadURLMACARM = value
        End Set
    End Property
    Private m_downloadURLMACARM As String

    Property downloadURLMACDownloader() As String
        Get
            Return m_downloadURLMACDownloader
        End Get
        Set(ByVal value As String)
            m_downloadURLMACDownloader = value
        End Set
    End Property
    Private m_downloadURLMACDownloader As String

    Property downloadURLLinux() As String
        Get
            Return m_downloadURLLinux
        End Get
        Set(ByVal value As String)
            m_downloadURLLinux = value
        End Set
    End Property
    Private m_downloadURLLinux As String

    ''' <summary>
    ''' xmlURL is stored apart from the download URLs and, like them, stays Nothing until set.
    ''' </summary>
    Property xmlURL() As String
        Get
            Return m_xmlURL
        End Get
        Set(ByVal value As String)
            m_xmlURL = value
        End Set
    End Property
    Private m_xmlURL As String

    ''' <summary>
    ''' ForceResumeAfterReboot, RebootIfNeeded, SkipCompetitors and KeepSettings are Integers rather
    ''' than Booleans, so any integer value is accepted; the class enforces no range.
    ''' </summary>
    Property ForceResumeAfterReboot() As Integer
        Get
            Return m_ForceResumeAfterReboot
        End Get
        Set(ByVal value As Integer)
            m_ForceResumeAfterReboot = value
        End Set
    End Property
    Private m_ForceResumeAfterReboot As Integer

    Property RebootIfNeeded() As Integer
        Get
            Return m_RebootIfNeeded
        End Get
        Set(ByVal value As Integer)
            m_RebootIfNeeded = value
        End Set
    End Property
    Private m_RebootIfNeeded As Integer

    Property SkipCompetitors() As Integer
        Get
            Return m_SkipCompetitors
        End Get
        Set(ByVal value As Integer)
            m_SkipCompetitors = value
        End Set
    End Property
    ''' <summary>
    ''' The explicit 0 matches the Integer default, so an unset SkipCompetitors reads the same as
    ''' the other unset switches.
    ''' </summary>
    Private m_SkipCompetitors As Integer = 0

    Property KeepSettings() As Integer
        Get
            Return m_KeepSettings
        End Get
        Set(ByVal value As Integer)
            m_KeepSettings = value
        End Set
    End Property
    Private m_KeepSettings As Integer

    Property automaticDeployment As Boolean
        Get
            Return m_automaticDeployment
        End Get
        Set(value As Boolean)
            m_automaticDeployment = value
        End Set
    End Property
    Private m_automaticDeployment As Boolean

    ''' <summary>
    ''' downloadtimeoutMS is unsigned, so a negative timeout cannot be stored; unset, it reads 0.
    ''' </summary>
    Property downloadtimeoutMS As ULong
        Get
            Return m_downloadtimeoutMS
        End Get
        Set(value As ULong)
            m_downloadtimeoutMS = value
        End Set
    End Property
    Private m_downloadtimeoutMS As ULong

    Property useSetupDownloader As Boolean
        Get
            Return m_useSetupDownloader
        End Get
        Set(value As Boolean)
            m_useSetupDownloader = value
        End Set
    End Property
    ''' <summary>
    ''' False is already the Boolean default; the initializer only makes the starting state
    ''' explicit.
    ''' </summary>
    Private m_useSetupDownloader As Boolean = False

    ''' <summary>
    ''' GZUninstallParams declares its own property of the same name, so the two classes do not
    ''' share this flag through GZParams.
    ''' </summary>
    Property isEndpointManagementRegistrationActive() As Boolean
        Get
            Return m_isEndpointManagementRegistrationActive
        End Get
        Set(ByVal value As Boolean)
            m_isEndpointManagementRegistrationActive = value
        End Set
    End Property
    Private m_isEndpointManagementRegistrationActive As Boolean

End Class
