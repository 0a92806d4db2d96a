''' <summary>
''' Integration modes; Independent is zero, the default of an unset value.
''' </summary>
Public Enum CWManageIntegrationModesDto
    Independent = 0
    ConnectWiseAutomatePlugin = 1
End Enum
