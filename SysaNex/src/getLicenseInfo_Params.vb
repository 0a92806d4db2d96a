''' <summary>
''' Params for getLicenseInfo. A blank companyId is set to Nothing by sanitizeParams and then
''' omitted from the request.
''' </summary>
Public Class getLicenseInfo_Params
    Public Property companyId As String
End Class
