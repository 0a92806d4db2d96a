''' <summary>
''' Holds one alert template: an action from AlertTemplates.AlertActions, optionally linked to a
''' script by GUID and ID.
''' </summary>
Public Class AlertTemplate
    Public Sub New()
        AlertActionID = 0
        ScriptID = 0
    End Sub
    Public Property AlertActionID As Int32
    Public Property GUID As Guid
    Public Property Name As String
    Public Property Description As String
    Public Property AlertAction As AlertTemplates.AlertActions
    Public Property ScriptGUID As Guid
    Public Property ScriptID As Int32
End Class
