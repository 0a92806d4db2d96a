' A wizard step control that loads detection and exclusion rules for one client from the host
' database and shows them in a single checked list. The user can toggle rules, check or uncheck
' them all, or undo changes. LoadCustomRulesList must run first: it fills two working tables and
' two untouched snapshots, sets bLoadSettingsComplete, and sets the step caption from the product,
' sync type, configure type and license info. SelectDefaultRules binds the detection table.
' Switching ribbon pages rebinds the list to the other working table, so each table keeps its
' edits across switches, and Undo replaces only the current page's table with a copy of its
' snapshot.
Imports DevExpress.XtraBars
Imports LabTech.Interfaces

Public Class ucRuleSelect
    ''' <summary>
    ''' Kept as IControlCenter6 because LoadCustomRulesList calls ParameterizedQuery on it.
    ''' </summary>
    Private _objHost As IControlCenter6
    Private _productType As SysaNex.ProductTypes
    Private _configureTypes As ConfigureTypes = ConfigureTypes.UNDEFINED
    Private _syncType As SysaNex.FrmCompanySync.SyncTypes
    Private _selectedAddons As licenseSubscription
    Private _licenseInfo As BridaTix_API_Response_getLicenseInfo
    ''' <summary>
    ''' Gates RevertSelection and the page-change handler. It turns True only after both rule
    ''' queries have returned and all four tables are filled.
    ''' </summary>
    Public Property bLoadSettingsComplete As Boolean = False
    ''' <summary>
    ''' Working tables bound to clbRules. Check changes are written back into their "selected"
    ''' column, so they survive page switches until Undo replaces the table.
    ''' </summary>
    Public dtDetectionRules As DataTable
    Public dtExclusionRules As DataTable
    ''' <summary>
    ''' Snapshots of the loaded state. They are never bound to the list and only serve as the source
    ''' for Undo copies.
    ''' </summary>
    Private _dtDetectionRulesOriginal As DataTable
    Private _dtExclusionRulesOriginal As DataTable


    ''' <summary>
    ''' CType throws InvalidCastException if the host passed in does not implement IControlCenter6.
    ''' </summary>
    Sub New(ByRef host As IControlCenter, configureTypes As ConfigureTypes, productType As ProductTypes, syncType As FrmCompanySync.SyncTypes, selectedAddons As licenseSubscription, licenseInfo As BridaTix_API_Response_getLicenseInfo)
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _objHost = CType(host, IControlCenter6)
        _configureTypes = configureTypes
        _productType = productType
        _syncType = syncType
        _selectedAddons = selectedAddons
        _licenseInfo = licenseInfo
    End Sub

    Public Sub AdjustHeight()
        ' Resizes the hosting form to a fixed height. It needs a parent form, because ParentForm
        ' is Nothing until the control is placed on one.
        ParentForm.Height = 425
    End Sub

    ''' <summary>
    ''' Both queries left-join the mappings for the given client only, and COALESCE turns a missing
    ''' mapping into 0. For example, a rule mapped with enabled = 1 for client 5 loads as checked,
    ''' while an unmapped rule loads unchecked. Rows of type 1 feed the detection table and type 2
    ''' the exclusion table.
    ''' </summary>
    Public Sub LoadCustomRulesList(Optional ByVal clientId As Integer = 0)
        Try
            Functions.LogEvent("DEBUG-ALL: START ucRulesSelect.LoadCustomRulesList", False, Nothing)
            Dim prmQuery = New ParameterizedQuery With {
                .Query = "SELECT cr.ruleId AS `id`, NAME AS `name`, COALESCE(crm.enabled, 0) AS `selected` FROM `plugin_ixrotix_gz_rules_edr` cr LEFT JOIN `plugin_ixrotix_gz_rules_edr_mappings` crm ON (cr.`ruleId` = crm.`ruleId` AND crm.`clientId` = @clientId) WHERE cr.type = 1 ORDER BY `name`",
                .Parameters = New List(Of IQueryParameter) From {
                    New QueryParameter With {
                        .Name = "@clientId",
                        .Data = CStr(clientId)
                    }
                }
            }
            Dim prmQueryExclude = New ParameterizedQuery With {
                .Query = "SELECT cr.ruleId AS `id`, NAME AS `name`, COALESCE(crm.enabled, 0) AS `selected` FROM `plugin_ixrotix_gz_rules_edr` cr LEFT JOIN `plugin_ixrotix_gz_rules_edr_mappings` crm ON (cr.`ruleId` = crm.`ruleId` AND crm.`clientId` = @clientId) WHERE cr.type = 2 ORDER BY `name`",
                .Parameters = New List(Of IQueryParameter) From {
                    New QueryParameter With {
                        .Name = "@clientId",
                        .Data = CStr(clientId)
                    }
                }
            }
            ' Both queries run before any field is assigned. If either one throws, control jumps
            ' to Catch with the fields and bLoadSettingsComplete left as they were.
            Dim dataset As DataSet = _objHost.ParameterizedQuery(prmQuery)
            Dim dtDetectionRules As DataTable = dataset.Tables(0)
            Dim datasetRuleExclude As DataSet = _objHost.ParameterizedQuery(prmQueryExclude)
            Dim dtExclusionRules As DataTable = datasetRuleExclude.Tables(0)
            ' The local variables shadow the public fields, hence Me. Separate copies keep later
            ' edits in the working tables from reaching the snapshots.
            _dtDetectionRulesOriginal = dtDetectionRules.Copy()
            _dtExclusionRulesOriginal = dtExclusionRules.Copy()
            Me.dtDetectionRules = dtDetectionRules.Copy()
            Me.dtExclusionRules = dtExclusionRules.Copy()
            bLoadSettingsComplete = True

            ' The caption total grows by one for each extra wizard part. Example: BEST,
            ' CreateCompany, event correlator add-on, custom package and more than one additional
            ' product type gives "Part 8 of 8". A count of one, or no such property, gives "Part 7
            ' of 7". Without CreateCompany each total is one lower. Product types other than BEST
            ' and EDR leave the caption unchanged.
            Select Case _productType
                Case SysaNex.ProductTypes.BEST
                    If _syncType = SysaNex.FrmCompanySync.SyncTypes.CreateCompany Then
                        ' For BEST the caption is set only when the event correlator add-on is
                        ' selected; otherwise it keeps its previous text.
                        If _selectedAddons.manageEventCorrelator Then
                            If _configureTypes = ConfigureTypes.UseCustomPackage Then
                                ' checkPropertyExists guards the access to additionalProductTypes,
                                ' and a missing property is counted the same as a single product
                                ' type.
                                If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                    If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                        lcPackageStep.Text = "Part 8 of 8"
                                    Else
                                        lcPackageStep.Text = "Part 7 of 7"
                                    End If
                                Else
                                    lcPackageStep.Text = "Part 7 of 7"
                                End If
                            ElseIf _configureTypes = ConfigureTypes.UsePackageDefaults Or _configureTypes = ConfigureTypes.SyncWithPolicy Then
                                If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                    If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                        lcPackageStep.Text = "Part 6 of 6"
                                    Else
                                        lcPackageStep.Text = "Part 5 of 5"
                                    End If
                                Else
                                    lcPackageStep.Text = "Part 5 of 5"
                                End If
                            End If


                        End If
                    Else
                        If _selectedAddons.manageEventCorrelator Then
                            If _configureTypes = ConfigureTypes.UseCustomPackage Then
                                If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                    If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                        lcPackageStep.Text = "Part 7 of 7"
                                    Else
                                        lcPackageStep.Text = "Part 6 of 6"
                                    End If
                                Else
                                    lcPackageStep.Text = "Part 6 of 6"
                                End If
                            ElseIf _configureTypes = ConfigureTypes.UsePackageDefaults Or _configureTypes = ConfigureTypes.SyncWithPolicy Then
                                If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                    If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                        lcPackageStep.Text = "Part 5 of 5"
                                    Else
                                        lcPackageStep.Text = "Part 4 of 4"
                                    End If
                                Else
                                    lcPackageStep.Text = "Part 4 of 4"
                                End If
                            End If
                        End If
                    End If
                ' EDR does not check the add-on. Its totals are one lower than BEST's in each
                ' matching case.
                Case SysaNex.ProductTypes.EDR
                    If _syncType = SysaNex.FrmCompanySync.SyncTypes.CreateCompany Then
                        If _configureTypes = ConfigureTypes.UseCustomPackage Then
                            If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageStep.Text = "Part 7 of 7"
                                Else
                                    lcPackageStep.Text = "Part 6 of 6"
                                End If
                            Else
                                lcPackageStep.Text = "Part 6 of 6"
                            End If
                        ElseIf _configureTypes = 0 Then
                            If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageStep.Text = "Part 5 of 5"
                                Else
                                    lcPackageStep.Text = "Part 4 of 4"
                                End If
                            Else
                                lcPackageStep.Text = "Part 4 of 4"
                            End If
                        End If
                    Else
                        If _configureTypes = ConfigureTypes.UseCustomPackage Then
                            If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageStep.Text = "Part 6 of 6"
                                Else
                                    lcPackageStep.Text = "Part 5 of 5"
                                End If
                            Else
                                lcPackageStep.Text = "Part 5 of 5"
                            End If
                        ElseIf _configureTypes = 0 Then
                            If Functions.checkPropertyExists(_licenseInfo.result, "additionalProductTypes") Then
                                If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                                    lcPackageStep.Text = "Part 4 of 4"
                                Else
                                    lcPackageStep.Text = "Part 3 of 3"
                                End If
                            Else
                                lcPackageStep.Text = "Part 3 of 3"
                            End If
                        End If
                    End If


            End Select
        Catch ex As Exception
            ' Only the message is logged and nothing is rethrown, so callers see a failed load
            ' only through bLoadSettingsComplete staying unchanged.
            Functions.LogEvent("DEBUG: Exception in ucRulesSelect.LoadCustomRulesList", False, Nothing)
            Functions.LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            ' Runs whether the load succeeded or failed, so every START entry in the log is paired
            ' with a FINISH.
            Functions.LogEvent("DEBUG-ALL: FINISH ucRulesSelect.LoadCustomRulesList", False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the detection table no matter which ribbon page is selected. It must follow
    ''' LoadCustomRulesList, because before that dtDetectionRules is Nothing.
    ''' </summary>
    Public Sub SelectDefaultRules()
        clbRules.BeginUpdate()
        clbRules.DataSource = dtDetectionRules
        clbRules.DisplayMember = "name"
        clbRules.ValueMember = "id"
        clbRules.CheckMember = "selected"
        clbRules.EndUpdate()
        ' ForceInitialize after EndUpdate makes the list build its items from the new source right
        ' away.
        clbRules.ForceInitialize()
    End Sub

    ''' <summary>
    ''' Only the table of the visible page is reset, so unsaved edits on the other page stay.
    ''' </summary>
    Private Sub RevertSelection()
        If (bLoadSettingsComplete) Then
            Dim selectedPage As DevExpress.XtraBars.Ribbon.RibbonPage = rcRuleTypes.SelectedPage
            Select Case selectedPage.Name

                Case rpDetection.Name
                    clbRules.BeginUpdate()
                    ' A fresh copy is needed because the snapshot must stay untouched for later
                    ' undos. The list is rebound because the working field now points to a new
                    ' table. The display, value and check members are not reset because the column
                    ' names are unchanged.
                    Me.dtDetectionRules = _dtDetectionRulesOriginal.Copy()
                    clbRules.DataSource = Me.dtDetectionRules
                    clbRules.EndUpdate()
                    clbRules.ForceInitialize()

                Case rpExclusion.Name
                    clbRules.BeginUpdate()
                    Me.dtExclusionRules = _dtExclusionRulesOriginal.Copy()
                    clbRules.DataSource = Me.dtExclusionRules
                    clbRules.EndUpdate()
                    clbRules.ForceInitialize()

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Rebinding to the same working tables keeps earlier check changes, since they are stored in
    ''' the table rows. Page changes before loading completes are ignored.
    ''' </summary>
    Private Sub rcRuleTypes_SelectedPageChanged(sender As Object, e As EventArgs) Handles rcRuleTypes.SelectedPageChanged
        If (bLoadSettingsComplete) Then
            Dim selectedPage As DevExpress.XtraBars.Ribbon.RibbonPage = rcRuleTypes.SelectedPage
            Select Case selectedPage.Name

                Case rpDetection.Name
                    clbRules.BeginUpdate()
                    clbRules.DataSource = Me.dtDetectionRules
                    clbRules.DisplayMember = "name"
                    clbRules.ValueMember = "id"
                    clbRules.CheckMember = "selected"
                    clbRules.EndUpdate()
                    clbRules.ForceInitialize()

                Case rpExclusion.Name
                    clbRules.BeginUpdate()
                    clbRules.DataSource = Me.dtExclusionRules
                    clbRules.DisplayMember = "name"
                    clbRules.ValueMember = "id"
                    clbRules.CheckMember = "selected"
                    clbRules.EndUpdate()
                    clbRules.ForceInitialize()

            End Select
        End If
    End Sub

    ''' <summary>
    ''' The "selected" column holds 0 or 1. Reads are converted to Boolean for the check box, and
    ''' writes are converted back to Int32 so the column keeps integer values.
    ''' </summary>
    Private Sub clbRules_ConvertCheckValue(sender As Object, e As DevExpress.XtraEditors.ConvertCheckValueEventArgs) Handles clbRules.ConvertCheckValue
        If e.IsGet Then e.Value = Convert.ToBoolean(e.Value)
        If e.IsSet Then e.Value = Convert.ToInt32(e.Value)
    End Sub


    Private Sub beOptions_ButtonPressed(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles beOptions.ButtonPressed
        ' Tags are matched as plain strings, and a button with any other tag does nothing.
        ' CheckAll and UncheckAll act only on the table currently bound, which is the visible
        ' page's working table.
        Select Case e.Button.Tag
            Case "CheckAll"
                clbRules.CheckAll()
            Case "UncheckAll"
                clbRules.UnCheckAll()
            Case "Undo"
                RevertSelection()
            Case "ColumnView"
                ' Changes only the list layout. The bound data is not touched.
                clbRules.MultiColumn = Not clbRules.MultiColumn
        End Select
    End Sub

    Private Sub beOptions_EditValueChanged(sender As Object, e As EventArgs) Handles beOptions.EditValueChanged

    End Sub
End Class
