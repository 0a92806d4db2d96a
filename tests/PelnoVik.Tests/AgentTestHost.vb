Imports System.Collections.Specialized
Imports System.IO
Imports System.Web
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces
Imports PelnoVik

' The agent host the command and gather tests hand to the plug-in's classes: a folder of its own as
' BasePath, and a record of what was queued and sent to the server.
Public Class AgentTestHost
    Implements IServiceHost5
    Public ReadOnly Base As String = Path.Combine(Path.GetTempPath(), "pv-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Sent As New List(Of Tuple(Of Integer, String, String))
    Public ReadOnly Enqueued As New List(Of String)
    Public ReadOnly Property BasePath As String Implements IServiceHost5.BasePath
        Get
            Return Base
        End Get
    End Property
    Public Sub EnqueueCommand(command As Integer, parameters As String) Implements IServiceHost4.EnqueueCommand
        Enqueued.Add(command & "|" & parameters)
    End Sub
    Public Sub IGatherProcessSendData(data As NameValueCollection, configurationNumber As Integer) Implements IServiceHost5.IGatherProcessSendData
        For Each key In data.AllKeys
            Sent.Add(Tuple.Create(configurationNumber, key, data(key)))
        Next
    End Sub
    ''' <summary>Where the plug-in looks for the tool (MONO_IOMAP=all maps the backslashes), with an unsigned file in it.</summary>
    Public Function ToolPath() As String
        Directory.CreateDirectory(Path.Combine(Base, "packages", "BridaTix"))
        Dim file = Base & "\packages\BridaTix\epsrmm.exe"
        System.IO.File.WriteAllText(file, "not a signed binary")
        Return file
    End Function
    ''' <summary>Runs the command with the parameters encoded as the server side sends them.</summary>
    Public Function Run(cmd As ISvcCommand, params As Object, ByRef errorLevel As Integer) As String
        ToolPath()
        cmd.Initialize(Me)
        Return cmd.ExecuteCommand(HttpUtility.UrlEncode(Functions.EncodeBase64(New JavaScriptSerializer().Serialize(params))), errorLevel)
    End Function
End Class
