''' <summary>
''' Adds nothing to GZParams; it carries only the inherited download URL, token and certificate.
''' </summary>
Public Class GZRemoveCompetitorsParams : Inherits GZParams


End Class
