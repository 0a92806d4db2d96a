Imports System.Collections.Specialized
Imports System.IO
Imports System.Web
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces
Imports Microsoft.Win32
Imports PelnoVik

' Feature commands 1074 (set), 1076 (remove competitors, then set) and 1077 (diff sync). Mono keeps
' the registry in files; MONO_REGISTRY_PATH points its machine store at a test folder where the agent
' is registered as installed. The tool on disk is unsigned, so every tool step ends at the code's own
' validation-failure path (wintrust.dll is not to be had here).
Public Class FeaturesCommandTests
    Implements IDisposable
    ''' <summary>
    ''' Each test gets its own instance, so the constructor writes this key before each test and
    ''' Dispose removes it afterwards. This way every test starts with the agent registered as
    ''' installed.
    ''' </summary>
    Private Const UninstallKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\IxrotixTestAgent"

    Private Class Host
        Inherits AgentTestHost
        ''' <summary>
        ''' Every test's params get the same two features and tool URL here, so a test sets only the
        ''' flags it checks, such as IsFromInstallation or RemoveCompetitors. The base Run then
        ''' writes the unsigned tool, initializes the command and sends the params encoded as the
        ''' server sends them.
        ''' </summary>
        Public Overloads Function Run(cmd As ISvcCommand, params As GZFeaturesParams, ByRef errorLevel As Integer) As String
            params.Features = New List(Of String) From {"FileScan", "Firewall"}
            params.DownloadURLRMMTool = "https://download.vendor.example/t/eps.rmm.exe"
            Return MyBase.Run(cmd, params, errorLevel)
        End Function
        ''' <summary>
        ''' Keeps only LOGRESULT entries sent under configuration 2008181732, in the order they were
        ''' sent, and reads the ReturnValue field of each JSON payload. An entry without that field
        ''' makes the dictionary lookup throw.
        ''' </summary>
        Public Function Logs() As String()
            Return Sent.Where(Function(s) s.Item1 = 2008181732 AndAlso s.Item2 = "LOGRESULT").Select(Function(s) New JavaScriptSerializer().Deserialize(Of Dictionary(Of String, String))(s.Item3)("ReturnValue")).ToArray()
        End Function
    End Class

    Public Sub New()
        ' Set before the key below is written, so that the key lands in the test folder's machine
        ' store.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), "pv-registry"))
        Using key = Registry.LocalMachine.CreateSubKey(UninstallKey)
            key.SetValue("DisplayName", "Ixrotix Endpoint Security Tools")
            key.SetValue("InstallLocation", "C:\Program Files\Ixrotix\Endpoint Security")
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' False for throwOnMissingSubKey lets Dispose finish quietly when the key is already gone.
        Registry.LocalMachine.DeleteSubKeyTree(UninstallKey, False)
    End Sub

    Private Const ToolFailed = "Ixrotix EPS RMM Tool download and validation process failed."

    <Fact>
    Public Sub SetFeatures_InstalledAgent_LogsToolValidationFailure()
        Dim host As New Host()
        Dim errorLevel As Integer
        ' Set features returns the failure text as its result, sets errorLevel to 1 and sends
        ' exactly one log line tagged "[Set features]".
        Assert.Equal(ToolFailed, host.Run(New GzSetFeaturesSvcCommand(), New GZFeaturesParams(), errorLevel))
        Assert.Equal(1, errorLevel)
        Assert.Equal({"[Set features] " & ToolFailed}, host.Logs())
    End Sub

    <Fact>
    Public Sub RemoveFeatures_InstalledAgent_FailsWithoutLogData()
        Dim host As New Host()
        Dim errorLevel As Integer
        ' Removal fails the same way, but unlike set features it sends nothing at all to the
        ' server.
        Assert.Equal(ToolFailed, host.Run(New GzRemoveFeaturesSvcCommand(), New GZFeaturesParams(), errorLevel))
        Assert.Equal(1, errorLevel)
        Assert.Empty(host.Sent)
    End Sub

    <Fact>
    Public Sub RemoveCompetitorsAndSetFeatures_RunsBothStepsAndFails()
        Dim host As New Host()
        Dim errorLevel As Integer
        Dim cmd As New GzRemoveCompetitorsAndSetFeaturesSvcCommand()
        Assert.Equal(1076, cmd.CommandNumber)
        ' With IsFromInstallation True, command 1076 runs both steps in order. Its result joins
        ' the two failure texts with one space, and it sends one log line per step, remove
        ' competitors first. No competitor result is sent.
        Assert.Equal(ToolFailed & " " & ToolFailed, host.Run(cmd, New GZFeaturesParams With {.IsFromInstallation = True}, errorLevel))
        Assert.Equal(1, errorLevel)
        Assert.Equal({"[Remove competitors] " & ToolFailed, "[Set features] " & ToolFailed}, host.Logs())
        Assert.DoesNotContain(host.Sent, Function(s) s.Item2 = "EPSCOMPETITORRESULT")
    End Sub

    <Fact>
    Public Sub FeaturesDiffSync_WithoutRemoveCompetitors_OnlySetsFeatures()
        Dim host As New Host()
        Dim errorLevel As Integer
        Dim cmd As New GzFeaturesDiffSyncSvcCommand()
        Assert.Equal(1077, cmd.CommandNumber)
        ' With RemoveCompetitors False, the diff sync runs only the set step: one failure text and
        ' one "[Set features]" log line.
        Assert.Equal(ToolFailed, host.Run(cmd, New GZFeaturesParams With {.RemoveCompetitors = False, .ProductType = 0}, errorLevel))
        Assert.Equal({"[Set features] " & ToolFailed}, host.Logs())
    End Sub
End Class
