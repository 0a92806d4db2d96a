''' <summary>
''' Four enums; ApiKeyValidationResultType is Friend, and its upper-case members are aliases of the
''' first five, so SUCCESS equals Valid (0).
''' </summary>
Public Enum ExclusionType
    InventorySync = 1
    EndpointsSync = 2
End Enum

Friend Enum ApiKeyValidationResultType
    Valid
    InvalidKey
    MissingEnabledApis
    RootCompanyNotPartner
    RootCompanyId
    SUCCESS = Valid
    WRONG_CREDENTIALS = InvalidKey
    MISSING_API_SCOPE = MissingEnabledApis
    NOT_PARTNER_ACCOUNT = RootCompanyNotPartner
    TRIAL_DATE_EXPIRED = RootCompanyId
End Enum


Public Enum ClientType
    Null
    RmmCompany
    BridaTixCompany
End Enum
