''' <summary>
''' Request parameters selecting quarantine items by company and endpoint; page and perPage are zero
''' unless set.
''' </summary>
Public Class getQuarantineItemsList_Params

    Public Property companyId As String
    Public Property endpointId As String
    Public Property perPage As Integer
    Public Property page As Integer

End Class
