''' <summary>
''' Relative paths of the PSA relay, appended to the CWManageStubUrl setting by CWManageApiHttpClient.
''' ConfigurationApi is also the prefix of /agreements, /products, /servicePriorities, /testcredentials.
''' </summary>
Friend Module CWManageApis
    Public Const RegistrationApi = "/api/registration"
    Public Const ConfigurationApi = "/api/configuration"
    Public Const CompanyMappingsApi = "/api/companymappings"
    ''' <summary>
    ''' The "/save" path repeats the text of CompanyMappingsApi rather than building on it, so
    ''' changing one requires changing the other.
    ''' </summary>
    Public Const SaveCompanyMappingsApi = "/api/companymappings/save"
    Public Const HealthApi = "/api/health"
End Module

Public Class CWManageAgreementTypeDto
    Public Property Id As Integer
    Public Property Name As String
End Class

Public Class CWManageServicePriorityDto
    Public Property Id As Integer
    Public Property Name As String
    Public Property DefaultFlag As Boolean
End Class

''' <summary>Names the credential headers of the relay's configuration calls.</summary>
Public Class CWManageCredentialsDto
    Public Property ManageUrl As String
    Public Property CompanyId As String
    Public Property PublicKey As String
    Public Property PrivateKey As String
End Class

Public Class CredentialsTestResponseDto
    ''' <summary>
    ''' A response without this field deserializes as False, which reads as a failed test.
    ''' </summary>
    Public Property IsSuccessful As Boolean
End Class

Public Class CWManageBillingInfoDto
    ''' <summary>
    ''' Nothing means no default has been chosen, which is distinct from an id of 0.
    ''' </summary>
    Public Property DefaultAgreementTypeId As Integer?
    Public Property DefaultProductId As Integer?
End Class

''' <summary>One row of the PSA Mappings grid; the Old* values are set by the relay when a name or company changed.</summary>
Public Class CWManageCompanyMappingDisplayDto
    Public Property AutomateId As Integer
    Public Property AutomateName As String
    Public Property ManageId As Integer
    Public Property ManageCompanyName As String
    ''' <summary>
    ''' Compared with ManageCompanyName by GetIssues; the value counts only when it is non-empty and
    ''' differs.
    ''' </summary>
    Public Property ManageCompanyOldName As String
    Public Property BridaTixId As String
    Public Property BridaTixCompanyName As String
    Public Property BridaTixCompanyOldName As String
    ''' <summary>
    ''' GetIssues treats any non-empty value as a changed BridaTix company, whatever the names say.
    ''' </summary>
    Public Property BridaTixOldId As String
    ''' <summary>
    ''' Gates every billing check in GetIssues.
    ''' </summary>
    Public Property UsedForBilling As Boolean
    ''' <summary>
    ''' Holds display flags of the kind HasIssueHelper.GetIssues derives from the other fields of
    ''' this row.
    ''' </summary>
    Public Property Issues As MappingIssueDisplayTypes
    Public Property MappingIssues As MappingIssuesDto
    Public Property BillingIssues As BillingIssuesDto
End Class

Public Class CWManageCompanyMappingResponseDto
    Public Property DisplayItems As List(Of CWManageCompanyMappingDisplayDto)
    Public Property IsEnabled As Boolean
    ''' <summary>
    ''' Applies to the whole response rather than to one row; GetIssues takes it alongside each row.
    ''' </summary>
    Public Property ConfigurationIssues As ConfigurationIssuesDto
End Class

Public Class CWManageCompanyMappingDto
    Public Property AutomateId As Integer
    Public Property ManageId As Integer
    Public Property BridaTixId As String
    Public Property Usage As CWManageUsageTypeDto
End Class

Public Class CWManageSaveCompanyMappingsResponseDto
End Class

''' <summary>
''' Turns what the relay reports about a mapping row into the display flags of the grid: changed or
''' missing companies and mapping problems always count (a mapping flag this code does not know is an
''' UnknownIssue), billing problems only when the row is used for billing.
''' </summary>
Public NotInheritable Class HasIssueHelper
    Public Shared Function GetIssues(item As CWManageCompanyMappingDisplayDto, configurationIssues As ConfigurationIssuesDto) As MappingIssueDisplayTypes
        ' Unpacks the row's fields into the full overload in its parameter order; the
        ' configuration issues come from the response, not from the row.
        Return GetIssues(item.BridaTixCompanyOldName, item.BridaTixOldId, item.ManageCompanyOldName, item.MappingIssues, configurationIssues,
                         item.BridaTixCompanyName, item.ManageCompanyName, item.BillingIssues, item.UsedForBilling)
    End Function

    Public Shared Function GetIssues(bridaTixCompanyOldName As String, bridaTixOldId As String, manageCompanyOldName As String, mappingIssues As MappingIssuesDto,
                                     configurationIssues As ConfigurationIssuesDto, bridaTixCompanyName As String, manageCompanyName As String,
                                     billingIssues As BillingIssuesDto, usedForBilling As Boolean) As MappingIssueDisplayTypes
        ' Flags start at None and are OR-ed in by add, so several issues can be reported for one
        ' row.
        Dim issues = MappingIssueDisplayTypes.None
        Dim add = Sub(condition As Boolean, flag As MappingIssueDisplayTypes)
                      If condition Then issues = issues Or flag
                  End Sub
        ' Any one of three signs marks GZCompanyChanged: the relay's BridaTixCompanyChanged bit,
        ' any non-empty old id, or an old name that differs from the current one. An old name
        ' equal to the current name counts for nothing.
        add(mappingIssues.HasFlag(MappingIssuesDto.BridaTixCompanyChanged) OrElse Not String.IsNullOrEmpty(bridaTixOldId) OrElse
            (Not String.IsNullOrEmpty(bridaTixCompanyOldName) AndAlso bridaTixCompanyOldName <> bridaTixCompanyName), MappingIssueDisplayTypes.GZCompanyChanged)
        ' MappingIssuesDto has no bit for a changed PSA company, so this comes only from comparing
        ' the names.
        add(Not String.IsNullOrEmpty(manageCompanyOldName) AndAlso manageCompanyOldName <> manageCompanyName, MappingIssueDisplayTypes.PSACompanyChanged)
        add(mappingIssues.HasFlag(MappingIssuesDto.BridaTixCompanyMissing), MappingIssueDisplayTypes.GZCompanyNotFound)
        add(mappingIssues.HasFlag(MappingIssuesDto.ManageCompanyMissing), MappingIssueDisplayTypes.PSACompanyNotFound)
        add(mappingIssues.HasFlag(MappingIssuesDto.CwaProblem), MappingIssueDisplayTypes.InvalidMapping)
        add(mappingIssues.HasFlag(MappingIssuesDto.MappingMissing), MappingIssueDisplayTypes.MappingConfirmRequired)
        add(mappingIssues.HasFlag(MappingIssuesDto.InvalidCompanyStatusForTicketsIssue), MappingIssueDisplayTypes.InvalidCompanyStatusForTicketsIssue)
        ' The six known bits together are &H3F.
        Dim knownMappingIssues = MappingIssuesDto.BridaTixCompanyMissing Or MappingIssuesDto.ManageCompanyMissing Or MappingIssuesDto.CwaProblem Or
            MappingIssuesDto.MappingMissing Or MappingIssuesDto.InvalidCompanyStatusForTicketsIssue Or MappingIssuesDto.BridaTixCompanyChanged
        ' Any bit outside the known set raises UnknownIssue. For example, &H48 leaves &H40 after
        ' masking, giving UnknownIssue together with MappingConfirmRequired from &H8.
        add((mappingIssues And Not knownMappingIssues) <> 0, MappingIssueDisplayTypes.UnknownIssue)
        ' Billing flags are skipped entirely for rows not used for billing, even when the
        ' configuration reports a missing product or agreement type.
        If usedForBilling Then
            ' configurationIssues is the same for every row, so each billing row receives the same
            ' ProductNotFound and AgreementTypeNotFound flags.
            add((configurationIssues And ConfigurationIssuesDto.ProductNotFound) <> 0, MappingIssueDisplayTypes.ProductNotFound)
            add((configurationIssues And ConfigurationIssuesDto.AgreementTypeNotFound) <> 0, MappingIssueDisplayTypes.AgreementTypeNotFound)
            add(billingIssues.HasFlag(BillingIssuesDto.MissingAgreement), MappingIssueDisplayTypes.AgreementTypeMismatch)
            add(billingIssues.HasFlag(BillingIssuesDto.BillStartDateInTheFuture), MappingIssueDisplayTypes.BillStartDateInTheFuture)
        End If
        Return issues
    End Function
End Class
