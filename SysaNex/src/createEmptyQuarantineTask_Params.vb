''' <summary>
''' Request parameters holding a single includeSubCompanies flag, which is False unless set.
''' </summary>
Public Class createEmptyQuarantineTask_Params

    Public Property includeSubCompanies As Boolean

End Class
