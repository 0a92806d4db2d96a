Imports System.Collections.Specialized
Imports System.IO
Imports System.Web
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces
Imports PelnoVik

' Command 1070 as SysaNex queues it (UrlEncode(Base64(JSON))). The tool on disk is not Authenticode
' signed and wintrust.dll is not to be had here, so the job stops at its own validation-failure path.
Public Class InstallCommandTests
    ''' <summary>
    ''' Adds nothing to AgentTestHost; a new Host per test gives a fresh temp BasePath and empty
    ''' Sent and Enqueued lists.
    ''' </summary>
    Private Class Host
        Inherits AgentTestHost
    End Class

    ''' <summary>
    ''' Builds the parameters as the server queues them: JSON by JavaScriptSerializer, Base64 by
    ''' Functions.EncodeBase64, then UrlEncode, which escapes any '+', '/' or '=' the Base64 holds.
    ''' </summary>
    Private Shared Function Encode(params As Object) As String
        Return HttpUtility.UrlEncode(Functions.EncodeBase64(New JavaScriptSerializer().Serialize(params)))
    End Function

    <Fact>
    Public Sub UnsignedTool_ReportsValidationFailureToServer()
        Dim host As New Host()
        ' Puts the unsigned epsrmm.exe where the plug-in looks for the tool before the command
        ' runs.
        host.ToolPath()
        Dim cmd As New GzInstallSvcCommand()
        cmd.Initialize(host)
        ' Starting at -1 shows that ExecuteCommand itself sets errorLevel to 1.
        Dim errorLevel As Integer = -1
        Dim msg = cmd.ExecuteCommand(Encode(New GZInstallParams With {.DownloadURLRMMTool = "https://download.vendor.example/t/eps.rmm.exe", .isEndpointManagementRegistrationActive = True, .downloadtimeoutMS = 60000}), errorLevel)

        Assert.Equal("Ixrotix EPS RMM Tool download and validation process failed.", msg)
        Assert.Equal(1, errorLevel)
        ' Exactly one command is queued: CREATEDIR for the packages folder under BasePath,
        ' recorded by EnqueueCommand as number and path joined by "|".
        Assert.Equal(CInt(CommandTypes.CREATEDIR) & "|" & host.Base & "\packages\BridaTix\", host.Enqueued.Single())
        ' With the registration flag True, a detect result goes up under 2008181730 with
        ' OperationType 2 and ExecutedSuccessfully False. Beside it, the log goes up under
        ' 2008181732.
        Dim result = host.Sent.Single(Function(s) s.Item2 = "EPSDETECTRESULT")
        Assert.Equal(2008181730, result.Item1)
        Dim detect = New JavaScriptSerializer().Deserialize(Of EPSRMM.Detect)(result.Item3)
        Assert.Equal(2, detect.OperationType)
        Assert.False(detect.ExecutedSuccessfully)
        Dim log = host.Sent.Single(Function(s) s.Item2 = "LOGRESULT")
        Assert.Equal(2008181732, log.Item1)
        Assert.Contains("""StdOut"":""[Install] Ixrotix EPS RMM Tool download and validation process failed.""", log.Item3)
    End Sub

    <Fact>
    Public Sub EndpointManagementInactive_SendsOnlyLogData()
        Dim host As New Host()
        host.ToolPath()
        Dim cmd As New GzInstallSvcCommand()
        cmd.Initialize(host)
        Dim errorLevel As Integer
        ' The registration flag is left at its default False, so only the LOGRESULT entry is sent
        ' and no detect result appears.
        cmd.ExecuteCommand(Encode(New GZInstallParams With {.DownloadURLRMMTool = "https://download.vendor.example/t/eps.rmm.exe"}), errorLevel)

        Assert.Equal("LOGRESULT", host.Sent.Single().Item2)
    End Sub

    <Fact>
    Public Sub UndecodableParameters_SendException()
        Dim host As New Host()
        Dim cmd As New GzInstallSvcCommand()
        cmd.Initialize(host)
        Dim errorLevel As Integer
        ' The '*' is outside the Base64 alphabet, so the job takes its exception path instead. It
        ' returns a different message, sets errorLevel to 1 and sends one log whose JSON starts
        ' with an Exception field tagged "[Install]".
        Dim msg = cmd.ExecuteCommand("not*base64", errorLevel)

        Assert.Equal("Ixrotix agent failed to install.", msg)
        Assert.Equal(1, errorLevel)
        Dim log = host.Sent.Single()
        Assert.Equal(2008181732, log.Item1)
        Assert.StartsWith("{""Exception"":""[Install] ", log.Item3)
    End Sub
End Class
