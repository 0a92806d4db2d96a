' Runs an external executable with no window and redirected standard output, in three variants:
' one returns the captured text, one returns the exit code as a string, and one first checks the
' file's Authenticode trust and signer before returning both exit code and output in an
' EpsRmmResult. Each variant waits up to five minutes for the process to exit and logs through
' LogEvent.
Imports System.Web.Script.Serialization

Public Class EpsRmmRunner
    Public Function ExecuteEpsRmmCommandAndGetOutput(ByVal EpsRmmExeFullPath As String, ByVal Arguments As String) As String
        Dim outputResult As String = Nothing
        Using exeProcess As Process = New Process()
            exeProcess.StartInfo.CreateNoWindow = True
            exeProcess.StartInfo.FileName = EpsRmmExeFullPath
            exeProcess.StartInfo.Arguments = Arguments
            exeProcess.StartInfo.UseShellExecute = False
            exeProcess.StartInfo.RedirectStandardOutput = True
            exeProcess.Start()

            ' ReadToEnd drains the whole stream in one call, so this loop runs at most once;
            ' outputResult stays Nothing when the process writes no output.
            While Not exeProcess.StandardOutput.EndOfStream
                outputResult = exeProcess.StandardOutput.ReadToEnd()
            End While

            ' The timed wait comes after the full read, so a child that fills the output pipe
            ' cannot stall before exiting.
            exeProcess.WaitForExit(300000) ' 5 minutes
            LogEvent("DEBUG-ALL: EpsRmm output value:" + outputResult, False)
        End Using

        Return outputResult
    End Function

    Public Function ExecuteEpsRmmCommand(ByVal EpsRmmExeFullPath As String, ByVal Arguments As String) As String
        Dim outputResult As String = Nothing
        Using exeProcess As Process = New Process()
            exeProcess.StartInfo.CreateNoWindow = True
            exeProcess.StartInfo.FileName = EpsRmmExeFullPath
            exeProcess.StartInfo.Arguments = Arguments
            exeProcess.StartInfo.UseShellExecute = False
            exeProcess.StartInfo.RedirectStandardOutput = True
            exeProcess.Start()

            ' Output is read and discarded only so the child cannot block on a full pipe.
            exeProcess.StandardOutput.ReadToEnd()
            exeProcess.WaitForExit(300000) 'wait for 5 minutes 
            ' The exit code is returned as text, so exit code 0 becomes "0".
            outputResult = CStr(exeProcess.ExitCode)
            LogEvent("DEBUG-ALL: Process finished with Exit Code: " & CStr(exeProcess.ExitCode), False)
        End Using
        ' After the process is disposed, the caller is held for a further 120000 ms, two minutes,
        ' before the code is returned.
        System.Threading.Thread.Sleep(120000)
        Return outputResult
    End Function

    Public Function ExecuteEpsRmmCommandAndGetOutputAndReturnValue(ByVal EpsRmmExeFullPath As String, ByVal Arguments As String) As EpsRmmResult

        ' Both signature checks run before launch; if either fails, an exception is thrown and no
        ' process is started.
        If Not Authenticode.IsTrusted(EpsRmmExeFullPath) Then
            Throw New Exception("epsrmm.exe failed trust validation")
        End If
        If Not Authenticode.ValidateCertificate(EpsRmmExeFullPath, "Ixrotix SRL") Then
            Throw New Exception("epsrmm.exe failed certificate validation")
        End If

        Dim returnCode As Integer = 0
        Dim outputResult As String = Nothing
        Using exeProcess As Process = New Process()
            exeProcess.StartInfo.CreateNoWindow = True
            exeProcess.StartInfo.FileName = EpsRmmExeFullPath
            exeProcess.StartInfo.Arguments = Arguments
            exeProcess.StartInfo.UseShellExecute = False
            exeProcess.StartInfo.RedirectStandardOutput = True
            exeProcess.Start()

            While Not exeProcess.StandardOutput.EndOfStream
                outputResult = exeProcess.StandardOutput.ReadToEnd()
            End While

            exeProcess.WaitForExit(300000) '5 minutes

            ' ExitCode is only available once the process has exited, so reading it here relies on
            ' the wait above having finished.
            returnCode = exeProcess.ExitCode
            LogEvent("DEBUG-ALL: EpsRmm output value:" + outputResult, False)
        End Using

        Return New EpsRmmResult() With {.ExitCode = returnCode, .Output = outputResult}
    End Function

End Class
