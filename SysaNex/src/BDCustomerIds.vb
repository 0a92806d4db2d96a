''' <summary>
''' Negative string ids that mark special customer choices; the private constructor blocks creating
''' instances.
''' </summary>
Friend NotInheritable Class BDCustomerIds

    Public Const NotSelectedGzId As String = "-1"
    Public Const CreateCustomerRecordGzId As String = "-2"
    Public Const ExcludedCustomerGzId As String = "-3"

    Private Sub New()
    End Sub

End Class
