' A wizard step that lists client companies as a checklist and marks which of them a rule applies
' to. LoadCWAClientList builds dtCWAClients from the clients mapped to the current user with
' computer permission, keeping only those whose license info from the BridaTix API has
' manageEventCorrelator set. LoadRuleClientMappings reads the enabled client mappings for ruleId,
' stores them in dtClientMappings and checks the matching items in clbCompanies. RevertSelection,
' called by the Undo button, reapplies those stored mappings, so it depends on
' LoadRuleClientMappings having run first.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout
Imports Newtonsoft.Json

Public Class ucRule_EDR_Details_Step2

    Dim objHost As LabTech.Interfaces.IControlCenter6

    Private dtClientMappings As DataTable
    Private ruleType As CustomRules.Enumerators.RuleTypes
    Private wizardType As FrmRuleEDR.WizardTypes
    Public dtCWAClients As New DataTable
    Private ruleId As Integer

    Private bLoadSettingsComplete As Boolean = False

    Public criteriaGroups As New List(Of LayoutControlGroup)

    ''' <summary>
    ''' ruleId defaults to 0 when the caller omits it, and that value is sent unchanged to the
    ''' mapping query.
    ''' </summary>
    Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter, _ruleType As CustomRules.Enumerators.RuleTypes, _wizardType As FrmRuleEDR.WizardTypes, Optional _ruleId As Integer = 0)
        InitializeComponent()
        objHost = host
        ruleType = _ruleType
        wizardType = _wizardType
        ruleId = _ruleId
    End Sub
    ''' <summary>
    ''' iPreferredHeight is fixed at 525, so the first branch always runs and sets the parent height
    ''' to 525. The 425 floor only matters if the preferred value is lowered. The control must be
    ''' hosted on a form, because ParentForm is used directly.
    ''' </summary>
    Sub AdjustHeight()
        Dim iPreferredHeight As Integer = 525
        If iPreferredHeight > 425 Then
            Me.ParentForm.Height = iPreferredHeight
        Else
            Me.ParentForm.Height = 425
        End If

    End Sub

    ''' <summary>
    ''' Each mapped client costs one license API call. An API error is logged and that client is
    ''' left out, while an exception ends the whole loop.
    ''' </summary>
    Public Sub LoadCWAClientList(_ACCESSURL As String, _APIKEY As String)
        'We need to get a list of CWA Clients
        'CWA Clients who are permitted to see computers
        Try
            Functions.LogEvent("DEBUG-ALL: START ucRuleDetailsStep2.LoadCWAClientList")
            ' The column order here must match the argument order of the Rows.Add call inside the
            ' loop.
            Dim tb As New DataTable
            tb.Columns.Add("clientId", GetType(Integer))
            tb.Columns.Add("clientName", GetType(String))
            tb.Columns.Add("GZCustomerId", GetType(String))


            Dim ca As New SysaNex.CompanyAssociationsService(objHost)

            Dim dtCWACompanies As DataTable = ca.GetMappedClientsForAUserWithComputerPermission()


            For Each r As DataRow In dtCWACompanies.Rows
                Dim dtGZCustomer As New getLicenseInfo_Params With {
                        .companyId = r.Item("GZCustomerId")
                    }

                Dim dtGZ As BridaTix_API_Response_getLicenseInfo = BridaTix_API.getLicenseInfo(_ACCESSURL, _APIKEY, dtGZCustomer)

                If dtGZ.error IsNot Nothing Then
                    Functions.LogEvent($"DEBUG: Error while fetching license info for BridaTix comapany {r.Item("GZCustomerId")}, ex: {dtGZ.error.message}")
                Else
                    If dtGZ.result.manageEventCorrelator Then
                        tb.Rows.Add(Convert.ToInt32(r.Item("clientId")), r.Item("name"), r.Item("GZCustomerId"))
                    End If
                End If

            Next

            ' dtCWAClients is replaced only after every client has been processed, so an exception
            ' leaves the previous list in place.
            dtCWAClients = tb.Copy()
        Catch ex As Exception
            Functions.LogEvent("DEBUG: Exception in ucRuleDetailsStep2.LoadCWAClientList")
            Functions.LogEvent("DEBUG: " & ex.Message)
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH ucRuleDetailsStep2.LoadCWAClientList")
        End Try
    End Sub
    Public Sub LoadRuleClientMappings()
        Try
            ' Prevent multiple updates of checked records
            clbCompanies.BeginUpdate()

            Functions.LogEvent("DEBUG-ALL: START ucRuleDetailsStep2.LoadRuleClientMappings")
            Dim parameters As New List(Of LabTech.Interfaces.IQueryParameter) From {
                    New LabTech.Interfaces.QueryParameter("@UserName", objHost.GetUser(0).Name),
                    New LabTech.Interfaces.QueryParameter("@ruleId", CStr(ruleId))
                }
            ' The join keeps only rows where the current user has a client-level security entry
            ' (computerid = 0), so mappings for clients the user cannot see are never checked.
            Dim sbQuery As String = "SELECT c.`clientId` FROM plugin_ixrotix_gz_rules_edr_mappings c JOIN `usersec` on (usersec.`clientid` = c.`clientid` and usersec.computerid = 0) JOIN `users` ON (users.`userid` = usersec.`UserID`) WHERE `users`.name = @UserName AND`enabled` = 1 AND ruleId = @ruleId"

            Dim oQuery As New LabTech.Interfaces.ParameterizedQuery With {.Query = sbQuery.ToString, .Parameters = parameters}
            dtClientMappings = objHost.ParameterizedQuery(oQuery).Tables(0)

            ' Every mapping is compared against every checklist item. This only adds checks: items
            ' that were already checked stay checked, and unmatched mappings are ignored.
            For Each dataRow As DataRow In dtClientMappings.Rows
                For i As Integer = 0 To clbCompanies.ItemCount - 1
                    ' Both sides are read as Object, so the = comparison is resolved at run time.
                    If dataRow("clientId") = clbCompanies.GetItem(i)("clientId") Then
                        clbCompanies.SetItemChecked(i, True)
                    End If
                Next
            Next
        Catch ex As Exception
            Functions.LogEvent("DEBUG: Exception in ucRuleDetailsStep2.LoadRuleClientMappings")
            Functions.LogEvent("DEBUG: " & ex.Message)
        Finally
            ' Resume redrawing and calculations
            clbCompanies.EndUpdate()
            Functions.LogEvent("DEBUG-ALL: FINISH ucRuleDetailsStep2.LoadRuleClientMappings")
        End Try
    End Sub
    ''' <summary>
    ''' Clearing every check before re-marking the saved mappings throws away all edits made since
    ''' the mappings were loaded.
    ''' </summary>
    Private Sub RevertSelection()

        ' Prevent multiple updates of checked records
        clbCompanies.BeginUpdate()

        ' unchecks all companies on click, speeding up the process
        clbCompanies.UnCheckAll()

        For Each dataRow As DataRow In dtClientMappings.Rows
            For i As Integer = 0 To clbCompanies.ItemCount - 1
                If dataRow("clientId") = clbCompanies.GetItem(i)("clientId") Then
                    clbCompanies.SetItemChecked(i, True)
                End If
            Next
        Next

        ' Resume redrawing and calculations
        clbCompanies.EndUpdate()

    End Sub

    ''' <summary>
    ''' The button's Tag selects the action, and a tag that matches no case does nothing. ColumnView
    ''' switches the checklist between single-column and multi-column layout on each press.
    ''' </summary>
    Private Sub beOptions_ButtonPressed(sender As Object, e As ButtonPressedEventArgs) Handles beOptions.ButtonPressed

        Select Case e.Button.Tag
            Case "CheckAll"
                clbCompanies.CheckAll()
            Case "UncheckAll"
                clbCompanies.UnCheckAll()
            Case "Undo"
                RevertSelection()
            Case "ColumnView"
                clbCompanies.MultiColumn = Not clbCompanies.MultiColumn

        End Select
    End Sub
End Class
