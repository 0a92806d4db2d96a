' A user control lists rules of one type, detection or exclusion, in a master-detail grid, with
' each rule's enabled client mappings as child rows. Changing the rule-type page starts the
' background worker with "LoadRules". The worker marshals back to the UI thread, covers the grid
' with an overlay and runs LoadRules, which queries through the host and rebinds the grid. The
' Load event sets a flag so page changes before the control has loaded start nothing. The grid's
' selection handler keeps at most one row selected.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid

Public Class ucRulesEDR
    'API Settings
    Private Property _ACCESSURL As String
    Private Property _APIKEY As String

    ''' <summary>
    ''' Stays False until the Load event, so page-change events raised while the control is being
    ''' built do not start a load.
    ''' </summary>
    Private bLoadSettingsComplete As Boolean = False
    Property RuleType As CustomRules.Enumerators.RuleTypes = CustomRules.Enumerators.RuleTypes.DETECTION

    Private objHost As LabTech.Interfaces.IControlCenter6
    Private changeList As New ArrayList

    Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter, accessURL As String, apiKey As String, ByRef _changeList As ArrayList)
        InitializeComponent()
        objHost = host
        _ACCESSURL = accessURL
        _APIKEY = apiKey
    End Sub

    Sub ucRulesEDR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        bLoadSettingsComplete = True
    End Sub

    Public Sub LoadRules()
        Try
            Functions.LogEvent("DEBUG-ALL: START ucRulesEDR.LoadRules")

            ' A page whose name matches neither case leaves RuleType unchanged, so the previous
            ' type is queried.
            Select Case rcRuleTypes.SelectedPage.Name
                Case rpDetection.Name : RuleType = CustomRules.Enumerators.RuleTypes.DETECTION
                Case rpExclusion.Name : RuleType = CustomRules.Enumerators.RuleTypes.EXCLUSION
            End Select

            Dim ds As New DataSet

            ' Both queries share this one parameter list.
            Dim listParam As New List(Of LabTech.Interfaces.IQueryParameter) From {
                New LabTech.Interfaces.QueryParameter With {.Name = "@ruleType", .Data = RuleType}
            }

            ' STATUS 1 is shown as 'Active', and any other value as 'Inactive'.
            Dim pQRules As New LabTech.Interfaces.ParameterizedQuery With {
                .Query = "SELECT ruleId, If(STATUS = 1, 'Active', 'Inactive') AS `status`, name, dateModified FROM `plugin_ixrotix_gz_rules_edr` WHERE type = @ruleType",
                .Parameters = listParam
            }

            ' The join to the rules table filters mappings by rule type, and the join to clients
            ' supplies the name; with LEFT JOIN, a mapping whose client is missing yields a null
            ' clientName.
            Dim pQRuleMappings As New LabTech.Interfaces.ParameterizedQuery With {
                .Query = "SELECT ruleId, c.`Name` as clientName FROM `plugin_ixrotix_gz_rules_edr_mappings` crm " +
                            "LEFT JOIN `plugin_ixrotix_gz_rules_edr` cr USING (`ruleId`) " +
                            "LEFT JOIN `clients` c USING (`clientId`) " +
                            "WHERE crm.enabled = 1 AND cr.`type` = @ruleType",
                .Parameters = listParam
            }

            ' Copy gives tables that belong to no DataSet; a table that already belongs to one
            ' cannot be added to ds.
            Dim dtRules As DataTable = objHost.ParameterizedQuery(pQRules).Tables(0).Copy
            Dim dtRuleMappings As DataTable = objHost.ParameterizedQuery(pQRuleMappings).Tables(0).Copy

            'configure relationship
            Dim drRules As DataColumn = dtRules.Columns("ruleId")
            Dim drRuleMappings As DataColumn = dtRuleMappings.Columns("ruleId")

            'add master table
            dtRules.TableName = "Rules"
            dtRuleMappings.TableName = "RuleMappings"
            ds.Tables.AddRange(New DataTable() {dtRules, dtRuleMappings})
            ' The relation lets the grid show mappings under each rule; it also needs unique
            ' ruleId values in Rules and a parent for every mapping, else Add throws and the grid
            ' keeps its old data.
            ds.Relations.Add("RuleMappings", drRules, drRuleMappings)


            ' BeginUpdate and EndUpdate make the rebind and column fit a single repaint.
            GC_Rules_EDR.BeginUpdate()
            GC_Rules_EDR.DataSource = ds.Tables("Rules")
            GV_Rules_EDR.BestFitColumns()
            GC_Rules_EDR.EndUpdate()
            GC_Rules_EDR.ForceInitialize()

        Catch ex As Exception
            ' Errors are only logged, so the grid keeps showing whatever it held before.
            Functions.LogEvent("DEBUG: Exception in ucRulesEDR.LoadRules")
            Functions.LogEvent("DEBUG: " & ex.Message)
            Exit Sub
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH ucRulesEDR.LoadRules")
        End Try
    End Sub

    Private Sub BW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        Try
            Functions.LogEvent("DEBUG-ALL: START ucRulesEDR.BW_DoWork")

            Dim strRequestType As String = e.Argument
            ' The request name is passed on as the result so the completed handler receives it.
            e.Result = strRequestType

            ' Only requests other than LoadRules show the wait form; LoadRules uses an overlay on
            ' the grid instead.
            If Not strRequestType = "LoadRules" Then
                If Not SSM.IsSplashFormVisible Then
                    SSM.ShowWaitForm()
                End If
            End If

            Select Case strRequestType
                Case "LoadRules"
                    Dim LoadDTAppearance As New DevExpress.XtraSplashScreen.OverlayWindowOptions(True, True, Color.White, Nothing, 0.39215686274509803, Nothing, Nothing, "Basic", Nothing, Nothing, Nothing, DevExpress.XtraSplashScreen.WaitAnimationType.Line, Nothing, Nothing, Nothing, Nothing)

                    ' Invoke runs the lambda synchronously on the UI thread, because LoadRules
                    ' touches grid controls; the worker waits until it returns. LoadRules catches
                    ' its own errors, so the overlay is always closed.
                    Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub()
                                                                         Dim LoadForm = DevExpress.XtraSplashScreen.SplashScreenManager.ShowOverlayForm(GC_Rules_EDR, LoadDTAppearance)

                                                                         LoadRules()

                                                                         LoadForm.Close()
                                                                     End Sub))

                    System.Threading.Thread.Sleep(250)

            End Select
        Catch ex As Exception
            Functions.LogEvent("DEBUG: Error in ucRulesEDR.BW_DoWork")
            Functions.LogEvent("DEBUG: " & ex.Message)
            MsgBox(ex.Message)
            Exit Sub
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH ucRulesEDR.BW_DoWork")
        End Try
    End Sub

    Private Sub BW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        Try
            Functions.LogEvent("DEBUG-ALL: START ucRulesEDR.BW_RunWorkerCompleted")

            Dim strRequestType As String = e.Result

            'close window
            If SSM.IsSplashFormVisible Then
                SSM.CloseWaitForm()
            End If

        Catch ex As Exception
            Functions.LogEvent("DEBUG: Error in ucRulesEDR.BW_RunWorkerCompleted")
            Functions.LogEvent("DEBUG: " & ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            Exit Sub
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH ucRulesEDR.BW_RunWorkerCompleted")
        End Try
    End Sub

    Private Sub rcRuleTypes_SelectedPageChanged(sender As Object, e As EventArgs) Handles rcRuleTypes.SelectedPageChanged
        If bLoadSettingsComplete Then
            ' A page change while the worker is busy starts no new load.
            If Not BW.IsBusy Then BW.RunWorkerAsync("LoadRules")
        End If
    End Sub

    Private Sub GV_Rules_EDR_CustomDrawColumnHeader(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.ColumnHeaderCustomDrawEventArgs) Handles GV_Rules_EDR.CustomDrawColumnHeader
        If Not e.Column Is Nothing Then
            ' This blanks the header text of the grid's built-in checkbox selector column.
            If e.Column.Name = "DX$CheckboxSelectorColumn" Then
                CType(e.Info, DevExpress.Utils.Drawing.HeaderObjectInfoArgs).Caption = ""
            End If
        End If
    End Sub

    Private Sub GV_Rules_EDR_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GV_Rules_EDR.SelectionChanged
        Dim oGrid As GridView = TryCast(sender, GridView)
        ' Forces single selection. For example, if row 2 is selected and row 5 is added, two rows
        ' are selected, so the selection is cleared and only row 5 is selected again.
        If e.Action = ComponentModel.CollectionChangeAction.Add Then
            If oGrid.GetSelectedRows().Length > 1 Then
                oGrid.ClearSelection()
                ' ControllerRow is already a row handle and is passed straight to SelectRow.
                oGrid.SelectRow(e.ControllerRow)
            End If
        End If
    End Sub

End Class
