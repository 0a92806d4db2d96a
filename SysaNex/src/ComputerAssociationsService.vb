Imports LabTech.Interfaces

''' <summary>
''' Looks up the client API's computer associations (RMM computer id ↔ BridaTix endpoint id).
''' </summary>
Public Class ComputerAssociationsService
    Private ReadOnly _objHost As IControlCenter

    Public Sub New(objHost As IDatabaseAccess)
        _objHost = objHost
    End Sub

    Public Function GetRmmComputerIdFromAssociation(bridaTixEndpointId As String) As String
        ' Nothing when no association exists for the endpoint id.
        Return GetAssociation(Paths.BridaTixEndpointComputerAssociationsPath, bridaTixEndpointId)?.RmmEndpointId
    End Function

    Public Function GetBridaTixComputerIdFromAssociation(rmmComputerId As String) As String
        ' Nothing when no association exists for the RMM computer id.
        Return GetAssociation(Paths.RmmEndpointComputerAssociationsPath, rmmComputerId)?.BridaTixEndpointId
    End Function

    Private Function GetAssociation(lookup As String, id As String) As ComputerAssociationDto
        ' Unlike the company lookups, the path here gets slashes between its parts:
        ' ComputerAssociations/lookup/id.
        Return ClientApiHttpClient.GetRequest(Of ComputerAssociationDto)(_objHost, $"{Paths.ComputerAssociations}/{lookup}/{id}")
    End Function
End Class
