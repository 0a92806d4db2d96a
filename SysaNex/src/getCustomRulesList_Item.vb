''' <summary>
''' Declares no members of its own, so every field comes from the inherited Detection class.
''' </summary>
Public Class getCustomRulesList_Item
    Inherits CustomRules.CustomRule.Detection

End Class
