''' <summary>
''' Holds a groupName and a parentId. Both stay Nothing until they are assigned.
''' </summary>
Public Class createCustomGroup_Details
    Property groupName As String = Nothing
    Property parentId As String = Nothing

End Class
