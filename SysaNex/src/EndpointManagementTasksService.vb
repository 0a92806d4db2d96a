' Starts endpoint-management tasks over the client API: uninstalling endpoints and running
' on-demand synchronizations for one or many computers. Each method posts to an /api/endpoints
' route through ClientApiHttpClient with the host from construction, logs the request and the
' reply, and hands back the task identifier from the response.
Imports LabTech.Interfaces
Imports Newtonsoft.Json

Public Class EndpointManagementTasksService
    Private ReadOnly _objHost As IControlCenter

    Public Sub New(objHost As IControlCenter)
        _objHost = objHost
    End Sub

    Public Function RunUninstallOnDemandSync(computerIds As List(Of Integer)) As String
        LogEvent($"DEBUG-ALL: Uninstall Endpoints - {String.Join(" ,", computerIds)}", False, Nothing)
        ' The computer ID list itself is the request body here, unlike the sync methods, which
        ' wrap each ID in an inventory item inside a DTO.
        Dim response = ClientApiHttpClient.PostRequest(Of TaskIdentifierDto)(_objHost, "/api/endpoints/uninstall", computerIds, False)
        LogEvent($"DEBUG-ALL: Uninstall Endpoints returned taskId - {response.TaskIdentifier}", False, Nothing)
        Return response.TaskIdentifier
    End Function

    Public Function RunSingleOnDemandSync(computerId As Integer) As String

        Dim request = New SynchronizeEndpointsTaskOnDemandDto()
        request.IsManualScheduled = False
        ' AdminId comes from the user the host returns for 0, not from any argument passed by the
        ' caller.
        request.AdminId = _objHost.GetUser(0).ID
        request.SyncItemIdentifiers = New Generic.List(Of InventoryItemIdentifierDto) From {
          New InventoryItemIdentifierDto With {
          .ItemId = computerId,
          .ItemType = InventoryEntityType.Endpoint
          }
        }
        ' Json.NET serializes the payload only for this log line; PostRequest receives the DTO
        ' object itself.
        LogEvent($"DEBUG-ALL: Endpoint sync payload - {JsonConvert.SerializeObject(request)}", False, Nothing)
        Dim response = ClientApiHttpClient.PostRequest(Of TaskIdentifierDto)(_objHost, "/api/endpoints/ondemandsync", request, False)
        LogEvent($"DEBUG-ALL: Endpoint sync returned taskId - {response.TaskIdentifier}", False, Nothing)
        Return response.TaskIdentifier
    End Function

    ''' <summary>
    ''' Declares no return type, so under VB rules it returns Object holding the task identifier.
    ''' Each computer ID becomes one Endpoint item, and an empty list still posts a request with no
    ''' items.
    ''' </summary>
    Public Function RunOnDemandSync(computerIds As List(Of Integer))
        Dim request = New SynchronizeEndpointsTaskOnDemandDto()
        request.IsManualScheduled = False
        request.AdminId = _objHost.GetUser(0).ID
        request.SyncItemIdentifiers = computerIds.Select(Function(computerId) New InventoryItemIdentifierDto() With {
            .ItemId = computerId,
            .ItemType = InventoryEntityType.Endpoint
        }).ToList()
        LogEvent($"DEBUG-ALL: Endpoints sync payload - {JsonConvert.SerializeObject(request)}", False, Nothing)

        Dim response = ClientApiHttpClient.PostRequest(Of TaskIdentifierDto)(_objHost, "/api/endpoints/ondemandsync", request, False)
        LogEvent($"DEBUG-ALL: Endpoints sync returned taskId - {response.TaskIdentifier}", False, Nothing)
        Return response.TaskIdentifier
    End Function

End Class
