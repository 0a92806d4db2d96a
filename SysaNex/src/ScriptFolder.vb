''' <summary>
''' A named script folder with ID, ParentID and GUID; both IDs start at zero.
''' </summary>
Public Class ScriptFolder
    Public Sub New()
        ID = 0
        ParentID = 0
    End Sub
    Public Property ID As Int32
    Public Property ParentID As Int32
    Public Property Name As String
    Public Property GUID As Guid
End Class
