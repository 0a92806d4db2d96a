''' <summary>
''' Base of the Agent_Items command payloads: one command each, carrying only its own fields.
''' </summary>
Public Class SingleCommand
End Class
