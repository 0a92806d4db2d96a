' A wizard page control that works out which step of a multi-part setup it is. It also works out
' how many steps that setup has in total. The constructor stores the host, product type, selected
' addons, license info, sync type and configure type. When the control loads, nested branches on
' those values choose the "Part X of Y" text for lcPackageStep. Debug start and finish lines are
' logged around that work. An exception is logged and swallowed, not rethrown.
Option Explicit On
Option Strict On

Public Class ucDeploymentSettings

    Private objHost As LabTech.Interfaces.IControlCenter6
    Private _productType As ProductTypes
    Private _syncType As FrmCompanySync.SyncTypes
    Private _selectedAddons As licenseSubscription

    ''' <summary>
    ''' The constructor always overwrites this UNDEFINED default. If UNDEFINED is passed in, no
    ''' configure branch in the Load handler matches, so the label keeps its designer text.
    ''' </summary>
    Private _configureType As ConfigureTypes = ConfigureTypes.UNDEFINED
    Private _licenseInfo As BridaTix_API_Response_getLicenseInfo
    Public Property bLoadSettingsComplete As Boolean = False

    Sub New(ByRef host As LabTech.Interfaces.IControlCenter,
            _configureTypes As ConfigureTypes,
            _productType As ProductTypes,
            _selectedAddons As licenseSubscription,
            _licenseInfo As BridaTix_API_Response_getLicenseInfo,
            _syncType As FrmCompanySync.SyncTypes)
        InitializeComponent()
        ' CType throws if the host does not implement IControlCenter6, so construction fails for
        ' such a host.
        objHost = CType(host, LabTech.Interfaces.IControlCenter6)
        Me._configureType = _configureTypes
        Me._productType = _productType
        Me._selectedAddons = _selectedAddons
        Me._syncType = _syncType
        Me._licenseInfo = _licenseInfo
    End Sub

    Private Sub ucPackageReview_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Functions.LogEvent("DEBUG-ALL: START ucDeploymentSettings.loadDefaultPackageSettings", False, Nothing)

            ' Only BEST and EDR set the label. Any other product type leaves lcPackageStep
            ' unchanged.
            Select Case _productType
                Case ProductTypes.BEST

                    ' GetValueOrDefault treats a Nothing flag as False, so a missing flag takes
                    ' the no-EDR branch. With the flag set, only CreateCompany sync sets the text,
                    ' and other sync types leave it unchanged.
                    If _selectedAddons.manageEventCorrelator.GetValueOrDefault Then 'EDR Present
                        If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then
                            ' More than one additional product type adds one step to both numbers.
                            ' For example, two types give "Part 5 of 6" and one type gives "Part 4
                            ' of 5". A custom package adds two more steps, so the same cases give
                            ' "Part 7 of 8" and "Part 6 of 7".
                            If _configureType = ConfigureTypes.UsePackageDefaults Or _configureType = ConfigureTypes.SyncWithPolicy Then
                                ' This guard covers a result that lacks the property. If
                                ' _licenseInfo itself is Nothing, reading .result throws, and the
                                ' Catch block logs the error.
                                If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                    If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                        lcPackageStep.Text = "Part 5 of 6"
                                    Else
                                        lcPackageStep.Text = "Part 4 of 5"
                                    End If
                                Else
                                    lcPackageStep.Text = "Part 4 of 5"
                                End If
                            ElseIf _configureType = ConfigureTypes.UseCustomPackage Then
                                If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                    If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                        lcPackageStep.Text = "Part 7 of 8"
                                    Else
                                        lcPackageStep.Text = "Part 6 of 7"
                                    End If
                                Else
                                    lcPackageStep.Text = "Part 6 of 7"
                                End If
                            End If
                        End If
                    Else
                        ' Without the EDR addon, sync type is not checked. This page is then the
                        ' final step, so both numbers are equal, for example "Part 4 of 4", or
                        ' "Part 5 of 5" with extra product types.
                        If _configureType = ConfigureTypes.UsePackageDefaults Or _configureType = ConfigureTypes.SyncWithPolicy Then
                            If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageStep.Text = "Part 5 of 5"
                                Else
                                    lcPackageStep.Text = "Part 4 of 4"
                                End If
                            Else
                                lcPackageStep.Text = "Part 4 of 4"
                            End If
                        ElseIf _configureType = ConfigureTypes.UseCustomPackage Then
                            If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageStep.Text = "Part 7 of 7"
                                Else
                                    lcPackageStep.Text = "Part 6 of 6"
                                End If
                            Else
                                lcPackageStep.Text = "Part 6 of 6"
                            End If
                        End If
                    End If

                ' For the EDR product every count is one lower than for BEST with the EDR addon.
                ' For example, defaults with one additional type give "Part 3 of 4" instead of
                ' "Part 4 of 5". Only CreateCompany sync sets the text here.
                Case ProductTypes.EDR
                    If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then
                        If _configureType = ConfigureTypes.UsePackageDefaults Or _configureType = ConfigureTypes.SyncWithPolicy Then
                            If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageStep.Text = "Part 4 of 5"
                                Else
                                    lcPackageStep.Text = "Part 3 of 4"
                                End If
                            Else
                                lcPackageStep.Text = "Part 3 of 4"
                            End If
                        ElseIf _configureType = ConfigureTypes.UseCustomPackage Then
                            If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageStep.Text = "Part 6 of 7"
                                Else
                                    lcPackageStep.Text = "Part 5 of 6"
                                End If
                            Else
                                lcPackageStep.Text = "Part 5 of 6"
                            End If
                        End If
                    End If
            End Select

        Catch ex As Exception
            ' The exception is logged here but not rethrown, so the control still loads and the
            ' label may keep its previous text.
            Functions.LogEvent("DEBUG: Exception in ucDeploymentSettings.loadDefaultPackageSettings", False, Nothing)
            Functions.LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            ' The Finally block runs on both the normal path and the exception path, so each START
            ' line gets a matching FINISH line.
            Functions.LogEvent("DEBUG-ALL: FINISH ucDeploymentSettings.loadDefaultPackageSettings", False, Nothing)
        End Try

    End Sub

End Class
