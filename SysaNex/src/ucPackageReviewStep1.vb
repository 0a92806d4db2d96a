' Lets the user choose how a package is applied in a multi-part setup flow, and shows where that
' choice leaves them in the flow. The constructor only stores the host, license data, selected
' add-ons, product type, sync type and existing configuration. The Load handler then calls
' loadDefaultPackageSettings, which uses that state to pick the starting option in
' RG_UseDefaultPackage and the "Part X of Y" text in lcPackageStep. After that, each change of the
' radio selection recomputes the label; for product type 0 it also sets the continue button
' caption and a warning based on a live policy-list query. All step counts follow one pattern:
' optional pages raise the total, and a license with more than one additional product type also
' moves the current part up by one.
Imports DevExpress.XtraBars
Imports System.Web.Script.Serialization
Imports DevExpress.Utils

Public Class ucPackageReviewStep1

    ''' <summary>
    ''' Host supplied by the caller; read here for the RMM unification registration check, and also
    ''' handed to the package defaults service.
    ''' </summary>
    Private _objHost As LabTech.Interfaces.IControlCenter6
    ''' <summary>
    ''' License response; the count of result.additionalProductTypes decides whether an extra step
    ''' is counted, and it is only read after checkPropertyExists has been consulted.
    ''' </summary>
    Private _licenseInfo As BridaTix_API_Response_getLicenseInfo
    Private _productType As ProductTypes
    ''' <summary>
    ''' Selected add-ons; wherever manageEventCorrelator is checked, a true value adds one page to
    ''' the total.
    ''' </summary>
    Private _selectedAddons As licenseSubscription
    ''' <summary>
    ''' CreateCompany versus UpdateCompany or ReconfigureCompany picks which set of totals applies;
    ''' create flows count more parts for the same choices.
    ''' </summary>
    Private _syncType As FrmCompanySync.SyncTypes
    ''' <summary>
    ''' How the company was configured before; on update or reconfigure it decides the preselected
    ''' option and which totals are shown.
    ''' </summary>
    Private _existingConfigureType As ConfigureTypes

    Public defaultPackage As PackageDetails.Create
    Public defaultPackageJSON As String = Nothing
    Public _additionalProductTypesNumber As Integer = -1
    ''' <summary>
    ''' Set True only when loadDefaultPackageSettings runs to its end; an exception there leaves it
    ''' False because the Load handler catches and logs it.
    ''' </summary>
    Private _bLoadSettingsComplete As Boolean = False
    Private _accessUrl As String
    Private _apiKey As String


    Private ReadOnly _packageDefaultsService As PackageDefaultsService

    ''' <summary>
    ''' Wizard button whose caption the selection handler switches between Continue and Finish;
    ''' Caption is set without a null check, so the button must be passed whenever the radio group
    ''' can change.
    ''' </summary>
    Private _bbiContinue As BarButtonItem

    ''' <summary>
    ''' Only stores its arguments and builds the defaults service; no controls are configured until
    ''' the Load event.
    ''' </summary>
    Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter, _selectedAddons As licenseSubscription,
                   _licenseInfo As BridaTix_API_Response_getLicenseInfo, _productType As ProductTypes,
                   ACCESSURL As String, APIKEY As String, _syncType As FrmCompanySync.SyncTypes,
                   _existingConfigureType As ConfigureTypes,
                   Optional ByRef bbiContinue As BarButtonItem = Nothing)
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        _objHost = host

        Me._selectedAddons = _selectedAddons
        Me._productType = _productType
        Me._syncType = _syncType
        Me._existingConfigureType = _existingConfigureType
        Me._licenseInfo = _licenseInfo

        _packageDefaultsService = New PackageDefaultsService(host)

        _accessUrl = ACCESSURL
        _apiKey = APIKEY

        _bbiContinue = bbiContinue
    End Sub

    ''' <summary>
    ''' Sets the initial radio selection and step label from the constructor state. It runs once
    ''' from the Load handler; later changes made by the user are handled by
    ''' RG_UseDefaultPackage_SelectedIndexChanged.
    ''' </summary>
    Private Sub loadDefaultPackageSettings()
        _bLoadSettingsComplete = False
        Dim serializer As JavaScriptSerializer = New JavaScriptSerializer()

        ' Without an active RMM unification registration, the third option (index 2) is removed
        ' and the group shrunk to the height of two options. This runs before the EDR branches,
        ' which check the count before removing again.
        If Not IntegrationStatusService.IsRmmUnificationRegistrationActive(_objHost) Then
            RG_UseDefaultPackage.Properties.Items.RemoveAt(2)
            RG_UseDefaultPackage.Height = 43
        End If

        ' The policy-count warning starts hidden; only the selection handler can show it.
        lcPolicyWarning.Visible = False

        ' For existing companies, the first two options are relabelled to describe applying
        ' defaults or reconfiguring.
        If (_syncType = FrmCompanySync.SyncTypes.UpdateCompany Or _syncType = FrmCompanySync.SyncTypes.ReconfigureCompany) Then

            RG_UseDefaultPackage.Properties.Items(0).Description = "Apply Package Defaults"
            RG_UseDefaultPackage.Properties.Items(1).Description = "Reconfigure Custom Package"

        End If


        ' Initial option for product type 0: an update or reconfigure of a company already on
        ' SyncWithPolicy starts on 2, and otherwise on 0. A create starts on 0, and any other sync
        ' type keeps the designer value. Other product types always start on 0.
        If _productType = 0 Then

            If (_syncType = FrmCompanySync.SyncTypes.UpdateCompany Or _syncType = FrmCompanySync.SyncTypes.ReconfigureCompany) Then

                If _existingConfigureType = ConfigureTypes.SyncWithPolicy Then
                    RG_UseDefaultPackage.EditValue = 2
                Else
                    RG_UseDefaultPackage.EditValue = 0
                End If

            Else

                If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then

                    RG_UseDefaultPackage.EditValue = 0

                End If

            End If

        Else

            RG_UseDefaultPackage.EditValue = 0

        End If


        ' Step labels for existing companies. When the license lists more than one additional
        ' product type, both numbers go up by one. For example, BEST with the event correlator on
        ' package defaults gives Part 3 of 4, or Part 4 of 5 with two or more additional types.
        If _syncType = FrmCompanySync.SyncTypes.UpdateCompany Or _syncType = FrmCompanySync.SyncTypes.ReconfigureCompany Then

            Select Case _productType

                Case ProductTypes.BEST

                    ' Companies already on package defaults or policy sync get shorter totals than
                    ' the other configurations; without the event correlator, for example, that is
                    ' 3 of 3 versus 3 of 5.
                    If (_existingConfigureType = ConfigureTypes.UsePackageDefaults Or _existingConfigureType = ConfigureTypes.SyncWithPolicy) Then

                        ' The event correlator adds one page to the total but not to the current
                        ' part, so 3 of 3 becomes 3 of 4.
                        If _selectedAddons.manageEventCorrelator Then

                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                    lcPackageStep.Text = "Part 4 of 5"

                                Else

                                    lcPackageStep.Text = "Part 3 of 4"

                                End If

                            Else

                                lcPackageStep.Text = "Part 3 of 4"
                            End If

                        Else


                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                    lcPackageStep.Text = "Part 4 of 4"

                                Else

                                    lcPackageStep.Text = "Part 3 of 3"

                                End If

                            Else

                                lcPackageStep.Text = "Part 3 of 3"

                            End If

                        End If

                    Else

                        If _selectedAddons.manageEventCorrelator Then

                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                    lcPackageStep.Text = "Part 4 of 7"

                                Else

                                    lcPackageStep.Text = "Part 3 of 6"

                                End If

                            Else

                                lcPackageStep.Text = "Part 3 of 6"

                            End If

                        Else

                            If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                    lcPackageStep.Text = "Part 4 of 6"

                                Else

                                    lcPackageStep.Text = "Part 3 of 5"


                                End If

                            Else

                                lcPackageStep.Text = "Part 3 of 5"


                            End If

                        End If

                    End If


                ' EDR counts from part 2, one below BEST, and an existing configuration with enum
                ' value 0 gives the shorter totals.
                Case ProductTypes.EDR

                    If _existingConfigureType = 0 Then

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 3 of 4"

                            Else

                                lcPackageStep.Text = "Part 2 of 3"

                            End If

                        Else

                            lcPackageStep.Text = "Part 2 of 3"

                        End If

                    Else

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 3 of 6"

                            Else

                                lcPackageStep.Text = "Part 2 of 5"

                            End If

                        Else

                            lcPackageStep.Text = "Part 2 of 5"

                        End If

                    End If

                    ' EDR never offers option 2; the count check avoids a second RemoveAt when the
                    ' registration check above already removed it.
                    If RG_UseDefaultPackage.Properties.Items.Count > 2 Then
                        RG_UseDefaultPackage.Properties.Items.RemoveAt(2)
                    End If
                    RG_UseDefaultPackage.Height = 43

                    ' The picture carries the policy-sync tooltip, so it is hidden along with
                    ' option 2.
                    PictureEdit1.Enabled = False
                    PictureEdit1.Visible = False

            End Select

        Else

            ' Create and any other sync type: same rules as above, but each total is larger
            ' because no existing configuration shortens the path. BEST without the correlator,
            ' for example, shows Part 3 of 6.
            Select Case _productType

                Case ProductTypes.BEST

                    If _selectedAddons.manageEventCorrelator Then

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 4 of 8"


                            Else

                                lcPackageStep.Text = "Part 3 of 7"

                            End If

                        Else

                            lcPackageStep.Text = "Part 3 of 7"

                        End If

                    Else

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 4 of 7"

                            Else

                                lcPackageStep.Text = "Part 3 of 6"

                            End If

                        Else

                            lcPackageStep.Text = "Part 3 of 6"

                        End If

                    End If

                Case ProductTypes.EDR

                    ' As in the update branch, enum value 0 gives the shorter EDR totals, here 2
                    ' of 4 instead of 2 of 6.
                    If _existingConfigureType = 0 Then

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 3 of 5"

                            Else

                                lcPackageStep.Text = "Part 2 of 4"

                            End If

                        Else

                            lcPackageStep.Text = "Part 2 of 4"

                        End If

                    Else

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 3 of 7"

                            Else

                                lcPackageStep.Text = "Part 2 of 6"

                            End If

                        Else

                            lcPackageStep.Text = "Part 2 of 6"

                        End If

                    End If

                    If RG_UseDefaultPackage.Properties.Items.Count > 2 Then
                        RG_UseDefaultPackage.Properties.Items.RemoveAt(2)
                    End If
                    RG_UseDefaultPackage.Height = 43

                    PictureEdit1.Enabled = False
                    PictureEdit1.Visible = False

            End Select

        End If

        ' Reached only when nothing above threw.
        _bLoadSettingsComplete = True

    End Sub

    ''' <summary>
    ''' Runs when the control loads: it configures options and labels first, then attaches the
    ''' tooltip to PictureEdit1. Any exception is logged by its message and swallowed, so a failure
    ''' leaves the page partly configured rather than stopping the form.
    ''' </summary>
    Private Sub ucPackageReview_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            LogEvent("DEBUG-ALL: START ucPackageReviewStep1.loadDefaultPackageSettings", False, Nothing)

            loadDefaultPackageSettings()

            ' The tooltip is attached even when PictureEdit1 was hidden for EDR above.
            Dim SuperTip As SuperToolTip = New SuperToolTip
            Dim toolTipItem As ToolTipItem = New ToolTipItem

            toolTipItem.Text = "The modules deployed through the Ixrotix sync with policies option will be continuously synchronized with the corresponding features active in the policy currently applied on the computers."

            SuperTip.Items.Add(toolTipItem)
            ToolTipController1.SetSuperTip(PictureEdit1, SuperTip)

        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            ' The finish entry is logged whether or not loading failed.
            LogEvent("DEBUG-ALL: FINISH ucPackageReviewStep1.loadDefaultPackageSettings", False, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the step label on every option change; for product type 0 it also sets the
    ''' continue caption and the policy warning. The counts match loadDefaultPackageSettings, except
    ''' that the total now follows the chosen option instead of the existing configuration.
    ''' </summary>
    Private Sub RG_UseDefaultPackage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RG_UseDefaultPackage.SelectedIndexChanged

        ' Product type 0: options 0 and 2 share the shorter totals, while option 1 adds pages. For
        ' example, a create with the correlator and at most one additional type goes from Part 3
        ' of 5 to Part 3 of 7.
        If _productType = 0 Then

            If RG_UseDefaultPackage.SelectedIndex.Equals(0) Or RG_UseDefaultPackage.SelectedIndex.Equals(2) Then

                If _selectedAddons.manageEventCorrelator = True Then

                    If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 4 of 6"

                            Else

                                lcPackageStep.Text = "Part 3 of 5"

                            End If

                        Else

                            lcPackageStep.Text = "Part 3 of 5"

                        End If

                    Else

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 4 of 5"

                            Else

                                lcPackageStep.Text = "Part 3 of 4"

                            End If

                        Else

                            lcPackageStep.Text = "Part 3 of 4"

                        End If

                    End If

                    ' With the event correlator another page always follows, so the button keeps
                    ' Continue.
                    _bbiContinue.Caption = "Continue"


                Else

                    If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 4 of 5"

                            Else

                                lcPackageStep.Text = "Part 3 of 4"

                            End If

                        Else

                            lcPackageStep.Text = "Part 3 of 4"

                        End If

                        _bbiContinue.Caption = "Continue"

                    Else

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 4 of 4"

                            Else

                                lcPackageStep.Text = "Part 3 of 3"

                            End If

                        Else

                            lcPackageStep.Text = "Part 3 of 3"

                        End If

                        ' With no correlator and no create, this part is the last one (3 of 3 or 4
                        ' of 4), so the button reads Finish.
                        _bbiContinue.Caption = "Finish"

                    End If

                End If

            ElseIf RG_UseDefaultPackage.SelectedIndex.Equals(1) Then

                If _selectedAddons.manageEventCorrelator = True Then

                    If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 4 of 8"

                            Else

                                lcPackageStep.Text = "Part 3 of 7"

                            End If

                        Else

                            lcPackageStep.Text = "Part 3 of 7"

                        End If

                    Else

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 4 of 7"

                            Else

                                lcPackageStep.Text = "Part 3 of 6"

                            End If

                        Else

                            lcPackageStep.Text = "Part 3 of 6"

                        End If

                    End If

                Else

                    If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 4 of 7"

                            Else

                                lcPackageStep.Text = "Part 3 of 6"

                            End If

                        Else

                            lcPackageStep.Text = "Part 3 of 6"

                        End If

                    Else

                        If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                            If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                                lcPackageStep.Text = "Part 4 of 6"

                            Else

                                lcPackageStep.Text = "Part 3 of 5"

                            End If

                        Else

                            lcPackageStep.Text = "Part 3 of 5"

                        End If

                    End If

                End If

                ' Option 1 always leaves more pages, so the button returns to Continue if Finish
                ' was set by an earlier selection.
                _bbiContinue.Caption = "Continue"

            End If

            ' Queries the policy list from the API on each selection change. The warning shows
            ' only when option 2 is chosen and more than 10 policies exist; with 11 policies and
            ' option 0 it stays hidden.
            If CType(BridaTix_API.getPolicyList(_accessUrl, _apiKey), bridaTix_API_Response_getPoliciesList).result.items.Count > 10 And RG_UseDefaultPackage.SelectedIndex.Equals(2) Then

                lcPolicyWarning.Visible = True

            Else
                lcPolicyWarning.Visible = False
            End If

        Else

            ' Other product types handle only options 0 and 1, count from part 2, and leave the
            ' caption and warning untouched. For example, a create with option 0 and at most one
            ' additional type gives Part 2 of 4.
            If RG_UseDefaultPackage.SelectedIndex.Equals(0) Then

                If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then

                    If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                        If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                            lcPackageStep.Text = "Part 3 of 5"

                        Else

                            lcPackageStep.Text = "Part 2 of 4"


                        End If

                    Else

                        lcPackageStep.Text = "Part 2 of 4"

                    End If

                Else

                    If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                        If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                            lcPackageStep.Text = "Part 3 of 4"

                        Else

                            lcPackageStep.Text = "Part 2 of 3"


                        End If

                    Else

                        lcPackageStep.Text = "Part 2 of 3"


                    End If

                End If

            ElseIf RG_UseDefaultPackage.SelectedIndex.Equals(1) Then

                ' Option 1 adds two pages to the total compared with option 0; an update, for
                ' example, goes from Part 2 of 3 to Part 2 of 5.
                If _syncType = FrmCompanySync.SyncTypes.CreateCompany Then

                    If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                        If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                            lcPackageStep.Text = "Part 3 of 7"

                        Else

                            lcPackageStep.Text = "Part 2 of 6"

                        End If

                    Else

                        lcPackageStep.Text = "Part 2 of 6"

                    End If

                Else

                    If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then

                        If _licenseInfo.result.additionalProductTypes.Count > 1 Then

                            lcPackageStep.Text = "Part 3 of 6"

                        Else

                            lcPackageStep.Text = "Part 2 of 5"

                        End If

                    Else

                        lcPackageStep.Text = "Part 2 of 5"

                    End If

                End If

            End If

        End If

    End Sub


End Class
