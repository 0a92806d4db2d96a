''' <summary>
''' Request parameters selecting rules by company and rule type, starting at page 1 with 100 rules
''' per page.
''' </summary>
Public Class getCustomRulesList_Params

    Public Property companyId As String
    Public Property type As CustomRules.Enumerators.RuleTypes
    Public Property page As Integer = 1
    Public Property perPage As Integer = 100

End Class
