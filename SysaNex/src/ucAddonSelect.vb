' Presents a set of add-on toggle switches, sets them from the flags in one license response, and
' keeps the advanced-threat-security group consistent as the user changes them. The constructor
' stores both license responses and the sync, product and configure types, then
' EnableLicensedAddons copies each flag onto its switch and sets the step caption. Setting a
' switch raises the CheckedChanged handlers, which cascade between the event-correlator,
' advanced-threat-security, HyperDetect and sandbox switches, and bLoadSettingsComplete keeps that
' cascade from looping. ConfigureStep writes the "Part X of Y" caption from the stored types, the
' additional product type count and the event-correlator state.
Imports System.Net.Http
Imports Newtonsoft.Json.Linq
Imports System.Web
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports System.Web.Script.Serialization

Public Class ucAddonSelect
    ''' <summary>
    ''' Gates the cascade in CE_AddonAdvancedThreatSecurity_CheckedChanged. It starts False, so
    ''' advanced-threat-security changes don't push down to the two option switches until the option
    ''' handler has run once. That handler clears it while it sets the parent switch and sets it
    ''' True on the way out.
    ''' </summary>
    Public Property bLoadSettingsComplete As Boolean = False
    ''' <summary>
    ''' Read only by ConfigureStep, which counts its result.additionalProductTypes to size the step
    ''' caption.
    ''' </summary>
    Private _licenseInfo As BridaTix_API_Response_getLicenseInfo
    ''' <summary>
    ''' Source of the manage flags that set the initial switch states in EnableLicensedAddons.
    ''' </summary>
    Private _actualLicenseInfo As BridaTix_API_Response_getLicenseInfo
    ''' <summary>
    ''' These three fields, together with the event-correlator state, pick the caption text in
    ''' ConfigureStep, and this class never reassigns them after the constructor.
    ''' </summary>
    Private _existingProductType As ProductTypes
    Private _syncType As FrmCompanySync.SyncTypes
    Private _existingConfigureType As ConfigureTypes
    Private _jss As New JavaScriptSerializer

    Sub New(ByVal _licenseInfo As BridaTix_API_Response_getLicenseInfo, _actualLicenseInfo As BridaTix_API_Response_getLicenseInfo, ByVal _existingProductType As ProductTypes, ByVal _syncType As FrmCompanySync.SyncTypes, ByVal _existingConfigureType As ConfigureTypes)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._licenseInfo = _licenseInfo
        Me._existingProductType = _existingProductType
        Me._syncType = _syncType
        Me._existingConfigureType = _existingConfigureType
        Me._actualLicenseInfo = _actualLicenseInfo
        ' Runs after every field is assigned, because the switch changes it makes raise handlers
        ' that call ConfigureStep, which reads _licenseInfo and the three type fields.
        EnableLicensedAddons()


    End Sub

    ''' <summary>
    ''' Each switch is Checked when its flag equals True and Unchecked otherwise. Any switch whose
    ''' state changes raises its handler at once, so order matters: HyperDetect and sandbox are set
    ''' before the event correlator, and checking the event correlator then forces those two on and
    ''' locks them.
    ''' </summary>
    Private Sub EnableLicensedAddons()
        Try
            ' Logs the whole result as JSON before any switch is touched, so the log shows what
            ' the switches were set from.
            LogEvent("DEBUG-ALL: MSPLicenseInfo.result" & _jss.Serialize(_actualLicenseInfo.result), False, Nothing)
            If _actualLicenseInfo.result.manageExchange = True Then
                CE_AddonExchange.CheckState = CheckState.Checked
            Else
                CE_AddonExchange.CheckState = CheckState.Unchecked
            End If

            If _actualLicenseInfo.result.manageEmailSecurity = True Then
                CE_AddonEmailSecurity.CheckState = CheckState.Checked
            Else
                CE_AddonEmailSecurity.CheckState = CheckState.Unchecked
            End If

            If _actualLicenseInfo.result.manageEncryption = True Then
                CE_AddonFullDiskEncryption.CheckState = CheckState.Checked
            Else
                CE_AddonFullDiskEncryption.CheckState = CheckState.Unchecked
            End If

            If _actualLicenseInfo.result.manageRemoteEnginesScanning = True Then
                CE_AddonRemoteEnginesScanning.CheckState = CheckState.Checked
            Else
                CE_AddonRemoteEnginesScanning.CheckState = CheckState.Unchecked
            End If

            If _actualLicenseInfo.result.managePatchManagement = True Then
                CE_AddonPatchManagement.CheckState = CheckState.Checked
            Else
                CE_AddonPatchManagement.CheckState = CheckState.Unchecked
            End If

            If _actualLicenseInfo.result.manageHyperDetect = True Then
                CE_AddonHyperDetect.CheckState = CheckState.Checked
            Else
                CE_AddonHyperDetect.CheckState = CheckState.Unchecked
            End If

            If _actualLicenseInfo.result.manageSandboxAnalyzer = True Then
                CE_AddonSandboxAnalyzer.CheckState = CheckState.Checked
            Else
                CE_AddonSandboxAnalyzer.CheckState = CheckState.Unchecked
            End If

            If _actualLicenseInfo.result.manageEventCorrelator = True Then
                CE_AddonEventCorrelator.CheckState = CheckState.Checked
            Else
                CE_AddonEventCorrelator.CheckState = CheckState.Unchecked
            End If

            ' Called directly because the event-correlator handler, with its own ConfigureStep
            ' call, only runs when that switch's state actually changes; this sets the caption
            ' either way.
            ConfigureStep(_actualLicenseInfo.result.manageEventCorrelator.Value)

        Catch ex As Exception
            ' Shows the message to the user, then logs the inner exception's message when there is
            ' one and otherwise the exception's own message; switches set before the failure keep
            ' their new state.
            MsgBox(ex.Message)
            LogEvent("DEBUG: Error in ucAddonSelect.EnableLicensedAddons", False, Nothing)
            If ex.InnerException IsNot Nothing Then
                LogEvent("DEBUG: " & ex.InnerException.Message, False, Nothing)
            Else
                LogEvent("DEBUG: " & ex.Message, False, Nothing)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Checking the event correlator forces advanced threat security, HyperDetect and sandbox on
    ''' and disables them so they can't be turned off; unchecking clears all three and unlocks them.
    ''' Each change here can raise the two handlers below.
    ''' </summary>
    Private Sub CE_AddonEventCorrelator_CheckedChanged(sender As Object, e As EventArgs) Handles CE_AddonEventCorrelator.CheckedChanged
        Dim CE As ToggleSwitch = TryCast(sender, ToggleSwitch)
        If CE.Checked = True Then
            CE_AddonAdvancedThreatSecurity.CheckState = CheckState.Checked
            CE_AddonHyperDetect.CheckState = CheckState.Checked
            CE_AddonSandboxAnalyzer.CheckState = CheckState.Checked

            CE_AddonAdvancedThreatSecurity.Enabled = False
            CE_AddonHyperDetect.Enabled = False
            CE_AddonSandboxAnalyzer.Enabled = False

        Else
            CE_AddonAdvancedThreatSecurity.CheckState = CheckState.Unchecked
            CE_AddonHyperDetect.CheckState = CheckState.Unchecked
            CE_AddonSandboxAnalyzer.CheckState = CheckState.Unchecked

            CE_AddonAdvancedThreatSecurity.Enabled = True
            CE_AddonHyperDetect.Enabled = True
            CE_AddonSandboxAnalyzer.Enabled = True

        End If

        ' The event-correlator state is the erdValue that adds one part to the caption's total.
        ConfigureStep(CE.Checked)

    End Sub


    ''' <summary>
    ''' Keeps the parent switch as the Or of its two options: on if either HyperDetect or sandbox is
    ''' on, off only when both are off.
    ''' </summary>
    Private Sub CE_AddonAdvancedThreatSecurityOptions_CheckChanged(sender As Object, e As EventArgs) Handles CE_AddonHyperDetect.CheckedChanged, CE_AddonSandboxAnalyzer.CheckedChanged
        Try
            ' Cleared so the parent's handler, raised by the next assignment, doesn't push the
            ' parent's state back down onto both options.
            bLoadSettingsComplete = False
            If (CE_AddonSandboxAnalyzer.Checked = True) Or (CE_AddonHyperDetect.Checked = True) Then
                CE_AddonAdvancedThreatSecurity.CheckState = CheckState.Checked
            Else
                CE_AddonAdvancedThreatSecurity.CheckState = CheckState.Unchecked
            End If
            ' Left True after each successful run, which arms the parent handler's cascade from
            ' then on, including after the first option change made by EnableLicensedAddons.
            bLoadSettingsComplete = True
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' When the parent is flipped with the gate open, both options follow it. Each option change
    ''' re-enters the option handler: while unchecking, clearing HyperDetect first briefly re-checks
    ''' the parent because sandbox is still on, then clearing sandbox turns it off again, leaving
    ''' all three off.
    ''' </summary>
    Private Sub CE_AddonAdvancedThreatSecurity_CheckedChanged(sender As Object, e As EventArgs) Handles CE_AddonAdvancedThreatSecurity.CheckedChanged
        Try
            If bLoadSettingsComplete = True Then
                If CE_AddonAdvancedThreatSecurity.CheckState = CheckState.Checked Then
                    CE_AddonHyperDetect.CheckState = CheckState.Checked
                    CE_AddonSandboxAnalyzer.CheckState = CheckState.Checked

                Else
                    CE_AddonHyperDetect.CheckState = CheckState.Unchecked
                    CE_AddonSandboxAnalyzer.CheckState = CheckState.Unchecked
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The caption follows a pattern: a True erdValue adds one to the total, and more than one
    ''' additional product type adds one to both the current part and the total. Example: a sync
    ''' type other than update or reconfigure, erdValue True and two additional product types gives
    ''' Part 3 of 8; with one type it gives Part 2 of 7.
    ''' </summary>
    Private Sub ConfigureStep(erdValue As Boolean)
        ' Update and reconfigure runs use smaller totals than the Else branch; product and
        ' configure type combinations not matched below leave the caption as it was.
        If _syncType = FrmCompanySync.SyncTypes.UpdateCompany Or _syncType = FrmCompanySync.SyncTypes.ReconfigureCompany Then
            Select Case _existingProductType
                Case ProductTypes.BEST
                    If _existingConfigureType = ConfigureTypes.UsePackageDefaults Or _existingConfigureType = ConfigureTypes.SyncWithPolicy Then
                        If erdValue = True Then
                            ' When checkPropertyExists does not report an additionalProductTypes
                            ' member, the count is not read and the single-type caption is used.
                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") = True Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageAddOnStep.Text = "Part 3 of 5"
                                Else
                                    lcPackageAddOnStep.Text = "Part 2 of 4"
                                End If
                            Else
                                lcPackageAddOnStep.Text = "Part 2 of 4"
                            End If
                        Else
                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageAddOnStep.Text = "Part 3 of 4"
                                Else
                                    lcPackageAddOnStep.Text = "Part 2 of 3"
                                End If
                            Else
                                lcPackageAddOnStep.Text = "Part 2 of 3"
                            End If
                        End If

                    ElseIf _existingConfigureType = ConfigureTypes.UseCustomPackage Then
                        ' A custom package adds two parts to each total in the defaults branch, so
                        ' Part 2 of 4 becomes Part 2 of 6 and Part 3 of 4 becomes Part 3 of 6.
                        If erdValue = True Then
                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") = True Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageAddOnStep.Text = "Part 3 of 7"
                                Else
                                    lcPackageAddOnStep.Text = "Part 2 of 6"
                                End If
                            Else
                                lcPackageAddOnStep.Text = "Part 2 of 6"
                            End If
                        Else
                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") = True Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageAddOnStep.Text = "Part 3 of 6"
                                Else
                                    lcPackageAddOnStep.Text = "Part 2 of 5"
                                End If
                            Else
                                lcPackageAddOnStep.Text = "Part 2 of 5"
                            End If
                        End If
                    End If
                ' For EDR, erdValue plays no part: with package defaults the count alone picks
                ' Part 3 of 4 or Part 2 of 3, and a custom package always shows Part 2 of 5.
                Case ProductTypes.EDR
                    If _existingConfigureType = ConfigureTypes.UsePackageDefaults Then
                        If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                            lcPackageAddOnStep.Text = "Part 3 of 4"
                        Else
                            lcPackageAddOnStep.Text = "Part 2 of 3"
                        End If
                    ElseIf _existingConfigureType = ConfigureTypes.UseCustomPackage Then
                        lcPackageAddOnStep.Text = "Part 2 of 5"
                    End If
            End Select


        Else
            ' Covers every other sync type: Part 2 of 6 is the base, a True erdValue adds one to
            ' the total, and more than one additional product type moves the step to part 3.
            If erdValue = True Then
                If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") = True Then
                    If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                        lcPackageAddOnStep.Text = "Part 3 of 8"
                    Else
                        lcPackageAddOnStep.Text = "Part 2 of 7"
                    End If

                Else
                    lcPackageAddOnStep.Text = "Part 2 of 7"
                End If
            Else
                If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") = True Then
                    If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                        lcPackageAddOnStep.Text = "Part 3 of 7"
                    Else
                        lcPackageAddOnStep.Text = "Part 2 of 6"
                    End If

                Else
                    lcPackageAddOnStep.Text = "Part 2 of 6"
                End If
            End If
        End If
    End Sub

End Class
