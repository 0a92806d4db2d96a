' Provides the details page of a rule wizard for detection and exclusion rules. It edits the name,
' description, tags, state, severity, target and a dynamic list of criteria rows. The constructor
' styles a message-box look and feel and calls LoadDefaults, which fills the lookups and sets the
' title for create or edit mode; LoadRule then fills the editors from a stored rule and rebuilds
' the rows through ClearCriteria and AddCriteria. Each row is a layout group tracked in
' criteriaGroups. bLoadSettingsComplete is False while code fills editors, which keeps the target
' and relation handlers from prompting, clearing rows or swapping editors. Name uniqueness is
' checked on a BackgroundWorker that queries the database and posts the result to teName on the UI
' thread.
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraEditors.ButtonPanel
Imports System.ComponentModel

Public Class ucRule_EDR_Details

#Region "Variables"
    Private objHost As LabTech.Interfaces.IControlCenter6
    ''' <summary>
    ''' Own look and feel passed to every XtraMessageBox.Show call here, so dialogs use the skin and
    ''' palette colours set up in the constructor.
    ''' </summary>
    Private LF As DevExpress.LookAndFeel.UserLookAndFeel

    ''' <summary>
    ''' Id of the rule being edited; stays 0 until LoadRule runs and is reset to 0 if loading fails.
    ''' ValidateRuleName uses it to leave this rule out of the duplicate-name count.
    ''' </summary>
    Private ruleId As Integer = 0
    Private ruleType As CustomRules.Enumerators.RuleTypes
    Private wizardType As FrmRuleEDR.WizardTypes

    ''' <summary>
    ''' False while code is filling the editors. The target, relation and name handlers check it so
    ''' that programmatic value changes do not prompt the user, clear criteria, swap value editors
    ''' or start a name check.
    ''' </summary>
    Private bLoadSettingsComplete As Boolean = False

    ''' <summary>
    ''' One borderless layout group per criteria row, in the order rows were added. Each group's
    ''' Name is a GUID, and the delete button and relation handler use that name to find their own
    ''' row.
    ''' </summary>
    Public criteriaGroups As New List(Of DevExpress.XtraLayout.LayoutControlGroup)
#End Region

    ''' <summary>
    ''' ruleType and wizardType must be stored before LoadDefaults runs, because LoadDefaults reads
    ''' both to choose the target list, the severity visibility, the title and the default values.
    ''' </summary>
    Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter, _ruleType As CustomRules.Enumerators.RuleTypes, Optional _wizardType As FrmRuleEDR.WizardTypes = FrmRuleEDR.WizardTypes.CreateRule)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        objHost = host

        DevExpress.XtraEditors.XtraMessageBox.AllowCustomLookAndFeel = True
        DevExpress.XtraEditors.XtraMessageBox.AllowHtmlText = True

        ' The look and feel is bound to this control and taken off the default one, so the skin
        ' and palette changes below affect message boxes shown with LF.
        Me.LF = New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        Me.LF.UseDefaultLookAndFeel = False
        Me.LF.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LF.SkinName = XtraMessageBoxStyleSettings.SkinName
        Me.LF.SetSkinStyle(XtraMessageBoxStyleSettings.SkinSvgPalette)
        ' Gets the default SVG palette of the chosen skin so its two named colours can be
        ' overwritten with the header and body colours from XtraMessageBoxStyleSettings.
        Dim x = DevExpress.Skins.CommonSkins.GetSkin(Me.LF).SvgPalettes(DevExpress.Skins.Skin.DefaultSkinPaletteName)
        x.Colors.FirstOrDefault(Function(t) t.Name = "Key Paint").Value = XtraMessageBoxStyleSettings.ColorHeader
        x.Colors.FirstOrDefault(Function(t) t.Name = "Paint").Value = XtraMessageBoxStyleSettings.ColorBody
        ' Makes DevExpress controls pick up the edited palette colours.
        DevExpress.LookAndFeel.LookAndFeelHelper.ForceDefaultLookAndFeelChanged()

        ruleType = _ruleType
        wizardType = _wizardType

        'Load Default Information
        LoadDefaults()

    End Sub

#Region "Form Functions"

    ''' <summary>
    ''' Sets the parent form's height with a floor of 425 pixels. iHeight is fixed at 525, so the
    ''' first branch is taken and the form becomes 525 pixels tall.
    ''' </summary>
    Public Sub AdjustHeight()

        Dim iHeight = 525
        If iHeight > 425 Then
            Me.ParentForm.Height = iHeight
        Else
            Me.ParentForm.Height = 425
        End If

    End Sub

    ''' <summary>
    ''' Fills the state, severity and target lookups, sets the header texts and create-mode
    ''' defaults, then leaves one blank criteria row. The flag stays False throughout, so setting
    ''' lueTarget.EditValue here does not trigger the change prompt or the row rebuild.
    ''' </summary>
    Private Sub LoadDefaults()

        bLoadSettingsComplete = False

        ' The state lookup is bound to a DataTable whose statusId column holds the RuleStates
        ' values, so lueState.EditValue is the enum value and not the text.
        Dim dtStates As New DataTable()
        ' Defaults to "Detection", so the title still reads as a detection rule if ruleType
        ' matches neither branch below.
        Dim laName As String = "Detection"
        dtStates.Columns.Add("statusId", GetType(Integer))
        dtStates.Columns.Add("status", GetType(String))
        dtStates.Rows.Add(CustomRules.Enumerators.RuleStates.ENABLED, "Enabled")
        dtStates.Rows.Add(CustomRules.Enumerators.RuleStates.DISABLED, "Disabled")

        lueState.Properties.DataSource = dtStates
        lueState.Properties.DisplayMember = "status"
        lueState.Properties.ValueMember = "statusId"

        Dim lSeverity As List(Of CustomRules.Models.Severity) = New List(Of CustomRules.Models.Severity) From {
                New CustomRules.Models.Severity() With {.SeverityId = CustomRules.Enumerators.IncidentSeverities.LOW, .SeverityName = "Low"},
                New CustomRules.Models.Severity() With {.SeverityId = CustomRules.Enumerators.IncidentSeverities.MEDIUM, .SeverityName = "Medium"},
                New CustomRules.Models.Severity() With {.SeverityId = CustomRules.Enumerators.IncidentSeverities.HIGH, .SeverityName = "High"}
            }

        lueSeverity.Properties.DisplayMember = "SeverityName"
        lueSeverity.Properties.ValueMember = "SeverityId"
        lueSeverity.Properties.DataSource = lSeverity
        ' DropDownRows equals the item count, so every entry shows without scrolling; the same
        ' pattern is used for the other drop-downs.
        lueSeverity.Properties.DropDownRows = lSeverity.Count

        'Populate Targets
        If ruleType = CustomRules.Enumerators.RuleTypes.DETECTION Then
            laName = "Detection"
            lcSeverity.Visible = True
            lueSeverity.Visible = True
            Dim lTargets As List(Of CustomRules.Models.Target) = New List(Of CustomRules.Models.Target) From {
                    New CustomRules.Models.Target() With {.TargetName = "process", .DisplayName = "Process"},
                    New CustomRules.Models.Target() With {.TargetName = "file", .DisplayName = "File"},
                    New CustomRules.Models.Target() With {.TargetName = "connection", .DisplayName = "Connection"},
                    New CustomRules.Models.Target() With {.TargetName = "registry", .DisplayName = "Registry"}
                }
            lueTarget.Properties.DisplayMember = "DisplayName"
            lueTarget.Properties.ValueMember = "TargetName"
            lueTarget.Properties.DataSource = lTargets
            lueTarget.Properties.DropDownRows = lTargets.Count
            lcTitleDescription.Text = "Define rules to mark a specific behavior as a valid detection." & vbLf & "Avoid creating generic rules, to prevent overloading your security team's backlog with false-positive incidents."

        ElseIf ruleType = CustomRules.Enumerators.RuleTypes.EXCLUSION Then
            laName = "Exclusion"
            lcSeverity.Visible = False
            lueSeverity.Visible = False
            Dim lTargets As List(Of CustomRules.Models.Target) = New List(Of CustomRules.Models.Target) From {
                    New CustomRules.Models.Target() With {.TargetName = "process", .DisplayName = "Process"},
                    New CustomRules.Models.Target() With {.TargetName = "file", .DisplayName = "File"},
                    New CustomRules.Models.Target() With {.TargetName = "connection", .DisplayName = "Connection"}
                }
            lueTarget.Properties.DisplayMember = "DisplayName"
            lueTarget.Properties.ValueMember = "TargetName"
            lueTarget.Properties.DataSource = lTargets
            lueTarget.Properties.DropDownRows = lTargets.Count
            lcTitleDescription.Text = "Define rules to exclude specific behavior that may trigger false-positive alerts." & vbLf & "Avoid using generic rules, to prevent valid incidents from being generated."

        End If

        'Set title and default values
        If wizardType = FrmRuleEDR.WizardTypes.CreateRule Then
            lcTitle.Text = String.Format("Create {0} Rule", laName)
            lueTarget.EditValue = "process"
            lueState.EditValue = CustomRules.Enumerators.RuleStates.ENABLED
            lueSeverity.EditValue = CustomRules.Enumerators.IncidentSeverities.HIGH
        ElseIf wizardType = FrmRuleEDR.WizardTypes.EditRule Then
            lcTitle.Text = String.Format("Edit {0} Rule", laName)
        End If

        ' Runs after the target is set, because the blank row AddCriteria builds takes its field
        ' list from lueTarget.EditValue. In edit mode the target is still empty, so that row gets
        ' an empty field list until LoadRule replaces it.
        ClearCriteria()

        bLoadSettingsComplete = True

    End Sub

    ''' <summary>
    ''' Loads a stored rule by id and copies its values into the editors, then rebuilds the criteria
    ''' rows from the rule's criteriaList. The target must be set before AddCriteria runs, because
    ''' AddCriteria reads it to choose and look up the field.
    ''' </summary>
    Public Sub LoadRule(_ruleId As Integer)

        Try
            Functions.LogEvent("DEBUG-ALL: START ucRuleDetails.LoadRule", False)
            ' Cleared so that assigning lueTarget does not prompt or clear the rows, and so the
            ' relation handler does not swap editors while rows are rebuilt. The Finally block
            ' sets it back even when loading fails.
            bLoadSettingsComplete = False

            ruleId = _ruleId

            Select Case ruleType
                Case CustomRules.Enumerators.RuleTypes.DETECTION
                    Dim lDetection As CustomRules.CustomRule.Detection = Functions.LoadCustomDetectionRule(objHost, ruleId)

                    teName.EditValue = lDetection.name
                    teDescription.EditValue = lDetection.description
                    lueTarget.EditValue = lDetection.settings.target
                    lueState.EditValue = lDetection.settings.status
                    teTags.EditValue = lDetection.tags
                    lueSeverity.EditValue = lDetection.settings.severity

                    ' False skips the blank row, so the rows come only from the loaded rule. A
                    ' rule with an empty criteriaList therefore shows no rows.
                    ClearCriteria(False)

                    For Each obj In lDetection.settings.criteriaList
                        AddCriteria(obj)
                    Next

                ' Exclusion rules have no severity, so lueSeverity is not assigned in this branch.
                Case CustomRules.Enumerators.RuleTypes.EXCLUSION
                    Dim lExclusion As CustomRules.CustomRule.Exclusion = Functions.LoadCustomExclusionRule(objHost, ruleId)

                    teName.EditValue = lExclusion.name
                    teDescription.EditValue = lExclusion.description
                    lueTarget.EditValue = lExclusion.settings.target
                    lueState.EditValue = lExclusion.settings.status
                    teTags.EditValue = lExclusion.tags

                    ClearCriteria(False)

                    For Each criteria As CustomRules.Models.CriteriaList In lExclusion.settings.criteriaList
                        AddCriteria(criteria)
                    Next

            End Select


        Catch ex As Exception
            ' Errors are logged and reported, and the partly filled rule is cleared.
            Functions.LogEvent("DEBUG: Error in ucRuleDetails.LoadRule", False)
            Functions.LogEvent("DEBUG: " & ex.Message, False)
            ' Resets the id and the text editors and rebuilds a single blank row. An exception
            ' from AddCriteria also arrives here, because AddCriteria has no Catch of its own.
            ' Target, state and severity keep whatever value they had.
            ruleId = 0
            teName.EditValue = Nothing
            teDescription.EditValue = Nothing
            teTags.EditValue = Nothing
            ClearCriteria()
            DevExpress.XtraEditors.XtraMessageBox.Show(LF, "The rule could not be loaded.", "Ixrotix BridaTix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            bLoadSettingsComplete = True
            Functions.LogEvent("DEBUG-ALL: FINISH ucRuleDetails.LoadRule", False)
        End Try

    End Sub

    ''' <summary>
    ''' Builds one criteria row and adds it to lcCriteria and criteriaGroups. With no argument it
    ''' makes an empty row with a plain text value editor. With a stored criterion it preselects the
    ''' field and relation, and uses a TokenEdit for the "any" relation or a TextEdit holding the
    ''' first value otherwise.
    ''' </summary>
    Private Sub AddCriteria(Optional criteria As CustomRules.Models.CriteriaList = Nothing)

        Try
            ' The four field lists are rebuilt on every call. FieldName is the stored key matched
            ' against criteria.field, Validator marks how the value is checked, and the list used
            ' depends on the current target.
            Dim lTargets As List(Of CustomRules.Models.Criteria) = New List(Of CustomRules.Models.Criteria) From {
                New CustomRules.Models.Criteria() With {.FieldName = "Process.Name", .DisplayName = "Name", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "Process.Path", .DisplayName = "Path", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "Process.FullPathName", .DisplayName = "Full Path Name", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "Process.CommandLine", .DisplayName = "Command Line", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "Process.Parent.Name", .DisplayName = "Parent Name", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "Process.Parent.Path", .DisplayName = "Parent Path", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "Process.Parent.FullPathName", .DisplayName = "Parent Full Path Name", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "Process.Parent.CommandLine", .DisplayName = "Parent Command Line", .Validator = CustomRules.Enumerators.Validators.STRING}
            }

            Dim lFiles As List(Of CustomRules.Models.Criteria) = New List(Of CustomRules.Models.Criteria) From {
                New CustomRules.Models.Criteria() With {.FieldName = "File.Name", .DisplayName = "Name", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "File.Path", .DisplayName = "Path", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "File.FullPathName", .DisplayName = "Full Path Name", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "File.CreatedBy.Name", .DisplayName = "Creation Process Name", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "File.CreatedBy.Path", .DisplayName = "Creation Process Path", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "File.CreatedBy.FullPathName", .DisplayName = "Creation Process Full Path Name", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "File.CreatedBy.CommandLine", .DisplayName = "Creation Process Command Line", .Validator = CustomRules.Enumerators.Validators.STRING}
            }

            Dim lConnection As List(Of CustomRules.Models.Criteria) = New List(Of CustomRules.Models.Criteria) From {
                New CustomRules.Models.Criteria() With {.FieldName = "Connection.SourceIP", .DisplayName = "Source IP", .Validator = CustomRules.Enumerators.Validators.IPADDRESS},
                New CustomRules.Models.Criteria() With {.FieldName = "Connection.DestinationIP", .DisplayName = "Destination IP", .Validator = CustomRules.Enumerators.Validators.IPADDRESS},
                New CustomRules.Models.Criteria() With {.FieldName = "Connection.SourcePort", .DisplayName = "Source Port", .Validator = CustomRules.Enumerators.Validators.PORT},
                New CustomRules.Models.Criteria() With {.FieldName = "Connection.DestinationPort", .DisplayName = "Destination Port", .Validator = CustomRules.Enumerators.Validators.PORT},
                New CustomRules.Models.Criteria() With {.FieldName = "Connection.CreatedBy.Name", .DisplayName = "Creation Process Name", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "Connection.CreatedBy.Path", .DisplayName = "Creation Process Path", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "Connection.Process.Name", .DisplayName = "Creation Process Name", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "Connection.CreatedBy.FullPathName", .DisplayName = "Creation Process Full Path Name", .Validator = CustomRules.Enumerators.Validators.STRING},
                New CustomRules.Models.Criteria() With {.FieldName = "Connection.CreatedBy.CommandLine", .DisplayName = "Creation Process Command Line", .Validator = CustomRules.Enumerators.Validators.STRING}
            }

            Dim lRegistry As List(Of CustomRules.Models.Criteria) = New List(Of CustomRules.Models.Criteria) From {
                    New CustomRules.Models.Criteria() With {.FieldName = "Registry.Key", .DisplayName = "Key", .Validator = CustomRules.Enumerators.Validators.STRING},
                    New CustomRules.Models.Criteria() With {.FieldName = "Registry.Value", .DisplayName = "Value", .Validator = CustomRules.Enumerators.Validators.STRING},
                    New CustomRules.Models.Criteria() With {.FieldName = "Registry.CreatedBy.Name", .DisplayName = "Creation Process Name", .Validator = CustomRules.Enumerators.Validators.STRING},
                    New CustomRules.Models.Criteria() With {.FieldName = "Registry.CreatedBy.Path", .DisplayName = "Creation Process Path", .Validator = CustomRules.Enumerators.Validators.STRING},
                    New CustomRules.Models.Criteria() With {.FieldName = "Registry.CreatedBy.FullPathName", .DisplayName = "Creation Process Full Path Name", .Validator = CustomRules.Enumerators.Validators.STRING},
                    New CustomRules.Models.Criteria() With {.FieldName = "Registry.CreatedBy.CommandLine", .DisplayName = "Creation Process Command Line", .Validator = CustomRules.Enumerators.Validators.STRING}
                }

            ' RelationName is the stored key, and "any" ("Is one of") is the one relation that
            ' takes several values through a TokenEdit.
            Dim lRelations As List(Of CustomRules.Models.Relation) = New List(Of CustomRules.Models.Relation) From {
                    New CustomRules.Models.Relation() With {.RelationName = "is", .DisplayName = "Is"},
                    New CustomRules.Models.Relation() With {.RelationName = "contains", .DisplayName = "Contains"},
                    New CustomRules.Models.Relation() With {.RelationName = "any", .DisplayName = "Is one of"}
                }

            ' Paired with EndUpdate in the Finally block, so the layout stays unlocked even if
            ' building the row throws.
            lcCriteria.BeginUpdate()
            Dim g As New DevExpress.XtraLayout.LayoutControlGroup With {
                .GroupBordersVisible = False
            }
            ' The GUID name is unique per row. The delete button stores it in its Tag, and the
            ' relation handler compares parent group names against it.
            g.Name = Guid.NewGuid().ToString
            g.Padding = New DevExpress.XtraLayout.Utils.Padding(0)
            g.Spacing = New DevExpress.XtraLayout.Utils.Padding(0)
            g.Location = New Point(0, 0)
            g.TextVisible = False

            Dim cbeCriteria As New DevExpress.XtraEditors.ComboBoxEdit With {
                .Tag = "field",
                .MinimumSize = New Size(245, 22),
                .MaximumSize = New Size(245, 22),
                .Size = New Size(245, 22)
            }
            cbeCriteria.StyleController = lcCriteria

            With cbeCriteria
                .Properties.AllowFocused = False
                .Properties.Appearance.Font = Globals.defaultFont
                .Properties.AppearanceDropDown.Font = Globals.defaultFont
                .Properties.AppearanceFocused.Font = Globals.defaultFont
                ' The field and relation combos are select-only, so their values are always list
                ' items and never free text.
                .Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
                .Properties.Items.Clear()

                'Enumerate target array (Is responsible for setting fieldname to proper values)
                Select Case lueTarget.EditValue
                    Case "process"
                        .Properties.Items.AddRange(lTargets)
                    Case "file"
                        .Properties.Items.AddRange(lFiles)
                    Case "connection"
                        .Properties.Items.AddRange(lConnection)
                    Case "registry"
                        .Properties.Items.AddRange(lRegistry)
                    Case Else

                End Select

                .Properties.DropDownRows = .Properties.Items.Count

            End With

            Dim cbeRelation As New DevExpress.XtraEditors.ComboBoxEdit With {
            .Tag = "relation",
                .MinimumSize = New Size(120, 22),
                .MaximumSize = New Size(120, 22),
                .Size = New Size(120, 22)
            }
            cbeRelation.StyleController = lcCriteria

            With cbeRelation
                .Properties.AllowFocused = False
                .Properties.Appearance.Font = Globals.defaultFont
                .Properties.AppearanceDropDown.Font = Globals.defaultFont
                .Properties.AppearanceFocused.Font = Globals.defaultFont
                .Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor

                'Enumerate relation array
                .Properties.Items.Clear()
                .Properties.Items.AddRange(lRelations)
                .Properties.DropDownRows = .Properties.Items.Count

            End With

            ' Added before the relation is preselected below. That selection fires the handler,
            ' but during LoadRule the flag is False, so the handler does nothing and the editor
            ' built here stays.
            AddHandler cbeRelation.SelectedIndexChanged, AddressOf cbeRelation_SelectedIndexChanged

            Dim criteriaValue As New Object

            ' Example: a stored criterion with relation "any" and value list {"a","b"} gets a
            ' TokenEdit showing both tokens, while relation "is" with {"x"} gets a TextEdit with
            ' "x". If the stored field or relation is not in the lists, the Find result is Nothing
            ' and the ToString call throws, which LoadRule catches.
            If Not IsNothing(criteria) Then

                'Lookup index
                Dim fieldItem As Object = Nothing
                Select Case lueTarget.EditValue
                    Case "process"
                        fieldItem = lTargets.Find(Function(t) t.FieldName = criteria.field)
                    Case "file"
                        fieldItem = lFiles.Find(Function(t) t.FieldName = criteria.field)
                    Case "connection"
                        fieldItem = lConnection.Find(Function(t) t.FieldName = criteria.field)
                    Case "registry"
                        fieldItem = lRegistry.Find(Function(t) t.FieldName = criteria.field)
                    Case Else

                End Select

                Dim relationItem As Object = lRelations.Find(Function(t) t.RelationName = criteria.relation)

                'Set main
                cbeCriteria.EditValue = fieldItem.ToString()
                cbeCriteria.SelectedItem = fieldItem
                cbeRelation.EditValue = relationItem.ToString()
                cbeRelation.SelectedItem = relationItem

                ' Relation "any" gets a TokenEdit that returns its tokens as a list, can grow to
                ' two lines (44 pixels) and commits a token on Enter through tokenEdit_KeyDown.
                If relationItem.RelationName = "any" Then
                    'Token Edit

                    Dim tedValue As New DevExpress.XtraEditors.TokenEdit With {
                        .Tag = "value",
                        .MinimumSize = New Size(310, 22),
                        .MaximumSize = New Size(310, 44),
                        .Size = New Size(310, 22)
                    }
                    tedValue.StyleController = lcCriteria

                    Dim enterKey As Char = Convert.ToChar(Keys.Enter)

                    With tedValue
                        .Properties.AutoHeightMode = DevExpress.XtraEditors.TokenEditAutoHeightMode.SingleLine
                        .Properties.EditMode = DevExpress.XtraEditors.TokenEditMode.MultiSelect
                        .Properties.EditValueType = DevExpress.XtraEditors.TokenEditValueType.List
                        .Properties.EditValueSeparatorChar = ""
                        .Properties.Appearance.Font = Globals.defaultFont
                        .Properties.AppearanceFocused.Font = Globals.defaultFont
                        .Properties.Appearance.Options.UseFont = True
                        .Properties.AppearanceFocused.Options.UseFont = True
                        .Properties.ShowDropDown = False
                        .Properties.MinRowCount = 2
                        .Properties.MaxExpandLines = 2
                        AddHandler .KeyDown, AddressOf tokenEdit_KeyDown
                        AddHandler .ValidateToken, AddressOf tokenEdit_ValidateToken

                        .Properties.BeginUpdate()

                        ' Assigned inside BeginUpdate/EndUpdate on the properties, so the whole
                        ' stored value list is loaded as tokens in one step.
                        .EditValue = criteria.value

                        .Properties.EndUpdate()

                    End With
                    criteriaValue = tedValue
                Else
                    'Text Edit
                    Dim tedValue As New DevExpress.XtraEditors.TextEdit With {
                        .Tag = "value",
                        .MinimumSize = New Size(310, 22),
                        .MaximumSize = New Size(310, 22),
                        .Size = New Size(310, 22)
                    }
                    tedValue.StyleController = lcCriteria

                    With tedValue
                        .Properties.Appearance.Font = Globals.defaultFont
                        .Properties.AppearanceFocused.Font = Globals.defaultFont
                        ' Single-value relations keep only the first element of the stored value
                        ' list.
                        .EditValue = criteria.value(0)
                    End With
                    criteriaValue = tedValue
                End If
            Else
                'Base Edit
                Dim tedValue As New DevExpress.XtraEditors.TextEdit With {
                    .Tag = "value",
                    .MinimumSize = New Size(310, 22),
                    .MaximumSize = New Size(310, 22),
                    .Size = New Size(310, 22)
                }
                tedValue.StyleController = lcCriteria

                With tedValue
                    .Properties.Appearance.Font = Globals.defaultFont
                    .Properties.AppearanceFocused.Font = Globals.defaultFont
                End With

                criteriaValue = tedValue
            End If

            Dim btnDelete As New PictureBox With {
                .Cursor = Cursors.Hand,
                .Name = "btnDeleteCriteria",
                .Tag = g.Name,
                .Image = My.Resources.icon_delete,
                .MinimumSize = New Size(25, 22),
                .MaximumSize = New Size(25, 22),
                .Size = New Size(25, 22),
                .SizeMode = PictureBoxSizeMode.CenterImage,
                .TabStop = False
            }

            AddHandler btnDelete.Click, AddressOf btnCriteriaDelete_Click

            ' Four items are added to the group, tagged "field", "relation" and "value" plus the
            ' delete item. The relation handler finds the value editor through the "value" tag.
            Dim lciCriteria As DevExpress.XtraLayout.LayoutControlItem = g.AddItem()
            lciCriteria.Tag = "field"
            lciCriteria.AppearanceItemCaption.Font = Globals.defaultFont
            lciCriteria.AppearanceItemCaption.Options.UseFont = True
            lciCriteria.TextSize = New Size(0, 0)
            lciCriteria.TextVisible = False
            lciCriteria.TextLocation = DevExpress.Utils.Locations.Left
            lciCriteria.Control = cbeCriteria
            lciCriteria.BestFitWeight = 40

            Dim lciRelation As DevExpress.XtraLayout.LayoutControlItem = g.AddItem()
            lciRelation.Tag = "relation"
            lciRelation.AppearanceItemCaption.Font = Globals.defaultFont
            lciRelation.AppearanceItemCaption.Options.UseFont = True
            lciRelation.TextVisible = False
            lciRelation.TextLocation = DevExpress.Utils.Locations.Left
            lciRelation.Control = cbeRelation
            lciRelation.BestFitWeight = 10


            Dim lciValue As DevExpress.XtraLayout.LayoutControlItem = g.AddItem()
            lciValue.Tag = "value"
            lciValue.AppearanceItemCaption.Font = Globals.defaultFont
            lciValue.AppearanceItemCaption.Options.UseFont = True
            lciValue.TextVisible = False
            lciValue.TextLocation = DevExpress.Utils.Locations.Left
            lciValue.Control = criteriaValue
            lciValue.BestFitWeight = 25
            lciValue.Size = New Size(328, 26)

            Dim lciDelete As DevExpress.XtraLayout.LayoutControlItem = g.AddItem()
            lciDelete.Control = btnDelete
            lciDelete.ImageAlignment = ContentAlignment.MiddleCenter
            lciDelete.ControlMaxSize = New Size(25, 22)
            lciDelete.ControlMinSize = New Size(25, 22)
            lciDelete.MaxSize = New Size(29, 26)
            lciDelete.MinSize = New Size(29, 26)
            lciDelete.Size = New Size(29, 26)
            lciDelete.TextSize = New Size(0, 0)
            lciDelete.TextVisible = False

            ' Each Move places the next item to the right of the previous one, so the group lays
            ' out as one row: field, relation, value, delete.
            lciRelation.Move(lciCriteria, DevExpress.XtraLayout.Utils.InsertType.Right)
            lciValue.Move(lciRelation, DevExpress.XtraLayout.Utils.InsertType.Right)
            lciDelete.Move(lciValue, DevExpress.XtraLayout.Utils.InsertType.Right)

            lcCriteria.Root.Add(g)

            ' Moves the add-criteria layout item onto the top side of the new group, so it is
            ' repositioned every time a row is added.
            lciAddCriteria.Move(g, DevExpress.XtraLayout.Utils.InsertType.Top)

            criteriaGroups.Add(g)

        Finally
            lcCriteria.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Disposes every row's layout items and controls, removes each group from its parent and
    ''' empties criteriaGroups. It then adds one blank row unless told not to. Errors are only
    ''' logged, and EndUpdate runs in all cases.
    ''' </summary>
    Private Sub ClearCriteria(Optional addEmptyCriteria As Boolean = True)

        Try
            lcCriteria.BeginUpdate()

            ' Both loops run backwards because items are disposed while they are being indexed.
            For i = criteriaGroups.Count - 1 To 0 Step -1
                With criteriaGroups.Item(i)
                    For j = .Items.Count - 1 To 0 Step -1
                        With CType(.Item(j), DevExpress.XtraLayout.LayoutControlItem)
                            Dim itm = .Control
                            .Dispose()
                            itm.Dispose()
                        End With
                    Next
                    .Parent.Remove(criteriaGroups.Item(i))
                    .Clear()
                End With
            Next
            criteriaGroups.Clear()
            If addEmptyCriteria Then
                AddCriteria()
            End If

        Catch ex As Exception
            Functions.LogEvent("DEBUG: Error in ucRuleDetails.ClearCriteria", False)
            Functions.LogEvent("DEBUG: " & ex.Message, False)
        Finally
            lcCriteria.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the BackgroundWorker thread. It reads teName through Invoke, counts other rules with
    ''' the same name in the database, and sets or clears teName's error text back on the UI thread.
    ''' </summary>
    Private Sub ValidateRuleName()

        Dim params As New List(Of LabTech.Interfaces.IQueryParameter) From {
            New LabTech.Interfaces.QueryParameter With {
                .Name = "@ruleId",
                .Data = CStr(ruleId)
            },
            New LabTech.Interfaces.QueryParameter With {
                .Name = "@ruleName",
                .Data = CStr(Me.Invoke(New Func(Of Object)(Function() teName.EditValue)))
            }
        }

        ' Counts rows with the same name but a different ruleId, so an edited rule does not
        ' collide with itself. Example: a count of 1 converts to True and shows the error, while 0
        ' converts to False and clears it.
        Dim bExists As Boolean = Convert.ToBoolean(CInt(Database.getSQLValue(objHost, "SELECT COUNT(ruleId) FROM `plugin_ixrotix_gz_rules_edr` WHERE `name` = @ruleName AND `ruleId` != @ruleId", params)))

        ' ErrorText is set through Invoke because the control belongs to the UI thread.
        Me.Invoke(New MethodInvoker(Sub()
                                        If bExists Then
                                            teName.Properties.BeginUpdate()
                                            teName.ErrorText = "A rule with this name already exists."
                                            teName.Properties.EndUpdate()
                                        Else
                                            teName.Properties.BeginUpdate()
                                            teName.ErrorText = Nothing
                                            teName.Properties.EndUpdate()
                                        End If
                                    End Sub))

    End Sub

#End Region

#Region "Control Events"
    Private Sub sbAddCriteria_Click(sender As Object, e As EventArgs) Handles sbAddCriteria.Click
        AddCriteria()
    End Sub

    ''' <summary>
    ''' Fires before the target value changes. After loading is complete it asks for confirmation,
    ''' and answering No cancels the change so the existing criteria stay.
    ''' </summary>
    Private Sub cbeTarget_SelectedIndexChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles lueTarget.EditValueChanging
        If bLoadSettingsComplete Then
            If DevExpress.XtraEditors.XtraMessageBox.Show(LF, "Changing the Target will remove all existing criteria." & vbNewLine & vbNewLine & "Would you like to proceed?", "Confirmation", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' After a confirmed target change, rebuilds the rows as a single blank row whose field list
    ''' matches the new target. During loading it does nothing.
    ''' </summary>
    Private Sub cbeTarget_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lueTarget.EditValueChanged
        If bLoadSettingsComplete Then
            ClearCriteria()
        End If
    End Sub

    ''' <summary>
    ''' Swaps the row's value editor when the relation changes between "any" and any other relation.
    ''' The old editor is disposed and the new one starts empty, so the typed value is not carried
    ''' over.
    ''' </summary>
    Private Sub cbeRelation_SelectedIndexChanged(Sender As DevExpress.XtraEditors.ComboBoxEdit, e As EventArgs)

        If bLoadSettingsComplete Then

            Dim ctlValue As DevExpress.XtraLayout.LayoutControlItem = Nothing

            Dim relation As CustomRules.Models.Relation = TryCast(Sender.SelectedItem, CustomRules.Models.Relation)
            ' The sender's layout item has the row group as its parent, and that group's GUID name
            ' picks the matching group out of criteriaGroups.
            Dim groupName = DirectCast(lcCriteria.GetItemByControl(Sender).Parent, DevExpress.XtraLayout.BaseLayoutItem).Name

            For Each gItem As DevExpress.XtraLayout.LayoutControlGroup In criteriaGroups
                If gItem.Name = groupName Then
                    For Each ctl As DevExpress.XtraLayout.LayoutControlItem In gItem.Items
                        If ctl.Tag = "value" Then
                            ctlValue = ctl
                        End If
                    Next
                End If
            Next

            Dim noNode = ctlValue.Control
            Dim nodeType As Type = noNode.GetType()

            ' Exact type checks: a TextEdit changes only when "any" is picked, and a TokenEdit
            ' changes only when something else is picked. Switching between "is" and "contains"
            ' keeps the current editor and its text.
            If nodeType = GetType(DevExpress.XtraEditors.TextEdit) Then

                If relation.RelationName = "any" Then

                    Dim tedValue As New DevExpress.XtraEditors.TokenEdit With {
                        .Tag = "value",
                        .MinimumSize = New Size(310, 22),
                        .MaximumSize = New Size(310, 44),
                        .Size = New Size(310, 22)
                    }
                    tedValue.StyleController = lcCriteria

                    Dim enterKey As Char = Convert.ToChar(Keys.Enter)

                    With tedValue
                        .Properties.AutoHeightMode = DevExpress.XtraEditors.TokenEditAutoHeightMode.SingleLine
                        .Properties.EditMode = DevExpress.XtraEditors.TokenEditMode.MultiSelect
                        .Properties.EditValueType = DevExpress.XtraEditors.TokenEditValueType.List
                        .Properties.EditValueSeparatorChar = ""
                        .Properties.Appearance.Font = Globals.defaultFont
                        .Properties.AppearanceFocused.Font = Globals.defaultFont
                        .Properties.Appearance.Options.UseFont = True
                        .Properties.AppearanceFocused.Options.UseFont = True
                        .Properties.ShowDropDown = False
                        .Properties.MinRowCount = 2
                        .Properties.MaxExpandLines = 2
                        AddHandler .KeyDown, AddressOf tokenEdit_KeyDown
                        AddHandler .ValidateToken, AddressOf tokenEdit_ValidateToken
                    End With

                    ' The new editor is attached to the layout item before the old one is
                    ' disposed, inside one layout update.
                    lcCriteria.BeginUpdate()
                    ctlValue.Control = tedValue
                    noNode.Dispose()
                    lcCriteria.EndUpdate()

                End If

            ElseIf nodeType = GetType(DevExpress.XtraEditors.TokenEdit) Then

                If relation.RelationName <> "any" Then

                    Dim tedValue As New DevExpress.XtraEditors.TextEdit With {
                        .Tag = "value",
                        .MinimumSize = New Size(310, 22),
                        .MaximumSize = New Size(310, 22),
                        .Size = New Size(310, 22)
                    }
                    tedValue.StyleController = lcCriteria

                    With tedValue
                        .Properties.Appearance.Font = Globals.defaultFont
                        .Properties.AppearanceFocused.Font = Globals.defaultFont
                    End With

                    lcCriteria.BeginUpdate()
                    ctlValue.Control = tedValue
                    noNode.Dispose()
                    lcCriteria.EndUpdate()

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Deletes the row whose group name matches the button's Tag, disposing its items and controls,
    ''' but only when more than one row exists. A row count of 1 or less shows a message instead, so
    ''' at least one row remains.
    ''' </summary>
    Private Sub btnCriteriaDelete_Click(sender As Object, e As EventArgs)

        Try
            lcCriteria.BeginUpdate()
            If criteriaGroups.Count > 1 Then
                For Each objGroup As DevExpress.XtraLayout.LayoutControlGroup In criteriaGroups
                    If objGroup.Name = sender.tag Then
                        For i = objGroup.Items.Count - 1 To 0 Step -1
                            Dim eItem = TryCast(objGroup.Item(i), DevExpress.XtraLayout.LayoutControlItem)
                            Dim itm = eItem.Control
                            eItem.Dispose()
                            itm.Dispose()
                        Next
                        objGroup.Parent.Remove(objGroup)
                        objGroup.Clear()
                        criteriaGroups.Remove(objGroup)
                        ' Leaves the loop right after removing the group from criteriaGroups,
                        ' since continuing a For Each over a list that was just changed would
                        ' throw.
                        Exit For
                    End If
                Next
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(LF, "There must be at least one Criteria", "Ixrotix BridaTix", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

        Catch ex As Exception
            Functions.LogEvent("DEBUG: Error in ucRuleDetails.btnCriteriaDelete_Click", False)
            Functions.LogEvent("DEBUG: " & ex.Message, False)
        Finally
            lcCriteria.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Shared by teTags and every "any" TokenEdit. It trims the typed text and accepts it only if
    ''' something is left: "  abc " becomes the token "abc", while "   " is rejected.
    ''' </summary>
    Private Sub tokenEdit_ValidateToken(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.TokenEditValidateTokenEventArgs) Handles teTags.ValidateToken

        'Remove Whitespaces
        e.Description = e.Description.Trim()
        If Not e.Description.Length < 1 Then
            e.IsValid = True
        Else
            e.IsValid = False
        End If

    End Sub
    ''' <summary>
    ''' Enter commits the typed text as a token. It closes the text editor, validates, reopens the
    ''' editor for the next entry, and suppresses the key so it goes no further.
    ''' </summary>
    Private Sub tokenEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles teTags.KeyDown
        If e.KeyCode = Keys.Enter Then
            sender.CloseTextEditor(True)
            sender.DoValidate()
            sender.ActivateTextEditor()
            e.Handled = True
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Paints a light-blue rectangle over each tag token's text area. The brush is disposed after
    ''' each draw.
    ''' </summary>
    Private Sub tokenEdit_CustomDrawTokenText(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.TokenEditCustomDrawTokenTextEventArgs) Handles teTags.CustomDrawTokenText
        Dim brush As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(203, 235, 249))

        e.Graphics.FillRectangle(brush, e.Info.DescriptionBounds)
        brush.Dispose()
    End Sub

    ''' <summary>
    ''' Forcing validation on every edit makes teName_Validating run as the user types, so the
    ''' duplicate-name check follows the current text.
    ''' </summary>
    Private Sub teName_EditValueChanged(sender As Object, e As EventArgs) Handles teName.EditValueChanged
        teName.DoValidate()
    End Sub

    Private Sub teName_Validating(sender As Object, e As CancelEventArgs) Handles teName.Validating
        Try
            If Not bLoadSettingsComplete Then Exit Sub

            ' A new check starts only when none is running. A change made while a check is running
            ' is not checked again until the next edit.
            If Not BW.IsBusy() Then
                BW.RunWorkerAsync("ValidateRuleName")
            End If

        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False)
        End Try

    End Sub

#End Region

#Region "Background Worker"
    ''' <summary>
    ''' Dispatches on the string argument; "ValidateRuleName" is the only one handled. The argument
    ''' is echoed in e.Result, and exceptions are logged here, so a failed name check leaves
    ''' teName's error text unchanged.
    ''' </summary>
    Private Sub BW_DoWork(sender As System.Object, e As DoWorkEventArgs) Handles BW.DoWork

        Try
            Functions.LogEvent("DEBUG-ALL: START ucRuleDetails.BW_DoWork", False)
            Dim argt As String = DirectCast(e.Argument, String)

            e.Result = argt

            Select Case argt
                Case "ValidateRuleName"
                    ValidateRuleName()

            End Select

        Catch ex As Exception
            Functions.LogEvent("DEBUG: Error in ucRuleDetails.BW_DoWork", False)
            Functions.LogEvent("DEBUG: " & ex.Message, False)
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH ucRuleDetails.BW_DoWork", False)
        End Try

    End Sub

#End Region

End Class
