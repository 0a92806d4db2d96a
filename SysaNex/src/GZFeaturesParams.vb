''' <summary>
''' Adds a feature list and options for installation, competitor removal and product type to
''' GZParams.
''' </summary>
Public Class GZFeaturesParams
    Inherits GZParams

    Public Property Features As List(Of String)
    Public Property IsFromInstallation As Boolean = False
    ''' <summary>
    ''' Nullable, so leaving it unset stays distinct from False.
    ''' </summary>
    Public Property RemoveCompetitors As Boolean?
    Public Property ProductType As Int32 = -1
End Class
