' STAND-IN for the RMM host's database agent: builds the plug-in's part of the database through its
' IPermissions classes, asks them for the permission set, then runs every ISync / ISync2 class:
' Initialize once, Syncronize on a timer and on request; each run is logged.
Imports System.Reflection

Public Class DbAgent
    Public ReadOnly Permissions As List(Of IPermissions)
    Public ReadOnly Syncs As List(Of ISync)
    Public ReadOnly Syncs2 As List(Of ISync2)
    Private ReadOnly _host As Host
    Private ReadOnly _lock As New Object
    Private _timer As Threading.Timer

    Public Sub New(host As Host, plugin As Assembly)
        _host = host
        Permissions = Plugins.Create(Of IPermissions)(plugin)
        For Each p In Permissions
            Run(p.Name & " Initialize", Sub() p.Initialize(host))
            Run(p.Name & " GetPermissionSet", Sub() Log($"{p.Name}: permissions on {p.GetPermissionSet(host.UserID, True, "").Count} tables"))
        Next
        Syncs = Plugins.Create(Of ISync)(plugin)
        Syncs2 = Plugins.Create(Of ISync2)(plugin)
    End Sub

    Public Shared Sub Log(text As String)
        System.Console.WriteLine("{0:u} {1}", Date.Now, text)
    End Sub

    Private Shared Sub Run(what As String, work As Action)
        Try
            work()
            Log(what & ": done")
        Catch ex As Exception
            MainForm.Log(what, ex)
        End Try
    End Sub

    ''' <summary>Initializes the sync classes, then syncs every interval (minutes; 0 = only on request).</summary>
    Public Sub Start(intervalMinutes As Integer)
        For Each s In Syncs
            Run(s.Name & " Initialize", Sub() s.Initialize(_host))
        Next
        For Each s In Syncs2
            Run(s.Name & " Initialize", Sub() s.Initialize(_host))
        Next
        If intervalMinutes > 0 Then _timer = New Threading.Timer(Sub() Sync(), Nothing, intervalMinutes * 60000, intervalMinutes * 60000)
    End Sub

    ''' <summary>One database-agent sync: Syncronize on every ISync/ISync2 class (one run at a time).</summary>
    Public Sub Sync()
        SyncLock _lock
            For Each s In Syncs
                Run(s.Name & " Syncronize", Sub() s.Syncronize())
            Next
            For Each s In Syncs2
                Run(s.Name & " Syncronize", Sub() s.Syncronize())
            Next
        End SyncLock
    End Sub
End Class
