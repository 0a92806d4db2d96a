''' <summary>
''' Maps the BridaTix Deployment Types Views
''' </summary>
Public Enum DeploymentTypes
    ''' <summary>
    ''' No member is 0, so a default value matches neither deployment type.
    ''' </summary>
    IxrotixCloud = 1
    RelayServer = 2
End Enum
