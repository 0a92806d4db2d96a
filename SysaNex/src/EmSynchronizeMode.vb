''' <summary>
''' Types of inventory synchronization modes
''' </summary>
Public Enum EmSynchronizeMode
    ''' <summary>
    ''' Synchronize all servers object types will be duplicated on Manage
    ''' and all Manage items will be deactivated if their counterparts do not exist on BridaTix
    ''' </summary>
    MonitorAssociatedItems

    ''' <summary>
    ''' Synchronize all servers object types will be duplicated on Manage
    ''' and BridaTix and Manage items will be synchronized in both directions
    ''' </summary>
    SynchronizeAllItems

    ''' <summary>
    ''' Synchronize Selected servers object types will be duplicated on Manage
    ''' and BridaTix and Manage items will be synchronized in both directions
    ''' </summary>
    SynchronizeAssociatedItems
End Enum
