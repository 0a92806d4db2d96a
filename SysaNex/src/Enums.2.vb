' Declares the named value sets shared across the program, such as scan engine and mode choices,
' product kinds, mapping problems, inventory events, log levels and license and task states.
' Several enums are bit flags whose members combine with Or, and a few define grouped masks or
' aliases on top of their single values.
Option Strict Off
Option Explicit On

Imports System.ComponentModel

Public Enum PackageScanEngineType
    Unknown = 0
    Central = 1
    Hybrid = 2
    Local = 3
End Enum

Public Enum PackageScanModeType
    None = 0
    Automatic = 1
    Custom = 2
End Enum

Public Enum PackageConfigurationLevel
    Group = 0
    Company = 1
End Enum

''' <summary>
''' Its values line up with ProductTypes, where BEST is 0 and EDR is 3.
''' </summary>
Public Enum ProductTypeEnum
    EndpointSecurity = 0
    IxrotixEDR = 3
End Enum

''' <summary>
''' Each member is a separate bit, so one value can carry several issues at once, for example
''' CwaProblem Or MappingMissing gives &amp;HC.
''' </summary>
<Flags()>
Public Enum MappingIssuesDto
    None = &H0
    BridaTixCompanyMissing = &H1
    ManageCompanyMissing = &H2
    CwaProblem = &H4
    MappingMissing = &H8
    InvalidCompanyStatusForTicketsIssue = &H10
    BridaTixCompanyChanged = &H20
End Enum

<Flags()>
Public Enum MappingIssueDisplayTypes
    None = &H0
    GZCompanyChanged = &H1
    InvalidMapping = &H2
    MappingConfirmRequired = &H4
    PSACompanyChanged = &H8
    GZCompanyNotFound = &H10
    PSACompanyNotFound = &H20
    AgreementTypeNotFound = &H40
    ProductNotFound = &H80
    AgreementTypeMismatch = &H100
    BillStartDateInTheFuture = &H200
    InvalidCompanyStatusForTicketsIssue = &H400
    ''' <summary>
    ''' As an Integer literal, &amp;H80000000 is the sign bit, -2147483648, and it lies outside both
    ''' group masks below.
    ''' </summary>
    UnknownIssue = &H80000000
    ''' <summary>
    ''' The combined mask equals &amp;H43F and BillingIssue equals &amp;H3C0, so a value And either
    ''' mask is nonzero exactly when it holds an issue from that group.
    ''' </summary>
    MappingIssue = GZCompanyChanged Or InvalidMapping Or MappingConfirmRequired Or PSACompanyChanged Or GZCompanyNotFound Or PSACompanyNotFound Or InvalidCompanyStatusForTicketsIssue
    BillingIssue = AgreementTypeNotFound Or ProductNotFound Or AgreementTypeMismatch Or BillStartDateInTheFuture
End Enum

''' <summary>
''' Members are numbered from 0 upward, so ChangeAssociation is 9; the Description text, not the
''' member name, holds the readable label.
''' </summary>
Public Enum InventoryEventType
    Unknown
    <Description("Destination Moved")> DestinationMoved
    <Description("Destination Deleted")> DestinationDeleted
    <Description("Missing Association Found")> MissingAssociationFound
    <Description("Missing Prefix-based Association Found")> EligibleForUpgrade
    <Description("Destination Creation")> DestinationGenesis
    <Description("Source Deleted")> SourceGoneSuperNova
    <Description("Association Deleted (Source and Destination Missing)")> TheBigCrunch
    <Description("Association Manually Deleted")> DeleteAssociation
    <Description("Association Manually Changed")> ChangeAssociation
End Enum

Public Enum InventoryEntityType
    Undefined
    Company
    Group
    Endpoint
End Enum

Public Enum ProductTypes As Integer
    UNDEFINED = -1
    BEST = 0
    EDR = 3
    ''' <summary>
    ''' EPP is an alias, so EPP and BEST are both 0 and compare equal.
    ''' </summary>
    EPP = BEST

End Enum

Public Enum ManageFeaturesActions As Integer
    ADD_FEATURES = 1
    REMOVE_FEATURES = 2
    SET_FEATURES = 3
End Enum

Public Enum LoggingLevel
    Trace = 0
    Debug
    Information
    Warning
    LError
End Enum

Public Enum VerificationStatus As Integer
    None = 0
    PartnerVerified = 1
    AuthServiceVerified = 2
    TenantVerified = 3
End Enum

Public Enum LicenseSubscriptionType
    Trial = 1
    ''' <summary>
    ''' Numbering continues from Trial = 1, so MonthlyBasicSubscription is 7 and no member is 0.
    ''' </summary>
    License
    MonthlySubscription
    MonthlyLicenseTrial
    MonthlySubscriptionTrial
    FratSubscription
    MonthlyBasicSubscription
End Enum

Public Enum TaskStatusType As Integer
    Undefined = 0
    Created = 1
    Running = 2
    Cancelled = 3
    Succeeded = 4
    Failed = 5
End Enum

<Flags()>
Public Enum PushEventSubscriptionType As Integer
    None = 0
    Blocked = 1
    Current = 2
End Enum
