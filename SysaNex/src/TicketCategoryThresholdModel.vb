''' <summary>
''' Resolves the medium and high score thresholds and uses 51 and 76 wherever a value is missing.
''' </summary>
Public Class TicketCategoryThresholdModel
    Private ReadOnly _defaultMediumThreshold As Integer = 51
    Private ReadOnly _defaultHighThreshold As Integer = 76

    Public MediumThreshold As Integer
    Public HighThreshold As Integer

    Public Sub New(ByVal mediumThreshold As Integer?, ByVal highThreshold As Integer?)
        ' IIf returns Object, which is converted back to Integer when assigned, so Nothing yields
        ' 51 and 40 stays 40.
        Me.MediumThreshold = IIf(mediumThreshold.HasValue, mediumThreshold, _defaultMediumThreshold)
        Me.HighThreshold = IIf(highThreshold.HasValue, highThreshold, _defaultHighThreshold)
    End Sub

End Class
