''' <summary>
''' Carries the single policyId parameter for a policy details request.
''' </summary>
Public Class getPolicyDetails_Params
    Public Property policyId As String
End Class
