' Takes a detect result that an agent posts for a computer and relays it as a command result. It
' acts only while endpoint management registration is active and the collection holds an
' EPSDETECTRESULT entry. That JSON is deserialized, and an install state of 4 also triggers
' UpdateInstallState. A DTO is then sent through the command service. Initialize must run first,
' because it stores the host and builds the service that ProcessGatheredData uses. Every outcome
' returns "OK"; exceptions are only logged.
Imports LabTech.Interfaces
Imports System.Collections.Specialized

Public Class iGatherProcess_CommandResult
    Implements IGatherProcess

    Private _objHost As IASPHost
    Private _computerCommandService As ComputerCommandService

#Region "IGatherProcess Implementation"

    Public ReadOnly Property Name As String Implements IGatherProcess.Name
        Get
            Return "IxrotixGZ-iGatherProcess_CommandResult"
        End Get
    End Property

    Public ReadOnly Property ConfigurationNumber As Integer Implements IGatherProcess.ConfigurationNumber
        Get
            Return 2008181730 ' Corresponds to August 18th 2020
        End Get
    End Property

    Public Sub Initialize(ByVal host As IASPHost) Implements IGatherProcess.Initialize
        _objHost = host
        _computerCommandService = New ComputerCommandService(_objHost)
    End Sub

    Public Sub Decommision() Implements IGatherProcess.Decommision
        'do nothing
    End Sub

    Public Function ProcessGatheredData(ByVal computerId As Integer, ByVal data As NameValueCollection, ByRef internalUseOnly As Object) As String Implements IGatherProcess.ProcessGatheredData
        Try

            Functions.LogEvent($"DEBUG-ALL: START iGatherProcess_CommandResult.ProcessGatheredData for computerId {computerId}")

            If Not IntegrationStatusService.IsEndpointManagementRegistrationActive(_objHost) Then
                Call Functions.LogEvent("DEBUG-ALL: Received EPSDetect result, but Endpoint Management flows are not active")
                Return "OK"
            End If

            ' AllKeys.Contains compares with default string equality over the plain key array, so
            ' the key must match here in exact case.
            If Not data.AllKeys.Contains("EPSDETECTRESULT") Then
                Call Functions.LogEvent("DEBUG-ALL: No EPSDETECTRESULT has been passed in the collection")
                Call Functions.LogEvent($"DEBUG-ALL: FINISH iGatherProcess_CommandResult.ProcessGatheredData for computerId {computerId}")
                Return "OK"
            End If

            Dim computer As ComputerInfo = _objHost.GetComputer(computerId)
            ' Invalid JSON throws and lands in the Catch. A JSON null yields Nothing, so reading
            ' InstallState then throws and is likewise only logged.
            Dim detectResult As EPSRMM.Detect = Newtonsoft.Json.JsonConvert.DeserializeObject(Of EPSRMM.Detect)(data("EPSDETECTRESULT"))

            If detectResult.InstallState = 4 Then
                UpdateInstallState(_objHost, computer, detectResult)
            End If

            ' Only these four detect fields travel onward; the loaded computer record is used
            ' solely for the install-state update.
            Dim computerCommand As New ComputerCommandResultDto With {
                .ComputerId = computerId,
                .OperationType = detectResult.OperationType,
                .ExitCode = detectResult.ExitCode,
                .Output = detectResult.EpsRmmOutput,
                .IsSuccessful = detectResult.ExecutedSuccessfully
            }

            _computerCommandService.SendComputerCommandResult(computerCommand)
        Catch ex As Exception
            Functions.LogEvent("DEBUG: Exception in iGatherProcess_CommandResult.ProcessGatheredData")
            Call Functions.LogEvent("DEBUG: " & ex.Message)
        Finally
            ' Runs on every exit, including the early Return statements above.
            Functions.LogEvent($"DEBUG-ALL: FINISH iGatherProcess_CommandResult.ProcessGatheredData for computerId {computerId}")
        End Try

        Return "OK"
    End Function

    Public Function ProcessGatheredData(ByVal computerId As Integer, ByVal data As NameValueCollection) As String Implements IGatherProcess.ProcessGatheredData
        Return Nothing
    End Function

#End Region
End Class
