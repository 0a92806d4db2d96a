''' <summary>
''' Data holders with no behaviour beyond property defaults. EPSRMM.Output holds one run of the
''' command-line tool as filled by executeEPSRMM: captured output, exit code and success flag.
''' Detect adds install state and identifier fields to it. The other classes carry a download URL,
''' competitor-removal exclusion lists, per-item results and feature requests.
''' CompetitorRemovalException has no Inherits clause, so it is a plain record and is never thrown.
''' </summary>
Public Class DetectParams
    Public Property DownloadURLRMMTool As String
End Class

Public Class EPSRMM

    Public Class Output
        Public Property StdOut As String
        Public Property ExitCode As Integer
        ''' <summary>
        ''' Starts False, so an Output built elsewhere reads as failed until marked; executeEPSRMM
        ''' sets it True when it creates one.
        ''' </summary>
        Public Property ExecutedSuccessfully As Boolean = False
        Public Property OperationType As Integer
        ''' <summary>
        ''' JavaScriptSerializer skips this property, so IssueType is left out of serialized JSON.
        ''' </summary>
        <System.Web.Script.Serialization.ScriptIgnore()>
        Public Property IssueType As Integer = EpsRmmIssueType.Unknown
        Public Property EpsRmmOutput As String
    End Class

    Public Class Detect
        Inherits EPSRMM.Output
        Public Property InstallState As Integer
        Public Property CompanyId As String
        Public Property GroupId As String
        Public Property HardwareId As String

        ''' <summary>Values of SysaNex's ComputerOperationType, which the command result is cast to.</summary>
        Public Enum Operation
            DetectInstall = 1
            Install = 2
            Uninstall = 3
        End Enum

        ''' <summary>-detect states (SysaNex's BridaTix_InstallState); ErrorOccurred is MISCONFIGURED, the
        ''' installed-with-issues state that, like Installed and InstalledNoFeatures, queues the agent
        ''' details.</summary>
        Public Enum Install
            Installed = 1
            ErrorOccurred = 2
            InstalledNoFeatures = 4
        End Enum

    End Class

End Class

Public Class CompetitorRemovalException
    Public Property Features As List(Of Feature)
End Class

Public Class Feature
    Public Property Feature As String
    Public Property idsToRemove As List(Of String)
    Public Property exceptedIds As List(Of String)
End Class

Public Class CompetitorRemovalResult
    Public Property Id As String
    Public Property Name As String
    Public Property Status As String
End Class

Public Class EpsRmmResult
    Public Property Output As String
    Public Property ExitCode As Integer
End Class

Public Class GZFeaturesParams
    Inherits GZParams

    Public Property Features As List(Of String)
    Public Property IsFromInstallation As Boolean = False
    ''' <summary>
    ''' Nullable, so an unset value (Nothing) can be told apart from an explicit False.
    ''' </summary>
    Public Property RemoveCompetitors As Boolean?
    ''' <summary>
    ''' Stays UNDEFINED (-1) until a product type is set.
    ''' </summary>
    Public Property ProductType As Integer = ProductTypes.UNDEFINED
End Class
