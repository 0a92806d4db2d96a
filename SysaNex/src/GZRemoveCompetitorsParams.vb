''' <summary>
''' Adds no members, so it passes only the inherited GZParams values.
''' </summary>
Public Class GZRemoveCompetitorsParams
    Inherits GZParams
End Class
