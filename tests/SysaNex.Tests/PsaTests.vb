' The issue flags of a PSA mapping row (HasIssueHelper): the grid recomputes them when "Used for billing" changes
' (frmDashboard.SetHasIssueForRow), the service sets them on every row the relay sends (CWManageService.GetMappingsForDisplay).
Public Class PsaTests
    <Fact>
    Public Sub RowIssues_BillingProblemsCountOnlyOnRowsUsedForBilling()
        ' Every input is fixed except usedForBilling, so the two calls differ in that flag alone.
        Dim issues = Function(usedForBilling As Boolean) HasIssueHelper.GetIssues(Nothing, Nothing, Nothing, MappingIssuesDto.None, ConfigurationIssuesDto.ProductNotFound,
            "Contoso", "Northwind Dental", BillingIssuesDto.MissingAgreement Or BillingIssuesDto.BillStartDateInTheFuture, usedForBilling)
        ' When the row is not used for billing, even the ProductNotFound configuration issue is
        ' dropped along with the billing issues.
        Assert.Equal(MappingIssueDisplayTypes.None, issues(False))
        ' MissingAgreement is shown as AgreementTypeMismatch, while BillStartDateInTheFuture keeps
        ' its own flag.
        Assert.Equal(MappingIssueDisplayTypes.ProductNotFound Or MappingIssueDisplayTypes.AgreementTypeMismatch Or MappingIssueDisplayTypes.BillStartDateInTheFuture, issues(True))
    End Sub

    <Fact>
    Public Sub RowIssues_AnOldNameCountsOnlyWhenItDiffers_AndEveryMappingFlagIsShown()
        Dim issues = Function(gzOld As String, gzOldId As String, psaOld As String, mapping As MappingIssuesDto) HasIssueHelper.GetIssues(gzOld, gzOldId, psaOld, mapping,
            ConfigurationIssuesDto.None, "Contoso", "Northwind Dental", BillingIssuesDto.None, False)
        ' Old names equal to the current ones raise no change flag.
        Assert.Equal(MappingIssueDisplayTypes.None, issues("Contoso", Nothing, "Northwind Dental", MappingIssuesDto.None))
        ' An old name that differs from the current one flags its own side: GZ from the first
        ' name, PSA from the second.
        Assert.Equal(MappingIssueDisplayTypes.GZCompanyChanged Or MappingIssueDisplayTypes.PSACompanyChanged, issues("Contoso Ltd", Nothing, "Northwind", MappingIssuesDto.None))
        ' An old GZ company ID alone also marks the GZ company as changed.
        Assert.Equal(MappingIssueDisplayTypes.GZCompanyChanged, issues(Nothing, "5f1a00000000000000000101", Nothing, MappingIssuesDto.None))
        ' &HFF sets the low eight bits of MappingIssuesDto, and all seven display flags listed
        ' must appear, UnknownIssue among them.
        Assert.Equal(MappingIssueDisplayTypes.GZCompanyNotFound Or MappingIssueDisplayTypes.PSACompanyNotFound Or MappingIssueDisplayTypes.InvalidMapping Or
                     MappingIssueDisplayTypes.MappingConfirmRequired Or MappingIssueDisplayTypes.InvalidCompanyStatusForTicketsIssue Or
                     MappingIssueDisplayTypes.GZCompanyChanged Or MappingIssueDisplayTypes.UnknownIssue, issues(Nothing, Nothing, Nothing, CType(&HFF, MappingIssuesDto)))
    End Sub

    <Fact>
    Public Sub RowIssues_OfARelayRow_ComeFromItsOwnFields()
        Dim row As New CWManageCompanyMappingDisplayDto With {.ManageCompanyOldName = "Northwind", .ManageCompanyName = "Northwind Dental", .BridaTixCompanyName = "Contoso",
            .MappingIssues = MappingIssuesDto.MappingMissing, .BillingIssues = BillingIssuesDto.MissingAgreement, .UsedForBilling = True}
        ' Tracing the row: the differing old PSA name gives PSACompanyChanged, MappingMissing
        ' gives MappingConfirmRequired, MissingAgreement on a billing row gives
        ' AgreementTypeMismatch, and the configuration issue passes through as
        ' AgreementTypeNotFound.
        Assert.Equal(MappingIssueDisplayTypes.PSACompanyChanged Or MappingIssueDisplayTypes.MappingConfirmRequired Or MappingIssueDisplayTypes.AgreementTypeMismatch Or
                     MappingIssueDisplayTypes.AgreementTypeNotFound, HasIssueHelper.GetIssues(row, ConfigurationIssuesDto.AgreementTypeNotFound))
    End Sub

    ' Callback 78010's lookup in the PSA plug-in's tables (stubs/db/psa_plugin.sql maps 250 -> 1 and 251 -> 2).
    <Fact>
    Public Sub ManageToAutomateMapping_AnswersOnlyTheAskedCompanies()
        Dim h = ControlCenter.Host.FromConfig()
        ' Asking for 250 alone must leave out the seeded 251 pair.
        Assert.Equal({New KeyValuePair(Of Integer, Integer)(250, 1)}, New CWManageService(h).GetManageToAutomateMapping({250}))
    End Sub
End Class
