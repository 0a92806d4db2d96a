' Runs a two-step wizard dialog that creates or edits an EDR custom rule and saves it. Step 1
' shows a ucRule_EDR_Details control; pressing Next validates its name and criteria, then builds a
' Detection or Exclusion object in customRule. Step 2 shows a ucRule_EDR_Details_Step2 control,
' whose client list is filled by the BW background worker and bound when that worker completes.
' Finish upserts the rule row, rewrites its client mappings, calls customRulesCRUD and writes an
' audit entry. Step 1's Next must run before Finish, because Finish reads customRule and the
' shared ruleId, wizardStep and wizardType fields.
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports LabTech.Interfaces
Imports Newtonsoft.Json

Public Class FrmRuleEDR

#Region "Properties"
    ''' <summary>
    ''' Holds either a Detection or an Exclusion, built fresh on each step 1 Next and read on
    ''' Finish; because it is typed as Object, members such as tags and settings are resolved at run
    ''' time.
    ''' </summary>
    Dim customRule As Object = Nothing

    ''' <summary>
    ''' Both step controls are kept in fields so Back and Next can reuse them; each is rebuilt only
    ''' when it is Nothing or has been disposed.
    ''' </summary>
    Private ucStep1 As ucRule_EDR_Details
    Private ucStep2 As ucRule_EDR_Details_Step2

    ''' <summary>
    ''' Look-and-feel built in the constructor and passed to every XtraMessageBox.Show call, so
    ''' those dialogs use the recoloured palette.
    ''' </summary>
    Private LF As DevExpress.LookAndFeel.UserLookAndFeel
    Private objHost As IControlCenter6
    ''' <summary>
    ''' The access URL and API key are forwarded unchanged to the client-list load and to
    ''' customRulesCRUD.
    ''' </summary>
    Private _ACCESSURL As String
    Private _APIKEY As String
    Private ruleType As CustomRules.Enumerators.RuleTypes = CustomRules.Enumerators.RuleTypes.UNDEFINED
    ''' <summary>
    ''' Set from the constructor only in edit mode; on create it stays 0 until the insert on Finish
    ''' reports LastInsertedId.
    ''' </summary>
    Private ruleId As Integer = 0
    ''' <summary>
    ''' Decides what Continue and Back do; while it is Undefiend, neither button's Select Case
    ''' matches, so both do nothing.
    ''' </summary>
    Private wizardStep As WizardSteps = WizardSteps.Undefiend
    Private wizardType As WizardTypes = WizardTypes.Undefiend

    Private Enum WizardSteps
        Undefiend = 0
        Step1 = 1
        Step2 = 2
    End Enum

    Public Enum WizardTypes
        Undefiend = 0
        CreateRule = 1
        EditRule = 2
    End Enum
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Stores the connection values, builds the form's look-and-feel, then loads step 1 at once.
    ''' Any wizardType other than CreateRule or EditRule loads no step, and _ruleId is kept only for
    ''' EditRule.
    ''' </summary>
    Sub New(ByRef host As IControlCenter, ACCESSURL As String, APIKEY As String, _type As CustomRules.Enumerators.RuleTypes, _wizardType As WizardTypes, Optional _ruleId As Integer = 0)
        ' This call is required by the designer.
        InitializeComponent()

        objHost = host
        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        ruleType = _type
        wizardType = _wizardType

        ' Add any initialization after the InitializeComponent() call.
        XtraMessageBox.AllowCustomLookAndFeel = True
        ' Needed so the <b> markup in the step 2 confirmation text renders as bold.
        XtraMessageBox.AllowHtmlText = True

        ' A per-form look-and-feel that takes its skin name and SVG palette from
        ' XtraMessageBoxStyleSettings instead of the application default.
        Dim LFS As New UserLookAndFeel(Me)
        LFS.UseDefaultLookAndFeel = False
        LFS.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        LFS.SkinName = XtraMessageBoxStyleSettings.SkinName

        LFS.SetSkinStyle(XtraMessageBoxStyleSettings.SkinSvgPalette)
        Dim palette = DevExpress.Skins.CommonSkins.GetSkin(LFS).SvgPalettes(DevExpress.Skins.Skin.DefaultSkinPaletteName)

        ' The skin's default palette must contain colours named "Key Paint" and "Paint", because
        ' the result of FirstOrDefault is dereferenced directly.
        palette.Colors.FirstOrDefault(Function(x) x.Name = "Key Paint").Value = XtraMessageBoxStyleSettings.ColorHeader
        palette.Colors.FirstOrDefault(Function(x) x.Name = "Paint").Value = XtraMessageBoxStyleSettings.ColorBody
        ' Raises the look-and-feel change notification so controls repaint with the edited palette
        ' colours.
        LookAndFeelHelper.ForceDefaultLookAndFeelChanged()

        LF = LFS

        Select Case wizardType
            Case WizardTypes.CreateRule
                ' Create new Rule
                LoadCreate_Step1()

            Case WizardTypes.EditRule
                ' Edit Rule
                ruleId = _ruleId
                LoadEdit_Step1()
        End Select
    End Sub

#End Region

#Region "EVENTS"
    Private Sub FrmRuleEDR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set Form Icon...
        Me.Icon = My.Resources.favicon
    End Sub

    ''' <summary>
    ''' Shows step 1 for a new rule; Back is disabled because there is no earlier step, and the form
    ''' is resized to 525 and re-centred on every switch.
    ''' </summary>
    Private Sub LoadCreate_Step1(Optional sender As Object = Nothing)
        bbiBack.Enabled = False

        If IsNothing(ucStep1) OrElse (ucStep1).IsDisposed Then
            ucStep1 = New ucRule_EDR_Details(objHost, ruleType, wizardType) With {.Dock = DockStyle.Fill, .BorderStyle = System.Windows.Forms.BorderStyle.None}
        End If

        Me.Height = 525
        ' Next removes ucStep1 from Controls, so returning through Back adds the same instance
        ' again, with the user's entries still in it.
        Me.Controls.Add(ucStep1)
        Me.CenterToParent()

        bbiContinue.Caption = "Next"

        ucStep1.BringToFront()
        wizardStep = WizardSteps.Step1
    End Sub

    ''' <summary>
    ''' Shows step 2 for a new rule, building the control with rule id 0 because no saved rule
    ''' exists yet, and starts the client-list load.
    ''' </summary>
    Private Sub LoadCreate_Step2()
        bbiBack.Enabled = True

        If IsNothing(ucStep2) OrElse (ucStep2).IsDisposed Then
            ucStep2 = New ucRule_EDR_Details_Step2(objHost, ruleType, wizardType, 0) With {.Dock = DockStyle.Fill, .BorderStyle = System.Windows.Forms.BorderStyle.None}
        End If

        Me.Height = 525
        Me.Controls.Add(ucStep2)
        Me.CenterToParent()

        bbiContinue.Caption = "Finish"

        ' Load the ClientList (and make sure it's not already running)
        If Not BW.IsBusy Then
            BW.RunWorkerAsync("loadCWAClientList")
        End If

        ucStep2.BringToFront()
        wizardStep = WizardSteps.Step2
    End Sub

    ''' <summary>
    ''' Shows step 1 for an existing rule. Only the constructor calls this with sender Nothing; Back
    ''' passes its own sender, so the saved rule is not reloaded over the user's edits.
    ''' </summary>
    Private Sub LoadEdit_Step1(Optional sender As Object = Nothing)
        bbiBack.Enabled = False

        If IsNothing(ucStep1) OrElse (ucStep1).IsDisposed Then
            ucStep1 = New ucRule_EDR_Details(objHost, ruleType, wizardType) With {.Dock = DockStyle.Fill, .BorderStyle = System.Windows.Forms.BorderStyle.None}
        End If

        Me.Height = 525
        Me.Controls.Add(ucStep1)
        Me.CenterToParent()

        bbiContinue.Caption = "Next"

        If IsNothing(sender) Then
            ' Load details...
            ucStep1.LoadRule(ruleId)
        End If

        ucStep1.BringToFront()
        wizardStep = WizardSteps.Step1
    End Sub

    ''' <summary>
    ''' Same as LoadCreate_Step2, except that the control receives ruleId so LoadRuleClientMappings
    ''' can check the rule's existing clients once the list is bound.
    ''' </summary>
    Private Sub LoadEdit_Step2()
        bbiBack.Enabled = True

        If IsNothing(ucStep2) OrElse (ucStep2).IsDisposed Then
            ucStep2 = New ucRule_EDR_Details_Step2(objHost, ruleType, wizardType, ruleId) With {.Dock = DockStyle.Fill, .BorderStyle = System.Windows.Forms.BorderStyle.None}
        End If

        Me.Height = 525
        Me.Controls.Add(ucStep2)
        Me.CenterToParent()

        bbiContinue.Caption = "Finish"

        ' Load the ClientList (and make sure it's not already running)
        If Not BW.IsBusy Then
            BW.RunWorkerAsync("loadCWAClientList")
        End If

        ' Show the Step2 control
        ucStep2.BringToFront()
        wizardStep = WizardSteps.Step2
    End Sub

    ''' <summary>
    ''' Both counters are passed ByRef and shared with ValidateRuleCriteria, so Continue can show
    ''' every message from both checks at once.
    ''' </summary>
    Private Sub ValidateRuleDetails(ByRef errorCnt As Integer, ByRef errorMsg As Text.StringBuilder)
        ' Validate Name
        validateData("Rule Name", True, ucStep1.teName, errorCnt, errorMsg, 0, 0, 0, False)

        ' In Visual Basic, comparing a String with Nothing treats Nothing as an empty string. Any
        ' non-empty ErrorText left on the name editor therefore counts here as a duplicate-name
        ' error.
        If ucStep1.teName.ErrorText <> Nothing Then
            ' Add an error
            errorMsg.Append("A rule with this name already exists." + vbNewLine)
            errorCnt += 1
        End If
    End Sub

    ''' <summary>
    ''' For each criteria group, reads the editors by their Tag ("field", "relation", "value") and
    ''' checks the value with the validator of the selected Criteria. A group with no selected field
    ''' is tinted and counted as an error. Exceptions are only logged, so the errors counted before
    ''' the failure remain.
    ''' </summary>
    Private Sub ValidateRuleCriteria(ByRef errorCnt As Integer, ByRef errorMsg As Text.StringBuilder)
        Try
            LogEvent("DEBUG-ALL: START frmRuleEDR.ValidateRuleCriteria", False, Nothing)

            Dim tmpRuleCriteria As CustomRules.Models.Criteria


            For Each group As LayoutControlGroup In ucStep1.criteriaGroups
                tmpRuleCriteria = Nothing
                Dim ccFields As DevExpress.XtraEditors.ComboBoxEdit = Nothing
                Dim tmpValue As Object = Nothing

                ' Get the Values from the criteriaLayoutGroup
                For Each item As LayoutControlItem In group.Items
                    ' Matches on the Tag string that the step 1 control gives each layout item;
                    ' items with any other Tag are ignored.
                    Select Case item.Tag
                        Case "field"
                            ccFields = TryCast(item.Control, DevExpress.XtraEditors.ComboBoxEdit)
                            tmpRuleCriteria = TryCast(ccFields.SelectedItem, CustomRules.Models.Criteria)
                        Case "relation"
                            Dim ccRelations As DevExpress.XtraEditors.ComboBoxEdit = TryCast(item.Control, DevExpress.XtraEditors.ComboBoxEdit)
                            Dim tmpRuleRelation As CustomRules.Models.Relation = TryCast(ccRelations.SelectedItem, CustomRules.Models.Relation)
                        Case "value"
                            Dim ccValues As DevExpress.XtraEditors.BaseEdit = Nothing

                            ' Matching on GetType() compares exact types, so an editor of a
                            ' derived type matches neither case and leaves tmpValue Nothing.
                            Select Case item.Control.GetType()
                                Case GetType(DevExpress.XtraEditors.TextEdit)
                                    ccValues = TryCast(item.Control, DevExpress.XtraEditors.TextEdit)
                                    ' tmpValue holds the editor control itself, not its value, and
                                    ' that editor is what is handed to validateData.
                                    tmpValue = TryCast(item.Control, DevExpress.XtraEditors.TextEdit)
                                Case GetType(DevExpress.XtraEditors.TokenEdit)
                                    ccValues = TryCast(item.Control, DevExpress.XtraEditors.TokenEdit)
                                    tmpValue = TryCast(item.Control, DevExpress.XtraEditors.TokenEdit)
                            End Select
                    End Select
                Next

                If ccFields.SelectedIndex >= 0 Then
                    ' Clears any LavenderBlush tint left by an earlier failed validation of this
                    ' group.
                    ccFields.ResetBackColor()

                    If Not IsNothing(tmpRuleCriteria.Validator) Then
                        ' VALIDATE CRITERIA
                        Select Case tmpRuleCriteria.Validator
                            Case CustomRules.Enumerators.Validators.STRING
                                validateData(tmpRuleCriteria.DisplayName, True, tmpValue, errorCnt, errorMsg, 0, 0, 0, False)
                            Case CustomRules.Enumerators.Validators.PORT
                                validateData(tmpRuleCriteria.DisplayName, True, tmpValue, errorCnt, errorMsg, tmpRuleCriteria.Validator)
                            Case CustomRules.Enumerators.Validators.IPADDRESS
                                validateData(tmpRuleCriteria.DisplayName, True, tmpValue, errorCnt, errorMsg, tmpRuleCriteria.Validator)
                            ' Validators other than STRING, PORT and IPADDRESS are not checked.
                            Case Else

                        End Select
                    End If
                Else
                    ccFields.BackColor = Color.LavenderBlush
                    errorMsg.Append("Criteria is required.")
                    errorCnt += 1
                End If
            Next
        Catch ex As Exception
            LogEvent("DEBUG: Exception in frmRuleEDR.ValidateRuleCriteria", False, Nothing)
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            LogEvent("DEBUG-ALL: FINISH frmRuleEDR.ValidateRuleCriteria", False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The key string passed to RunWorkerAsync is copied into e.Result
    ''' before any other work, so the completion handler still knows which job ran even if this one
    ''' failed. The buttons stay disabled until that handler re-enables them.
    ''' </summary>
    Private Sub BW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        Try
            LogEvent("DEBUG-ALL: START frmRuleEDR.BW_DoWork", False, Nothing)

            Dim KeyName As String = DirectCast(e.Argument, String)

            e.Result = KeyName

            bbiBack.Enabled = False
            bbiContinue.Enabled = False
            bbiCancel.Enabled = False

            ' Load the ClientList
            If KeyName = "loadCWAClientList" Then
                ' Overlay Window
                Dim overlayOptions = New DevExpress.XtraSplashScreen.OverlayWindowOptions(True, True, Color.White, Nothing, 0.39215686274509803, Nothing, Nothing, "Basic", Nothing, Nothing, Nothing, DevExpress.XtraSplashScreen.WaitAnimationType.Line, Nothing, Nothing, Nothing, Nothing)
                ' The overlay covers only the companies panel while LoadCWAClientList fills the
                ' step 2 control's client table. The inner Finally closes the overlay even when
                ' the load throws.
                Dim overlayForm = DevExpress.XtraSplashScreen.SplashScreenManager.ShowOverlayForm(ucStep2.pcCompanies, overlayOptions)
                Try
                    ucStep2.LoadCWAClientList(_ACCESSURL, _APIKEY)
                Finally
                    overlayForm.Close()
                End Try
            End If
        Catch ex As Exception
            ' An exception is caught here and not rethrown, so RunWorkerCompleted still runs and
            ' binds whatever table the load produced.
            If SSM.IsSplashFormVisible Then
                SSM.CloseWaitForm()
            End If

            LogEvent("DEBUG: Error in frmRuleEDR.BW_DoWork", False, Nothing)
            LogEvent("DEBUG: " & ex.Message, False, Nothing)

            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        Finally
            LogEvent("DEBUG-ALL: FINISH frmRuleEDR.BW_DoWork", False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Re-enables the buttons and binds the loaded client table to the checked list, using
    ''' clientName as the text and clientId as the value. In edit mode the rule's mappings are
    ''' loaded after the data source is set, inside the BeginUpdate/EndUpdate pair, so they apply to
    ''' the bound items.
    ''' </summary>
    Private Sub BW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        Try
            LogEvent("DEBUG-ALL: START frmRuleEDR.BW_RunWorkerCompleted", False, Nothing)

            'get the result, stop the wait, and then work with the result 
            Dim KeyName As String = DirectCast(e.Result, String)

            ' Show the buttons

            bbiBack.Enabled = True
            bbiContinue.Enabled = True
            bbiCancel.Enabled = True

            If SSM.IsSplashFormVisible Then
                SSM.CloseWaitForm()
            End If

            ' Bind the ClientList
            If KeyName = "loadCWAClientList" Then
                ucStep2.clbCompanies.BeginUpdate()
                ucStep2.clbCompanies.DataSource = ucStep2.dtCWAClients
                ucStep2.clbCompanies.DisplayMember = "clientName"
                ucStep2.clbCompanies.ValueMember = "clientId"

                ' If we're editing a rule, then load the mapped clients
                If wizardType = WizardTypes.EditRule Then
                    ucStep2.LoadRuleClientMappings()
                End If

                ucStep2.clbCompanies.EndUpdate()
                ucStep2.clbCompanies.ForceInitialize()
            End If
        Catch ex As Exception
            LogEvent("DEBUG: Error in frmRuleEDR.BW_RunWorkCompleted", False, Nothing)
            LogEvent("DEBUG: " & ex.Message, False, Nothing)

            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        Finally
            LogEvent("DEBUG-ALL: FINISH frmRuleEDR.BW_RunWorkerCompleted", False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' On step 1, validates the input, builds customRule with its tags and criteria, then moves to
    ''' step 2. On step 2, confirms an empty client selection, saves the rule and its mappings,
    ''' calls customRulesCRUD, writes an audit entry and sets DialogResult to OK.
    ''' </summary>
    Private Sub bbiContinue_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiContinue.ItemClick
        Try
            ' This is a wizard so we must create/update the file on the final step
            Me.SuspendLayout()

            Dim errorCnt As Integer = 0
            Dim errorMsg As New Text.StringBuilder

            Select Case wizardStep
                Case WizardSteps.Step1 ' Rule Details

                    ValidateRuleDetails(errorCnt, errorMsg)
                    ValidateRuleCriteria(errorCnt, errorMsg)

                    ' Any error keeps the wizard on step 1 and shows all collected messages
                    ' together; each early return first resumes layout itself.
                    If errorCnt > 0 Then
                        Me.ResumeLayout()
                        XtraMessageBox.Show(LF, errorMsg.ToString(), "Ixrotix BridaTix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
                    '' Save the stuff here
                    Select Case ruleType
                        Case CustomRules.Enumerators.RuleTypes.DETECTION
                            ' Only Detection settings carry a severity. Each value is taken from
                            ' its lookup editor's EditValue through CType.
                            customRule = New CustomRules.CustomRule.Detection() With {
                                .name = CType(ucStep1.teName.EditValue, String),
                                .description = CType(ucStep1.teDescription.EditValue, String),
                                .type = ruleType,
                                .settings = New CustomRules.Settings.Detection With {
                                    .severity = CType(ucStep1.lueSeverity.EditValue, Integer),
                                    .status = CType(ucStep1.lueState.EditValue, Integer),
                                    .target = CType(ucStep1.lueTarget.EditValue, String)
                                }
                            }

                        ' A ruleType other than DETECTION or EXCLUSION matches neither case, so
                        ' customRule keeps whatever value it already had.
                        Case CustomRules.Enumerators.RuleTypes.EXCLUSION
                            customRule = New CustomRules.CustomRule.Exclusion() With {
                                .name = CType(ucStep1.teName.EditValue, String),
                                .description = CType(ucStep1.teDescription.EditValue, String),
                                .type = ruleType,
                                .settings = New CustomRules.Settings.Exclusion With {
                                .status = CType(ucStep1.lueState.EditValue, Integer),
                                .target = CType(ucStep1.lueTarget.EditValue, String)
                            }}

                    End Select

                    ' TAGS
                    Dim tagsList As New List(Of String)

                    For Each tag As DevExpress.XtraEditors.TokenEditToken In ucStep1.teTags.SelectedItems
                        tagsList.Add(tag.Description)
                    Next

                    ' "CWA" is always present exactly once, matched case-sensitively. Example:
                    ' selected tags {"Web"} become {"Web","CWA"}, and {"CWA"} stays as it is.
                    If Not tagsList.Contains("CWA") Then
                        tagsList.Add("CWA")
                    End If

                    customRule.tags = tagsList

                    ' Create the criteriaList
                    Dim filter As New List(Of CustomRules.Models.CriteriaList)
                    Dim tmpFieldName As String
                    Dim tmpRelationName As String
                    Dim tmpValue As Object

                    ' A second pass over the same groups, which have now passed validation, adds
                    ' one CriteriaList entry per group, in the groups' order.
                    For Each group As LayoutControlGroup In ucStep1.criteriaGroups
                        ' Reset Variables
                        tmpFieldName = Nothing
                        tmpRelationName = Nothing
                        tmpValue = Nothing

                        ' Loop through criteriaLayoutGroup
                        For Each item As LayoutControlItem In group.Items
                            Select Case item.Tag
                                Case "field"
                                    tmpFieldName = TryCast(TryCast(item.Control, DevExpress.XtraEditors.ComboBoxEdit).SelectedItem, CustomRules.Models.Criteria).FieldName
                                Case "relation"
                                    tmpRelationName = TryCast(TryCast(item.Control, DevExpress.XtraEditors.ComboBoxEdit).SelectedItem, CustomRules.Models.Relation).RelationName
                                Case "value"
                                    Select Case item.Control.GetType()
                                        Case GetType(DevExpress.XtraEditors.TextEdit)
                                            Dim ccValues As DevExpress.XtraEditors.TextEdit = TryCast(item.Control, DevExpress.XtraEditors.TextEdit)
                                            ' Even a single text value is wrapped in a one-item
                                            ' list, so value is always a list of strings. Example:
                                            ' "443" becomes ["443"], while a TokenEdit yields one
                                            ' entry per selected token's Description.
                                            tmpValue = New List(Of String)({CType(ccValues.EditValue, String)})
                                        Case GetType(DevExpress.XtraEditors.TokenEdit)
                                            Dim ccValues As DevExpress.XtraEditors.TokenEdit = TryCast(item.Control, DevExpress.XtraEditors.TokenEdit)

                                            Dim tmpTagsList As New List(Of String)

                                            For Each tag As DevExpress.XtraEditors.TokenEditToken In ccValues.SelectedItems
                                                tmpTagsList.Add(tag.Description)
                                            Next

                                            tmpValue = tmpTagsList
                                    End Select
                            End Select
                        Next

                        Dim tmpCriteriaList = New CustomRules.Models.CriteriaList With {
                        .field = tmpFieldName,
                        .relation = tmpRelationName,
                        .value = tmpValue
                        }

                        filter.Add(tmpCriteriaList)
                    Next

                    ' Storing the criteria on settings means they are serialized inside the
                    ' @ruleSettings JSON on Finish.
                    customRule.settings.criteriaList = filter

                    Select Case wizardType
                        Case WizardTypes.CreateRule
                            LoadCreate_Step2()
                        Case WizardTypes.EditRule
                            LoadEdit_Step2()
                    End Select

                    ' The step 1 control is removed only after step 2 is shown, and it stays in
                    ' ucStep1 so Back can add it again.
                    Me.Controls.Remove(ucStep1)
                Case WizardSteps.Step2 ' Client/Computers
                    Try
                        ' If "None" of the Clients are Mapped "Then"
                        If ucStep2.clbCompanies.CheckedItemsCount = 0 Then
                            ' // Confirm the action before continuing...
                            If XtraMessageBox.Show(LF, "You have not assigned this rule to any clients. By clicking <b>Yes</b>, you will also remove this rule from any clients that it was previously assigned to." & vbNewLine & vbNewLine & "Would you like to proceed?",
                                                   "Confirmation",
                                                   MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                                Me.ResumeLayout()
                                Exit Sub
                            End If

                        End If

                        If errorCnt > 0 Then
                            Me.ResumeLayout()
                            XtraMessageBox.Show(LF, errorMsg.ToString(), "Ixrotix BridaTix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If

                        ' Save the rule here
                        SSM.ShowWaitForm()
                        SSM.SetWaitFormDescription("Updating BridaTix")

                        ' Create the query
                        Dim dbRuleDetails As New ParameterizedQuery3 With {
                            .Query = "INSERT INTO `plugin_ixrotix_gz_rules_edr` (`ruleId`, `type`, `name`, `status`, `description`, `settings`, `tags`) " +
                            "VALUES (@ruleId, @ruleType, @ruleName, @ruleStatus, @ruleDescription, @ruleSettings, @ruleTags) " +
                            "ON DUPLICATE KEY UPDATE `type` = VALUES(type), `name` = VALUES(name), `status` = VALUES(status), `description` = VALUES(description), `settings` = VALUES(settings), `tags` = VALUES(tags)",
                            .Parameters = New List(Of IQueryParameter) From {
                                New QueryParameter With {.Name = "@ruleId", .Data = ruleId},
                                New QueryParameter With {.Name = "@ruleType", .Data = customRule.type},
                                New QueryParameter With {.Name = "@ruleName", .Data = customRule.name},
                                New QueryParameter With {.Name = "@ruleStatus", .Data = customRule.settings.status},
                                New QueryParameter With {.Name = "@ruleDescription", .Data = customRule.description},
                                New QueryParameter With {.Name = "@ruleSettings", .Data = JsonConvert.SerializeObject(customRule.settings)},
                                New QueryParameter With {.Name = "@ruleTags", .Data = JsonConvert.SerializeObject(customRule.tags)}
                            }
                        }

                        objHost.ParameterizedNonQuery(dbRuleDetails)

                        ' Get The InsertedID
                        If wizardType = WizardTypes.CreateRule Then
                            ruleId = dbRuleDetails.LastInsertedId
                        End If

                        ' Mappings are written only when there is a positive rule id.
                        If ruleId > 0 Then
                            ' Disable the existing client mappings
                            Dim dbRuleClients As List(Of IQueryParameter) = New List(Of IQueryParameter) From {
                                New QueryParameter With {.Name = "@ruleId", .Data = ruleId}
                            }

                            ' Every client mapping of the rule is switched off first, and then
                            ' only the checked clients are inserted or re-enabled, so unchecked
                            ' clients stay as disabled rows instead of being deleted. Example:
                            ' mapped 3 and 5, now checked 5 and 7, gives 3 disabled, 5 enabled
                            ' again, and 7 inserted.
                            setSQLValue(objHost, "UPDATE `plugin_ixrotix_gz_rules_edr_mappings` SET `enabled` = 0 WHERE `ruleId` = @ruleId AND `clientId` > 0", dbRuleClients)

                            ' Each checked item is a DataRowView because the list is bound to the
                            ' client DataTable, so clientId is read by column name.
                            For Each row As DataRowView In ucStep2.clbCompanies.CheckedItems
                                dbRuleClients = New List(Of IQueryParameter) From {
                                    New QueryParameter With {.Name = "@ruleId", .Data = ruleId},
                                    New QueryParameter With {.Name = "@clientId", .Data = row("clientId")}
                                }

                                Dim dbRuleClientsAdd As New ParameterizedQuery3 With {
                                    .Query = "INSERT INTO `plugin_ixrotix_gz_rules_edr_mappings` (`ruleId`, `clientId`, `enabled`) " +
                               "VALUES (@ruleId, @clientId, 1) " +
                               "ON DUPLICATE KEY UPDATE `enabled` = VALUES(enabled) ",
                               .Parameters = dbRuleClients
                           }

                                objHost.ParameterizedQuery(dbRuleClientsAdd)
                            Next

                        End If

                        ' Runs for both wizard types, and only after the database rows have been
                        ' written, passing the final ruleId along with the access URL and API key.
                        Select Case wizardType
                            Case WizardTypes.CreateRule, WizardTypes.EditRule
                                ' Create the custom rule
                                customRulesCRUD(objHost, _ACCESSURL, _APIKEY, 0, ruleId, Nothing)
                        End Select

                        ' The audit entry type follows wizardType and records the rule's name.
                        If wizardType = WizardTypes.CreateRule Then
                            AuditCreateCustomRuleEDR(objHost, customRule.name)
                        Else
                            AuditEditCustomRuleEDR(objHost, customRule.name)
                        End If

                        If SSM.IsSplashFormVisible Then
                            SSM.CloseWaitForm()
                        End If

                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Catch ex As Exception
                        If SSM.IsSplashFormVisible Then
                            SSM.CloseWaitForm()
                        End If

                        Using New CenteredMessageBoxForm(Me)
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                        End Using
                    Finally
                        If SSM.IsSplashFormVisible Then
                            SSM.CloseWaitForm()
                        End If
                    End Try

            End Select

            ' Pairs with the SuspendLayout above on the normal path; every early exit resumes
            ' layout on its own.
            Me.ResumeLayout()
        Catch ex As Exception
            Me.ResumeLayout()

            If SSM.IsSplashFormVisible Then
                SSM.CloseWaitForm()
            End If

            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on step 2: it removes ucStep2 and shows step 1 again, passing its sender so the
    ''' edit path skips LoadRule. A later Next rebuilds customRule from scratch.
    ''' </summary>
    Private Sub bbiBack_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiBack.ItemClick
        Try
            Me.SuspendLayout()

            Select Case wizardStep
                Case WizardSteps.Step1

                Case WizardSteps.Step2

                    Me.Controls.Remove(ucStep2)

                    Select Case wizardType
                        Case WizardTypes.CreateRule
                            LoadCreate_Step1(sender)

                        Case WizardTypes.EditRule
                            LoadEdit_Step1(sender)
                    End Select
            End Select

            Me.ResumeLayout()
        Catch ex As Exception
            Me.ResumeLayout()
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Closes the wizard with Cancel; nothing has been written at this point unless an earlier
    ''' Finish got partway through its saves and then failed.
    ''' </summary>
    Private Sub BBI_Cancel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiCancel.ItemClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

End Class
