''' <summary>
''' Implicit values: Undefined 0, Auto 1, Manual 2, Ignore 3.
''' </summary>
Public Enum EventActionType
        Undefined
        Auto
        Manual
        ' Fake action for ignoring an event between the installers.
        Ignore
    End Enum
