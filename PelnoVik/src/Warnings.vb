' Data holders for warning events: each Warning has an id, category, timestamp, class type and a
' list of dependents, each identified by id and type.
Imports System.Collections.Generic

Public Class Warnings
    Public Class Warning_Dependent
        Public Property DependentId As String
        Public Property DependentType As String
    End Class

    Public Class Warning
        Public Property Id As String 'rms_ir_eventid
        Public Property Category As String
        Public Property DateTime As String
        Public Property ClassType As String
        Public Property Dependents As List(Of Warning_Dependent)
    End Class
End Class
