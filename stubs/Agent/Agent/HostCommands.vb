' Stand-in for the RMM agent's own work on its machine: shell commands (command 2), file copies and
' downloads into place (written beside the target, then moved, so a waiting reader never sees half a file).
Imports System.Net

Public Module HostCommands
    ''' <summary>A path as the server side writes it (\tmp\x, C:\x\y) as a path of this machine.</summary>
    Public Function LocalPath(p As String) As String
        Return If(Path.DirectorySeparatorChar = "/"c, p.Replace("\"c, "/"c), p)
    End Function

    Public Sub Copy(source As String, target As String)
        Place(target, Sub(part) File.Copy(source, part, True))
    End Sub

    Public Sub Download(url As String, target As String)
        Place(target, Sub(part)
                          Using wc As New WebClient()
                              wc.DownloadFile(url, part)
                          End Using
                      End Sub)
    End Sub

    Private Sub Place(target As String, write As Action(Of String))
        Dim dir = Path.GetDirectoryName(Path.GetFullPath(target))
        Directory.CreateDirectory(dir)
        Dim part = target & ".part"
        write(part)
        If File.Exists(target) Then File.Delete(target)
        File.Move(part, target)
    End Sub

    ''' <summary>Runs the text with /bin/sh; the output is stdout (and stderr when it fails).</summary>
    Public Function Shell(script As String, ByRef ok As Boolean) As String
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllText(file, script)
        Try
            Using p As New Process()
                p.StartInfo = New ProcessStartInfo("/bin/sh", """" & file & """") With {
                    .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
                p.Start()
                Dim err = p.StandardError.ReadToEndAsync()
                Dim out = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                ok = p.ExitCode = 0
                Return If(ok, out, out & err.Result)
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Function
End Module
