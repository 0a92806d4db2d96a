Imports LabTech.Interfaces

Partial Class ApiUserControl
End Class
