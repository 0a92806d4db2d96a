' Pairs a RuleTypes value, taken from the imported enumerators namespace, with a ruleId string.
Imports SysaNex.CustomRules.Enumerators

Public Class deleteCustomRulesList_Params
    Property type As RuleTypes
    Property ruleId As String
End Class
