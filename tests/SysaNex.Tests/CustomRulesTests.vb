Imports SysaNex.CustomRules

' The EDR rules sync compares a rule of the console with the stored one through Detection.Equals.
Public Class CustomRulesTests
    ''' <summary>
    ''' Rule builds a Detection with a fixed description, tags and settings. Each criterion
    ''' "field=v1,v2" is split at '=' into a field and its comma-separated values under relation
    ''' "is". For example, "hash=1,2" gives field hash with the values 1 and 2.
    ''' </summary>
    Private Shared Function Rule(name As String, ParamArray criteria As String()) As CustomRule.Detection
        Dim list As New List(Of Models.CriteriaList)
        For Each c In criteria
            Dim p = c.Split("="c)
            list.Add(New Models.CriteriaList With {.field = p(0), .relation = "is", .value = p(1).Split(","c).ToList()})
        Next
        Return New CustomRule.Detection With {.name = name, .description = "d", .tags = New List(Of String) From {"a", "b"},
            .settings = New Settings.Detection With {.status = Enumerators.RuleStates.ENABLED, .target = "process",
                                                     .severity = Enumerators.IncidentSeverities.HIGH, .criteriaList = list}}
    End Function

    <Fact>
    Public Sub DetectionEquals_IgnoresCriteriaOrder_ButNotValuesOrName()
        Dim stored = Rule("r1", "path=c:\x", "hash=1,2")
        ' Swapping whole criteria keeps the rules equal.
        Assert.True(stored.Equals(Rule("r1", "hash=1,2", "path=c:\x")))
        ' Swapping the values inside one criterion, a differently cased name, or a missing
        ' criterion each make the rules unequal.
        Assert.False(stored.Equals(Rule("r1", "path=c:\x", "hash=2,1")))
        Assert.False(stored.Equals(Rule("R1", "path=c:\x", "hash=1,2")))
        Assert.False(stored.Equals(Rule("r1", "path=c:\x")))
    End Sub
End Class
