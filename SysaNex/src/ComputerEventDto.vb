Imports System.Collections.Generic
''' <summary>
''' Describes one computer event that spans RMM and BridaTix endpoint records, with the current and
''' target company and group ids, display text and a timestamp.
''' </summary>
Public Class ComputerEventDto
    Public Property Id As Integer
    Public Property RmmEndpointId As String
    Public Property RmmEndpointName As String
    Public Property BridaTixEndpointId As String
    Public Property BridaTixEndpointName As String
    Public Property CurrentCompanyId As String
    Public Property TargetCompanyId As String
    Public Property CurrentGroupId As String
    Public Property TargetGroupId As String
    Public Property EventTypeName As String
    Public Property Title As String
    Public Property Description As String
    ''' <summary>
    ''' Nothing until a caller assigns it, because the auto-property has no initializer.
    ''' </summary>
    Public Property HandlingActions As List(Of ComputerEventActionDto)
    Public Property Timestamp As DateTime

End Class
