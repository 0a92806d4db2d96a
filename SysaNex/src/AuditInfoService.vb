' Fetches audit entries for client mapping changes since a given task start time and records each
' through the audit functions, in the order returned.
Imports LabTech.Interfaces

Public Class AuditInfoService

    Private ReadOnly _controlCenter As IControlCenter6

    Public Sub New(controlCenter As IControlCenter)
        ' Throws an invalid cast error if the host does not implement IControlCenter6.
        _controlCenter = CType(controlCenter, IControlCenter6)
    End Sub

    Public Sub AuditInfosForClientMappings(startTaskTimestamp As Object)
        Dim clientMappingInfos = ClientApiHttpClient.GetRequest(Of List(Of AuditInfoDto))(_controlCenter, "/api/auditinfos", $"startTaskTimestamp={startTaskTimestamp}")
        clientMappingInfos.ForEach(
            Sub(cm As AuditInfoDto)
                auditFunctions.AuditClientMappingChange(_controlCenter, cm)
            End Sub)
    End Sub

End Class
