''' <summary>
''' Groups the details, depth, security and type objects. Each one stays Nothing until it is
''' assigned.
''' </summary>
Public Class Filters
    Property details As Filters_Details
    Property depth As Filters_Depth
    Property security As Filters_Security
    Property type As Filters_Type
End Class
