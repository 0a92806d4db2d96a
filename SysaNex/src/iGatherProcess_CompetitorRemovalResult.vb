' Relays a competitor-removal result that an agent posts for a computer. It acts only while RMM
' unification registration is active and the collection carries an EPSCOMPETITORRESULT entry. The
' computer record is loaded and its client id is used to find the company association. A DTO
' combining the mapped endpoint and company ids with the raw result text is then sent through the
' command service. Initialize must run first to create the host reference and that service.
' Failures are logged, and the caller still receives "OK".
Imports LabTech.Interfaces
Imports System.Collections.Specialized


Public Class iGatherProcess_CompetitorRemovalResult
    Implements IGatherProcess

    Private _objHost As IASPHost
    Private _computerCommandService As ComputerCommandService

#Region "IGatherProcess Implementation"

    Public ReadOnly Property Name As String Implements IGatherProcess.Name
        Get
            Return "IxrotixGZ-iGatherProcess_CompetitorRemovalResult"
        End Get
    End Property

    Public ReadOnly Property ConfigurationNumber As Integer Implements IGatherProcess.ConfigurationNumber
        Get
            Return 2008181731 ' Corresponds to August 18th 2020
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

            Functions.LogEvent($"DEBUG-ALL: START iGatherProcess_CompetitorRemovalResult.ProcessGatheredData for computerId {computerId}")

            If Not IntegrationStatusService.IsRmmUnificationRegistrationActive(_objHost) Then
                Call Functions.LogEvent("DEBUG-ALL: Received Competitor result, but RMM Unification flows are not active")
                Return "OK"
            End If

            If Not data.AllKeys.Contains("EPSCOMPETITORRESULT") Then
                Call Functions.LogEvent("DEBUG-ALL: No EPSCOMPETITORRESULT has been passed in the collection")
                Call Functions.LogEvent($"DEBUG-ALL: FINISH iGatherProcess_CompetitorRemovalResult.ProcessGatheredData for computerId {computerId}")
                Return "OK"
            End If

            Dim computer As ComputerInfo = _objHost.GetComputer(computerId)
            ' The whole payload is written to the log before any lookup, so it is recorded even if
            ' a later step fails.
            Call Functions.LogEvent("DEBUG-ALL: Result received on computer id: " & computerId & " " & data("EPSCOMPETITORRESULT"))

            Dim cmpAssociationsService = New CompanyAssociationsService(_objHost)
            ' If the association lookup yields Nothing, reading BridaTixCompanyId below throws,
            ' and the result is only logged, not sent.
            Dim cmpAssocation As CompanyAssociationDto = cmpAssociationsService.GetClientAssociation(computer.ClientID.ToString)

            ' Content is passed through as the unparsed string; the endpoint id is looked up again
            ' on each call.
            Dim computerCompetitorRemovalResult As New ComputerCompetitorRemovalResultDto With {
                .BridaTixEndpointId = Functions._getGZComputerIDByCWAComputerID(_objHost, computer.ComputerID),
                .BridaTixCompanyId = cmpAssocation.BridaTixCompanyId,
                .Content = data("EPSCOMPETITORRESULT"),
                .RmmCompanyId = computer.ClientID,
                .RmmComputerId = computer.ComputerID
            }

            _computerCommandService.SendComputerCompetitorRemovalResult(computerCompetitorRemovalResult)
        Catch ex As Exception
            Functions.LogEvent("DEBUG: Exception in iGatherProcess_CompetitorRemovalResult.ProcessGatheredData")
            Call Functions.LogEvent("DEBUG: " & ex.Message)
        Finally
            ' Executes after every exit, including the early returns inside the Try.
            Functions.LogEvent($"DEBUG-ALL: FINISH iGatherProcess_CompetitorRemovalResult.ProcessGatheredData for computerId {computerId}")
        End Try

        Return "OK"
    End Function

    ''' <summary>
    ''' This overload does no work and returns Nothing.
    ''' </summary>
    Public Function ProcessGatheredData(ByVal computerId As Integer, ByVal data As NameValueCollection) As String Implements IGatherProcess.ProcessGatheredData
        Return Nothing
    End Function

#End Region
End Class
