' Forwards a log result that an agent posts for a computer. It acts only while RMM unification
' registration is active and the collection has a LOGRESULT entry. It loads the computer and
' resolves the company association from the client id. It then sends a DTO holding the mapped
' endpoint id, the company id, the RMM ids and the raw log text through the command service.
' Initialize has to run before processing, because it creates the host reference and the service.
' Any exception is logged, and the method still returns "OK".
Imports LabTech.Interfaces
Imports System.Collections.Specialized


Public Class iGatherProcess_LogResult
    Implements IGatherProcess

    Private _objHost As IASPHost
    Private _computerCommandService As ComputerCommandService

#Region "IGatherProcess Implementation"

    Public ReadOnly Property Name As String Implements IGatherProcess.Name
        Get
            Return "IxrotixGZ-iGatherProcess_LogResult"
        End Get
    End Property

    Public ReadOnly Property ConfigurationNumber As Integer Implements IGatherProcess.ConfigurationNumber
        Get
            Return 2008181732 ' Corresponds to August 18th 2020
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

            Functions.LogEvent($"DEBUG-ALL: START iGatherProcess_LogResult.ProcessGatheredData for computerId {computerId}")

            If Not IntegrationStatusService.IsRmmUnificationRegistrationActive(_objHost) Then
                Call Functions.LogEvent("DEBUG-ALL: Received log result, but RMM Unification flows are not active")
                Return "OK"
            End If

            ' Key matching here is exact in case, because Contains runs over the plain key array.
            If Not data.AllKeys.Contains("LOGRESULT") Then
                Call Functions.LogEvent("DEBUG-ALL: No LOGRESULT has been passed in the collection")
                Call Functions.LogEvent($"DEBUG-ALL: FINISH iGatherProcess_LogResult.ProcessGatheredData for computerId {computerId}")
                Return "OK"
            End If

            Dim computer As ComputerInfo = _objHost.GetComputer(computerId)
            ' Logs the full log text before the lookups, so it appears even when sending later
            ' fails.
            Call Functions.LogEvent("DEBUG-ALL: Result received on computer id: " & computerId & " " & data("LOGRESULT"))

            Dim cmpAssociationsService = New CompanyAssociationsService(_objHost)
            ' The client id is turned into a string for the lookup. A Nothing result makes the DTO
            ' build below throw into the Catch.
            Dim cmpAssocation As CompanyAssociationDto = cmpAssociationsService.GetClientAssociation(computer.ClientID.ToString)

            ' RmmCompanyId and RmmComputerId come straight from the loaded record, while
            ' BridaTixEndpointId needs a separate lookup on each call.
            Dim computerLogResult As New ComputerLogResultDto With {
                .BridaTixEndpointId = Functions._getGZComputerIDByCWAComputerID(_objHost, computer.ComputerID),
                .BridaTixCompanyId = cmpAssocation.BridaTixCompanyId,
                .Content = data("LOGRESULT"),
                .RmmCompanyId = computer.ClientID,
                .RmmComputerId = computer.ComputerID
            }

            _computerCommandService.SendComputerLogResult(computerLogResult)
        Catch ex As Exception
            Functions.LogEvent("DEBUG: Exception in iGatherProcess_LogResult.ProcessGatheredData")
            Call Functions.LogEvent("DEBUG: " & ex.Message)
        Finally
            Functions.LogEvent($"DEBUG-ALL: FINISH iGatherProcess_LogResult.ProcessGatheredData for computerId {computerId}")
        End Try

        Return "OK"
    End Function

    Public Function ProcessGatheredData(ByVal computerId As Integer, ByVal data As NameValueCollection) As String Implements IGatherProcess.ProcessGatheredData
        Return Nothing
    End Function

#End Region
End Class
