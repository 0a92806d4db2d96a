''' <summary>
''' Adds the list of feature names to be managed to GZParams.
''' </summary>
Public Class GZManageFeaturesParams
    Inherits GZParams

    Public Property Features As List(Of String)
End Class
