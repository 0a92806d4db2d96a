''' <summary>
''' Explicit, non-contiguous values; zero is Undefined, the default of an unset value.
''' </summary>
Public Enum EntityTargetType
   Undefined = 0
   Location = 2
   Company = 3
   Ticket = 6
   Contact = 13
End Enum
