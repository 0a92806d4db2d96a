Imports System.Collections.Specialized
Imports System.IO
Imports System.Web
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces
Imports PelnoVik

' Commands 1071 (uninstall) and 2000 (detect) with the parameters SysaNex builds for them. The tool on
' disk is unsigned, so both end at the code's own validation-failure path (no wintrust.dll here).
Public Class UninstallDetectCommandTests
    ''' <summary>
    ''' Adds a single reader to the agent test host so that each test can inspect one message the
    ''' command sent.
    ''' </summary>
    Private Class Host
        Inherits AgentTestHost
        ''' <summary>
        ''' Sent1 looks through Sent for the one tuple whose second item is the key and whose first
        ''' item is the number, then deserializes its third item, a JSON string, into EPSRMM.Detect.
        ''' Single throws when no tuple matches or when several do, so each call also checks that
        ''' exactly one such message went out.
        ''' </summary>
        Public Function Sent1(key As String, number As Integer) As EPSRMM.Detect
            Return New JavaScriptSerializer().Deserialize(Of EPSRMM.Detect)(Sent.Single(Function(s) s.Item2 = key AndAlso s.Item1 = number).Item3)
        End Function
    End Class

    ''' <summary>
    ''' The command returns this text when the tool fails validation. The detect result's StdOut and
    ''' the log entry are built from the same text.
    ''' </summary>
    Private Const ToolFailed = "Ixrotix EPS RMM Tool download and validation process failed."

    <Fact>
    Public Sub Uninstall_SendsUninstallResultAndLog()
        Dim host As New Host()
        Dim errorLevel As Integer
        Dim params As New GZUninstallParams With {.AuthToken = "tok", .Certificate = "cert", .DownloadURLRMMTool = "https://download.vendor.example/t/eps.rmm.exe", .isEndpointManagementRegistrationActive = True}
        ' Run returns the command's output text and fills errorLevel through its ByRef argument.
        ' The value 1 goes with the failure path.
        Assert.Equal(ToolFailed, host.Run(New GzUninstallSvcCommand(), params, errorLevel))
        Assert.Equal(1, errorLevel)
        Dim result = host.Sent1("EPSDETECTRESULT", 2008181730)
        ' The uninstall result carries OperationType 3, while the detect test below expects 1 for
        ' the same message.
        Assert.Equal(3, result.OperationType)
        Assert.Equal(ToolFailed, result.StdOut)
        ' The log entry repeats the failure text after the command's bracketed tag.
        Assert.Equal("[Uninstall] " & ToolFailed, host.Sent1("LOGRESULT", 2008181732).StdOut)
    End Sub

    <Fact>
    Public Sub Uninstall_EndpointManagementInactive_SendsOnlyLog()
        Dim host As New Host()
        Dim errorLevel As Integer
        ' Here isEndpointManagementRegistrationActive keeps its default False and no token or
        ' certificate is set. Sent.Single therefore passes only if the log entry is the one
        ' message sent, with no detect result.
        host.Run(New GzUninstallSvcCommand(), New GZUninstallParams With {.DownloadURLRMMTool = "https://download.vendor.example/t/eps.rmm.exe"}, errorLevel)
        Assert.Equal("LOGRESULT", host.Sent.Single().Item2)
    End Sub

    <Fact>
    Public Sub Detect_AlwaysSendsDetectResult()
        Dim host As New Host()
        Dim errorLevel As Integer
        ' SysaNex sends its whole install parameter set; the detect command reads only the tool URL.
        Dim params As New GZInstallParams With {.DownloadURLRMMTool = "https://download.vendor.example/t/eps.rmm.exe", .xmlURL = "https://x.cloud.vendor.example/i.xml", .downloadtimeoutMS = 1800000}
        Assert.Equal(ToolFailed, host.Run(New GzDetectSvcCommand(), params, errorLevel))
        Assert.Equal(1, errorLevel)
        Dim result = host.Sent1("EPSDETECTRESULT", 2008181730)
        ' A detect result is still sent when validation fails: it has OperationType 1 and
        ' ExecutedSuccessfully False.
        Assert.Equal(1, result.OperationType)
        Assert.False(result.ExecutedSuccessfully)
        Assert.Equal("[Detect] " & ToolFailed, host.Sent1("LOGRESULT", 2008181732).StdOut)
    End Sub
End Class
