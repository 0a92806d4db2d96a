''' <summary>
''' Holds the virtualMachines, computers and ec2Instances Boolean flags. Each is False by default.
''' </summary>
Public Class Filters_Type
    Property virtualMachines As Boolean
    Property computers As Boolean
    Property ec2Instances As Boolean
End Class
