''' <summary>
''' Three flag sets with None as zero and power-of-two members that combine with Or; Expired Or
''' Cancelled is 10.
''' </summary>
<Flags>
Public Enum ConfigurationIssuesDto
    None = 0
    ProductNotFound = 1
    AgreementTypeNotFound = 2
End Enum

<Flags>
Public Enum BillingIssuesDto
    None = 0
    MissingAgreement = 1
    BillStartDateInTheFuture = 2
End Enum

<Flags>
Public Enum AgreementStatusesDto
    None = 0
    Active = 1
    Expired = 2
    Inactive = 4
    Cancelled = 8
End Enum
