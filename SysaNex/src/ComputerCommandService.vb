Imports LabTech.Interfaces

''' <summary>
''' Reports agent command outcomes and errors to the client API. A failed report is only logged,
''' because the callers run it from their Catch blocks.
''' </summary>
Public Class ComputerCommandService
    Private ReadOnly _objHost As IControlCenter

    Public Sub New(objHost As Object)
        _objHost = TryCast(objHost, IControlCenter)
    End Sub

    Public Sub SendComputerCommandResult(result As ComputerCommandResultDto)
        Send(Paths.ComputerCommandResult, result)
    End Sub

    Public Sub SendComputerLogResult(result As ComputerLogResultDto)
        Send(Paths.ComputerLogResult, result)
    End Sub

    Public Sub SendComputerCompetitorRemovalResult(result As ComputerCompetitorRemovalResultDto)
        Send(Paths.ComputerCompetitorRemovalResult, result)
    End Sub

    Public Sub SendErrorMessage(message As String, computerId As Integer)
        SendErrorMessageWithoutComputer($"Computer {computerId}: {message}")
    End Sub

    Public Sub SendErrorMessageWithoutComputer(message As String)
        LogEvent("DEBUG: " & message, False, Nothing)
        AppInsightsLogger.LogError(_objHost, message)
    End Sub

    Private Sub Send(Of T)(path As String, data As T)
        Try
            ClientApiHttpClient.PostRequest(Of T)(_objHost, path, data)
        Catch ex As Exception
            LogEvent($"DEBUG: Could not send {path}: {ex.Message}", False, Nothing)
        End Try
    End Sub
End Class
