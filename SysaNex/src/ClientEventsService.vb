Imports LabTech.Interfaces

''' <summary>
''' Client (company and group) inventory events of the client API: the Client Events grid, one
''' event's details and its handling. Twin of ComputerEventsService.
''' </summary>
Public Class ClientEventsService
    ''' <summary>
    ''' Passed to every ClientApiHttpClient call the methods below make.
    ''' </summary>
    Private ReadOnly _controlCenter As IControlCenter
    Private ReadOnly _accessUrl As String
    Private ReadOnly _apiKey As String

    Public Sub New(controlCenter As IControlCenter, accessUrl As String, apiKey As String)
        _controlCenter = controlCenter
        _accessUrl = accessUrl
        _apiKey = apiKey
    End Sub

    ''' <summary>One row per event; Children counts the events grouped under it.</summary>
    Public Function LoadClientEvents() As DataTable
        ' Column order must match the value order of Rows.Add in the loop below.
        Dim eventsTable As New DataTable
        eventsTable.Columns.Add("EventId", GetType(Integer))
        eventsTable.Columns.Add("EventType", GetType(String))
        eventsTable.Columns.Add("SourceName", GetType(String))
        eventsTable.Columns.Add("DestinationName", GetType(String))
        eventsTable.Columns.Add("Children", GetType(Integer))
        eventsTable.Columns.Add("GeneratedAt", GetType(DateTime))

        Dim clientEvents = ClientApiHttpClient.GetRequest(Of List(Of ClientEventDto))(_controlCenter, Paths.InventoryEvents, Nothing)
        ' With no events returned, the table still has all its columns, just no rows.
        If clientEvents Is Nothing Then Return eventsTable
        Functions.LogEvent($"DEBUG-ALL: {clientEvents.Count} client events found", False, Nothing)

        For Each clientEvent In clientEvents
            ' SourceName comes from the RMM item and DestinationName from the BridaTix item. A
            ' missing children list counts as 0.
            eventsTable.Rows.Add(clientEvent.Id, clientEvent.EventTypeName, clientEvent.RmmItemName, clientEvent.BridaTixItemName,
                                 If(clientEvent.ChildrenEvents?.Count, 0), clientEvent.CreatedDate)
        Next
        Return eventsTable
    End Function

    ''' <summary>Nothing when the event no longer exists (404).</summary>
    Public Function GetEvent(eventId As Integer) As InventoryEventDto
        Return ClientApiHttpClient.GetRequest(Of InventoryEventDto)(_controlCenter, $"{Paths.InventoryEvents}/{eventId}", Nothing)
    End Function

    Public Sub HandleEvent(eventId As Integer, actionType As Integer, details As String)
        LogEvent($"DEBUG-ALL: Handling client event {eventId} with action {actionType}", False, Nothing)
        ' The action integer is cast as is to EventActionType and wrapped with the details in the
        ' handle options.
        Dim handle As New ComputerEventHandleDto With {
            .EventId = eventId,
            .EventOptions = New ComputerEventHandleOptionsDto With {
                .EventHandleInfo = New ComputerEventActionDto With {.ActionType = CType(actionType, EventActionType), .ActionDetails = details}}}
        ' Sent as a list of one handle to InventoryEvents/handle.
        ClientApiHttpClient.PostRequest(Of List(Of ComputerEventHandleDto))(_controlCenter, $"{Paths.InventoryEvents}/handle", New List(Of ComputerEventHandleDto) From {handle})
    End Sub
End Class
