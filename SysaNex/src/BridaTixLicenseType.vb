''' <summary>
''' Maps the BridaTix License Type
''' </summary>
Public Enum BridaTixLicenseType
    ''' <summary>
    ''' Only UNDEFINED is explicit, so TRIAL is 1 through FRAT at 6.
    ''' </summary>
    UNDEFINED = 0
    TRIAL
    ANNUAL
    MONTHLY
    MONTHLY_LICENSE_TRIAL
    MONTHLY_SUBSCRIPTION_TRIAL
    FRAT
End Enum
