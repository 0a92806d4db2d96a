' Wraps the cloud API's computer exclusion endpoints through ClientApiHttpClient and the injected
' control center. It can list every exclusion, check a single computer, and add or remove a batch
' of computer ids.
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces

Public Class ComputerExclusionsService
    ReadOnly _controlCenter As IControlCenter

    Sub New(controlCenter As IControlCenter)
        _controlCenter = controlCenter
    End Sub

    Function GetExcludedComputers() As List(Of ComputerExclusionDto)
        LogEvent("DEBUG-ALL: Getting excluded computers", False, Nothing)

        Dim excludedComputers = ClientApiHttpClient.GetRequest(Of List(Of ComputerExclusionDto))(_controlCenter, "/api/computers/exclusions", Nothing)

        LogEvent($"DEBUG-ALL: Found {excludedComputers.Count} excluded computers", False, Nothing)

        Return excludedComputers
    End Function

    Function IsComputerExcludedFromSync(computerId As String) As Integer
        LogEvent($"DEBUG-ALL: Getting exclusion for computer {computerId}", False, Nothing)

        ' Returns 1 when the API returns an exclusion object for this id and 0 when it returns
        ' Nothing; Convert.ToInt32 of a Boolean gives exactly these two values.
        Return Convert.ToInt32(ClientApiHttpClient.GetRequest(Of ComputerExclusionDto)(_controlCenter, $"/api/computers/exclusions/{computerId}", Nothing) IsNot Nothing)
    End Function

    Sub CreateComputerExclusions(excludedComputerIds As List(Of String))
        LogEvent($"DEBUG-ALL: Exclude following computers: {String.Join(", ", excludedComputerIds)}", False, Nothing)

        ClientApiHttpClient.PostRequest(Of List(Of String))(_controlCenter, "/api/computers/exclusions", excludedComputerIds)
    End Sub

    Sub DeleteComputerExclusions(excludedComputerIds As List(Of String))
        LogEvent($"DEBUG-ALL: Delete exclusions for following computers: {String.Join(",", excludedComputerIds)}", False, Nothing)

        ' Uses the same path as creation, so only the HTTP verb decides whether the listed ids are
        ' added or removed.
        ClientApiHttpClient.DeleteRequest(Of List(Of String))(_controlCenter, "/api/computers/exclusions", excludedComputerIds)
    End Sub

End Class
