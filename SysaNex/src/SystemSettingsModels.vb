Public Class CWManagePluginConfigurationDto
    ''' <summary>
    ''' Starts with both flags False, so PluginStatus is never Nothing on a new instance and reads
    ''' as not installed until set.
    ''' </summary>
    Public Property PluginStatus As CWManagePluginStatusDto = New CWManagePluginStatusDto() With {.IsInstalled = False, .IsEnabled = False}
    Public Property ManageUrl As String
    Public Property ManageCompanyId As String
    Public Property PublicKey As String
    Public Property AreCredentialsValid As Boolean
    Public Property IsEnabled As Boolean
    ''' <summary>
    ''' Nullable, so having no default can be told apart from an ID of zero.
    ''' </summary>
    Public Property DefaultAgreementTypeId As Integer?
    Public Property DefaultProductId As Integer?
    Public Property AvailableProducts As List(Of CWManageProductDto)
    Public Property AvailableAgreementTypes As List(Of CWManageAgreementTypeDto)
    Public Property AvailableServicePriorities As List(Of CWManageServicePriorityDto)
    Public Property AgreementStatuses As AgreementStatusesDto
    Public Property NotifyMissingActiveAgreementViaTicket As Boolean
    Public Property TicketPriorityId As Integer?
End Class
''' <summary>
''' Both flags stay False when the repository finds no config table or its status lookup throws.
''' </summary>
Public Class CWManagePluginStatusDto
    Public Property IsInstalled As Boolean
    Public Property IsEnabled As Boolean
End Class

Public Class CWManageRegistrationDto
    Public Property IsEnabled As Boolean = False
    Public Property Url As String
    Public Property ManageCompanyId As String
    Public Property IntegrationMode As CWManageIntegrationModesDto
    Public Property IntegrationDetailsJson As String
    Public Property PublicKey As String
    Public Property PrivateKey As String
    Public Property GzServerAddress As String
    Public Property GzApiKey As String
    Public Property CallbackUrl As String
    Public Property AgreementStatuses As AgreementStatusesDto
    Public Property NotifyMissingActiveAgreementViaTicket As Boolean
    Public Property TicketPriorityId As Integer?
    Public Property DefaultBillingInfo As CWManageBillingInfoDto
End Class

Public Class CWManageRegistrationResponseDTO
    Public Property RegistrationId As String
End Class

Public Class CWManageProductDto
    Public Property Id As Integer
    Public Property Name As String
End Class
