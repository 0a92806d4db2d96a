Imports System.Collections.Specialized
Imports System.IO
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces
Imports PelnoVik

' The server's reply to the system-info gather, handed back through IGather.ProcessReturn: with no
' download URL the tool's -detect output ("state|company|group|hardware") and exit code are sent up.
Public Class SystemInfoGatherTests
    Private Class Host
        Inherits AgentTestHost
        ' A tool that prints the given -detect line and exits with the given code (MONO_IOMAP=all maps
        ' the plug-in's backslash path onto these folders).
        Public Sub Tool(detectLine As String, exitCode As Integer)
            Dim file = ToolPath()
            System.IO.File.WriteAllText(file, $"#!/bin/sh{vbLf}[ ""$1"" = -detect ] && printf '{detectLine}' && exit {exitCode}{vbLf}exit 1{vbLf}")
            Process.Start("chmod", "+x " & Path.Combine(Base, "packages", "BridaTix", "epsrmm.exe")).WaitForExit()
        End Sub
    End Class

    Private Shared Sub Gather(host As Host, reply As String)
        Dim gatherer As IGather = New iGather_SystemInfo()
        gatherer.Initialize(host)
        gatherer.ProcessReturn(reply)
    End Sub

    <Fact>
    Public Sub InstalledWithoutFeatures_TriggersAgentDetailsThenSendsDetect()
        Dim host As New Host()
        host.Tool("4|comp-1|grp-1|HW-1", 3)
        Gather(host, "{""IsEndpointManagementActive"":false,""EpsRmmDownloadUrl"":null}")

        Assert.Equal({"UPDATEAGENTDETAILS", "GZEPSRMM-DETECT"}, host.Sent.Select(Function(s) s.Item2))
        Assert.Equal(2008181729, host.Sent(0).Item1)
        Assert.Equal(2003250829, host.Sent(1).Item1)
        Dim detect = New JavaScriptSerializer().Deserialize(Of EPSRMM.Detect)(host.Sent(1).Item3)
        Assert.Equal(4, detect.InstallState)
        Assert.Equal("comp-1", detect.CompanyId)
        Assert.Equal("HW-1", detect.HardwareId)
        Assert.Equal(3, detect.ExitCode)
        Assert.True(detect.ExecutedSuccessfully)
    End Sub

    <Fact>
    Public Sub NotInstalled_SendsOnlyDetect()
        Dim host As New Host()
        host.Tool("0|||", 0)
        Gather(host, "{""IsEndpointManagementActive"":false}")

        Assert.Equal("GZEPSRMM-DETECT", host.Sent.Single().Item2)
    End Sub

    <Fact>
    Public Sub EndpointManagementActive_RunsNothing()
        Dim host As New Host()
        host.Tool("1|c|g|h", 0)
        Gather(host, "{""IsEndpointManagementActive"":true}")

        Assert.Empty(host.Sent)
    End Sub
End Class
