' Shows the opening step of the company update flow by setting a "Part 1 of N" label. N depends on
' the existing product type, the configure type and, for BEST only, whether the license manages
' the event correlator. The constructor stores the inputs and the Load handler uses them. The
' label changes only for an UpdateCompany sync. Failures are logged with their message and
' swallowed, so the control still loads.
Imports System.Windows.Forms
Imports Newtonsoft.Json

Public Class ucStartUpdate

    Private _existingProductType As ProductTypes
    Private _licenseInfo As BridaTix_API_Response_getLicenseInfo
    Private _syncType As FrmCompanySync.SyncTypes
    Private _existingConfigureType As ConfigureTypes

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

            ' Logged before any branching, so the start entry appears even when an exception
            ' follows.
            SysaNex.Functions.LogEvent("DEBUG-ALL: START ucStartUpdate", False, Nothing)

            If _syncType = FrmCompanySync.SyncTypes.UpdateCompany Then

                ' Product types other than BEST and EDR match no case and keep the label's
                ' designer text.
                Select Case _existingProductType

                    Case ProductTypes.BEST

                        ' For BEST, an update adds one part over the reconfigure flow: 4 with
                        ' defaults or policy sync, or 5 with the event correlator. Other configure
                        ' types give 6 or 7.
                        If _existingConfigureType = ConfigureTypes.UsePackageDefaults Or _existingConfigureType = ConfigureTypes.SyncWithPolicy Then

                            If _licenseInfo.result.manageEventCorrelator = True Then
                                lcPackageFirstStep.Text = "Part 1 of 5"
                            Else
                                lcPackageFirstStep.Text = "Part 1 of 4"
                            End If

                        Else

                            If _licenseInfo.result.manageEventCorrelator = True Then
                                lcPackageFirstStep.Text = "Part 1 of 7"
                            Else
                                lcPackageFirstStep.Text = "Part 1 of 6"
                            End If

                        End If

                    ' EDR ignores the event correlator flag, and only UsePackageDefaults gets the
                    ' 4-part flow. SyncWithPolicy falls to 6 parts along with every other type.
                    Case ProductTypes.EDR

                        If _existingConfigureType = ConfigureTypes.UsePackageDefaults Then
                            lcPackageFirstStep.Text = "Part 1 of 4"
                        Else
                            lcPackageFirstStep.Text = "Part 1 of 6"
                        End If

                End Select

            End If

        Catch ex As Exception
            ' The label keeps whatever text it had when the exception was raised, and the
            ' exception is not passed on to the caller.
            SysaNex.Functions.LogEvent("DEBUG: Exception in ucStartUpdate", False, Nothing)
            SysaNex.Functions.LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            SysaNex.Functions.LogEvent("DEBUG-ALL: FINISH ucStartUpdate", False, Nothing)
        End Try

    End Sub

End Class
