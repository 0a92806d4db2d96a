' Shows the opening step of the reconfigure flow by setting a "Part 1 of N" label from the license
' and the company's existing setup. The constructor only stores the four values, and the Load
' handler reads them later. N is set only when reconfiguring a BEST product; in any other case the
' label keeps its designer text. Exceptions are logged and not rethrown.
Imports System.Windows.Forms
Imports Newtonsoft.Json

Public Class ucStartReconfigure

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

    ''' <summary>
    ''' Wired through Handles MyBase.Load, so the method name plays no part in the wiring. A Nothing
    ''' license or result makes the .result access throw, which is caught below and leaves the label
    ''' unchanged.
    ''' </summary>
    Private Sub ucPackageReview_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            If _syncType = FrmCompanySync.SyncTypes.ReconfigureCompany Then

                Select Case _existingProductType

                    Case ProductTypes.BEST

                        ' Package defaults and sync-with-policy use the shorter flow of 3 parts,
                        ' or 4 when the license manages the event correlator. Any other configure
                        ' type gives 5 or 6.
                        If _existingConfigureType = ConfigureTypes.UsePackageDefaults Or _existingConfigureType = ConfigureTypes.SyncWithPolicy Then

                            If _licenseInfo.result.manageEventCorrelator = True Then
                                lcPackageReconfigureStep.Text = "Part 1 of 4"
                            Else
                                lcPackageReconfigureStep.Text = "Part 1 of 3"
                            End If

                        Else

                            If _licenseInfo.result.manageEventCorrelator = True Then
                                lcPackageReconfigureStep.Text = "Part 1 of 6"
                            Else
                                lcPackageReconfigureStep.Text = "Part 1 of 5"
                            End If

                        End If

                End Select


            End If

            ' Written only when the step logic above completes, so an exception skips it while the
            ' Finally entry is still logged.
            SysaNex.Functions.LogEvent("DEBUG-ALL: START ucStartReconfigure", False, Nothing)

        Catch ex As Exception
            SysaNex.Functions.LogEvent("DEBUG: Exception in ucStartReconfigure", False, Nothing)
            SysaNex.Functions.LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            SysaNex.Functions.LogEvent("DEBUG-ALL: FINISH ucStartReconfigure", False, Nothing)
        End Try

    End Sub

End Class
