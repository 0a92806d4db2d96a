''' <summary>
''' A wizard control that shows which step of the setup the product choice is on, by setting a step
''' label from values passed in at construction. The constructor stores the license info, the
''' existing product type, the sync type and the configure type. The Load handler reads them to pick
''' the step count, so they must be supplied before the control is shown.
''' </summary>
Public Class ucProductSelect
    Dim _existingProductType As ProductTypes
    Dim _licenseInfo As BridaTix_API_Response_getLicenseInfo
    Dim _syncType As FrmCompanySync.SyncTypes
    Dim _existingConfigureType As ConfigureTypes
    Public Sub New(_licenseInfo As BridaTix_API_Response_getLicenseInfo, _existingProductType As ProductTypes, _syncType As FrmCompanySync.SyncTypes, _existingConfigureType As ConfigureTypes)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._licenseInfo = _licenseInfo
        Me._existingProductType = _existingProductType
        Me._syncType = _syncType
        Me._existingConfigureType = _existingConfigureType
    End Sub

    Private Sub ucPackageReview_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            LogEvent("DEBUG-ALL: START ucProductSelect", False, Nothing)

            If _syncType = FrmCompanySync.SyncTypes.UpdateCompany Or _syncType = FrmCompanySync.SyncTypes.ReconfigureCompany Then
                ' Product types other than BEST and EDR match no case, so the label keeps its
                ' designer text.
                Select Case _existingProductType
                    Case ProductTypes.BEST

                        If _existingConfigureType = ConfigureTypes.UsePackageDefaults Or _existingConfigureType = ConfigureTypes.SyncWithPolicy Then

                            ' Managing the event correlator adds one step: with package defaults
                            ' it gives "Part 2 of 5" instead of "Part 2 of 4".
                            If _licenseInfo.result.manageEventCorrelator = True Then
                                lcPackageProductStep.Text = "Part 2 of 5"
                            Else
                                lcPackageProductStep.Text = "Part 2 of 4"
                            End If

                        Else

                            If _licenseInfo.result.manageEventCorrelator = True Then
                                lcPackageProductStep.Text = "Part 2 of 7"
                            Else
                                lcPackageProductStep.Text = "Part 2 of 6"
                            End If

                        End If

                    Case ProductTypes.EDR

                        ' EDR takes the short path only for UsePackageDefaults, so SyncWithPolicy
                        ' gets "Part 2 of 6".
                        If _existingConfigureType = ConfigureTypes.UsePackageDefaults Then
                            lcPackageProductStep.Text = "Part 2 of 4"
                        Else
                            lcPackageProductStep.Text = "Part 2 of 6"
                        End If

                End Select
            Else
                lcPackageProductStep.Text = "Part 2 of 8"
            End If

        Catch ex As Exception
            ' The exception is logged and not rethrown, so the control still loads with whatever
            ' label text was already set.
            LogEvent("DEBUG: Exception in ucProductSelect", False, Nothing)
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            LogEvent("DEBUG-ALL: FINISH ucProductSelect", False, Nothing)
        End Try
    End Sub
End Class
