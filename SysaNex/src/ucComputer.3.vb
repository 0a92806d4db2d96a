' Fills one computer's detail panel and handles its toolbar actions. Two loaders fill the same
' labels: one reads a stored row from the plugin_ixrotix_gz_computers_gzdetails table, the other
' calls BridaTix_API.getManagedEndpointDetails live. Both first require the client's mapped GZ
' company ID to have at least 5 characters, and both use OS to choose the module labels. The Load
' handler reads _APIKEY and _ACCESSURL before its ShowTab call, and the API loader and both
' dialogs use those fields. Toolbar clicks pass a named job ("installGZ", "uninstallGZ",
' "createScanTask", "saveSettings") to the background worker BW, which starts only when it is not
' already busy.
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraNavBar.ViewInfo
Imports DevExpress.XtraTab.ViewInfo
Imports DevExpress.XtraTab
Imports LabTech.Interfaces
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports Newtonsoft.Json.Linq

Partial Public Class ucComputer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shows the stored detail row for endpointId. If the company ID is shorter than 5 characters
    ''' it returns and leaves the panel and load message unchanged. If no row is found it hides the
    ''' panel, and if a row has apiError set to True it hides the panel and stops. Each row
    ''' overwrites the same labels, so if several rows are returned the last one processed is what
    ''' remains on screen.
    ''' </summary>
    Private Sub loadComputerDetails()
        Try
            Dim tmpGZCustomerId As String = Functions._getGZCompanyIDByCWAClientID(Me.objHost, ClientID)
            ' Exits before the query runs, so for example a 4-character ID such as "1234" leaves
            ' every label exactly as it was.
            If tmpGZCustomerId.Length < 5 Then
                Exit Sub
            End If

            Dim v_query As New ParameterizedQuery3()
            Dim v_query_parameters = New List(Of IQueryParameter)()

            ' The endpoint ID is bound as a parameter and not concatenated into the SQL text, so
            ' it is always sent as data.
            v_query_parameters.Add(New QueryParameter() With {.Name = "@endpointId", .Data = endpointId})

            v_query.Query = "SELECT * FROM `plugin_ixrotix_gz_computers_gzdetails` WHERE `endpointId` = @endpointId"
            v_query.Parameters = v_query_parameters

            Dim ds As DataSet = Me.objHost.ParameterizedQuery(v_query)


            ' The load message stays visible in this case, because the line that hides it is
            ' reached only when at least one row exists.
            If ds.Tables.Item(0).Rows.Count = 0 Then
                Me.pnl_ComputerDetails.Visible = False
                Exit Sub
            End If
            Me.lbl_LoadMessage.Visible = False
            For Each row As DataRow In ds.Tables(0).Rows()

                ' Equals(True) matches only a boxed Boolean True. A value of any other type, such
                ' as an integer 1 or DBNull, compares unequal and falls through to the Else
                ' branch, which displays the row.
                If row.Item("apiError").Equals(True) Then
                    Me.pnl_ComputerDetails.Visible = False
                    Exit Sub
                Else
                    Me.pnl_ComputerDetails.Visible = True
                    Me.lbl_productVersion.Text = row.Item("productVersion")
                    Me.lbl_engineVersion.Text = row.Item("engineVersion")
                    Me.lbl_PolicyName.Text = row.Item("policyName")
                    Me.lbl_LastUpdated.Text = "Data last updated " & row.Item("lastUpdated")
                    ' IIf evaluates both strings and returns an Object. Only an exact boxed False
                    ' counts as current, so any other stored value, including DBNull, shows "Out
                    ' of Date".
                    Me.lbl_signatureCurrent.Text = IIf(row.Item("signatureOutdated").Equals(False), "Current", "Out of Date")
                    Me.lbl_malwareDetected.Text = IIf(row.Item("malwareDetection").Equals(False), "No Detections", "Malware Detected")
                    Me.lbl_malwareInfected.Text = IIf(row.Item("malwareInfected").Equals(False), "No Infections", "Infection Detected")
                    Me.lbl_lastSeen.Text = row.Item("lastSeen")

                    ' OS decides how many of the nine name labels are shown: nine for Windows,
                    ' five for macOS and one for Linux. An OS value not listed here leaves the
                    ' module labels as they were.
                    Select Case OS
                        Case Globals.OSType.WINDOWS

                            Me.lblModule1.Visible = True
                            Me.lblModule2.Visible = True
                            Me.lblModule3.Visible = True
                            Me.lblModule4.Visible = True
                            Me.lblModule5.Visible = True
                            Me.lblModule6.Visible = True
                            Me.lblModule7.Visible = True
                            Me.lblModule8.Visible = True
                            Me.lblModule9.Visible = True

                            Me.lblModule1.Text = "Advanced Threat Control"
                            Me.lblModule2.Text = "Antimalware"
                            Me.lblModule3.Text = "Content Control"
                            Me.lblModule4.Text = "Device Control"
                            Me.lblModule5.Text = "Endpoint Detection and Response"
                            Me.lblModule6.Text = "Encryption"
                            Me.lblModule7.Text = "Firewall"
                            Me.lblModule8.Text = "Network Attack Defense"
                            Me.lblModule9.Text = "Power User"

                            Me.lblModule1State.Text = IIf(row.Item("advancedThreatControl").Equals(True), "Enabled", "Disabled")
                            Me.lblModule2State.Text = IIf(row.Item("antimalware").Equals(True), "Enabled", "Disabled")
                            Me.lblModule3State.Text = IIf(row.Item("contentControl").Equals(True), "Enabled", "Disabled")
                            Me.lblModule4State.Text = IIf(row.Item("deviceControl").Equals(True), "Enabled", "Disabled")
                            Me.lblModule5State.Text = IIf(row.Item("edrSensor").Equals(True), "Enabled", "Disabled")
                            Me.lblModule6State.Text = IIf(row.Item("encryption").Equals(True), "Enabled", "Disabled")
                            Me.lblModule7State.Text = IIf(row.Item("firewall").Equals(True), "Enabled", "Disabled")
                            Me.lblModule8State.Text = IIf(row.Item("networkAttackDefense").Equals(True), "Enabled", "Disabled")
                            Me.lblModule9State.Text = IIf(row.Item("powerUser").Equals(True), "Enabled", "Disabled")

                        ' The macOS order differs from Windows: slot 1 is Antimalware and slot 2
                        ' is Advanced Threat Control. Each slot's name and state are changed
                        ' together, so they stay paired. Slots 6 to 9 are hidden but still get
                        ' fixed texts.
                        Case Globals.OSType.MACOS

                            Me.lblModule1.Visible = True
                            Me.lblModule2.Visible = True
                            Me.lblModule3.Visible = True
                            Me.lblModule4.Visible = True
                            Me.lblModule5.Visible = True
                            Me.lblModule6.Visible = False
                            Me.lblModule7.Visible = False
                            Me.lblModule8.Visible = False
                            Me.lblModule9.Visible = False

                            Me.lblModule1.Text = "Antimalware"
                            Me.lblModule2.Text = "Advanced Threat Control"
                            Me.lblModule3.Text = "Content Control"
                            Me.lblModule4.Text = "Device Control"
                            Me.lblModule5.Text = "Encryption"
                            Me.lblModule6.Text = "Module 6"
                            Me.lblModule7.Text = "Module 7"
                            Me.lblModule8.Text = "Module 8"
                            Me.lblModule9.Text = "Module 9"

                            Me.lblModule1State.Text = IIf(row.Item("antimalware").Equals(True), "Enabled", "Disabled")
                            Me.lblModule2State.Text = IIf(row.Item("advancedThreatControl").Equals(True), "Enabled", "Disabled")
                            Me.lblModule3State.Text = IIf(row.Item("contentControl").Equals(True), "Enabled", "Disabled")
                            Me.lblModule4State.Text = IIf(row.Item("deviceControl").Equals(True), "Enabled", "Disabled")
                            Me.lblModule5State.Text = IIf(row.Item("encryption").Equals(True), "Enabled", "Disabled")
                            Me.lblModule6State.Text = "Module State"
                            Me.lblModule7State.Text = "Module State"
                            Me.lblModule8State.Text = "Module State"
                            Me.lblModule9State.Text = "Module State"

                        ' Only the antimalware slot is shown for Linux. The other eight name
                        ' labels are hidden and receive generic texts.
                        Case Globals.OSType.LINUX

                            Me.lblModule1.Visible = True
                            Me.lblModule2.Visible = False
                            Me.lblModule3.Visible = False
                            Me.lblModule4.Visible = False
                            Me.lblModule5.Visible = False
                            Me.lblModule6.Visible = False
                            Me.lblModule7.Visible = False
                            Me.lblModule8.Visible = False
                            Me.lblModule9.Visible = False

                            Me.lblModule1.Text = "Antimalware"
                            Me.lblModule2.Text = "Module 2"
                            Me.lblModule3.Text = "Module 3"
                            Me.lblModule4.Text = "Module 4"
                            Me.lblModule5.Text = "Module 5"
                            Me.lblModule6.Text = "Module 6"
                            Me.lblModule7.Text = "Module 7"
                            Me.lblModule8.Text = "Module 8"
                            Me.lblModule9.Text = "Module 9"

                            Me.lblModule1State.Text = IIf(row.Item("antimalware").Equals(True), "Enabled", "Disabled")
                            Me.lblModule2State.Text = "Module State"
                            Me.lblModule3State.Text = "Module State"
                            Me.lblModule4State.Text = "Module State"
                            Me.lblModule5State.Text = "Module State"
                            Me.lblModule6State.Text = "Module State"
                            Me.lblModule7State.Text = "Module State"
                            Me.lblModule8State.Text = "Module State"
                            Me.lblModule9State.Text = "Module State"
                    End Select
                End If
            Next

        Catch ex As Exception
            ' Any failure in this method is shown to the user only as a critical message box and
            ' is not logged.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same display from live API data. It logs the start and end of the load. It hides
    ''' the panel if the response carries an error or lacks result, agent, policy, malwareStatus or
    ''' modules. Unlike the table loader, it hides the load message as soon as the call returns,
    ''' even when the call reports an error.
    ''' </summary>
    Private Sub loadComputerDetailsForEndpointManagementActive()
        Try
            Functions.LogEvent("DEBUG-ALL: Start loading computer details", False, Nothing)

            Dim tmpGZCustomerId As String = Functions._getGZCompanyIDByCWAClientID(Me.objHost, ClientID)
            ' Exit Sub inside Try still runs the Finally block, so the end-of-load log line is
            ' written even when this early return is taken.
            If tmpGZCustomerId.Length < 5 Then
                Exit Sub
            End If

            Dim params As New getManagedEndpointDetails_Params With {
                .endpointId = endpointId
            }

            ' Relies on _APIKEY and _ACCESSURL, which the Load handler fills.
            Dim response As bridaTix_API_Response_getManagedEndpointDetails = BridaTix_API.getManagedEndpointDetails(_ACCESSURL, _APIKEY, params)

            lbl_LoadMessage.Visible = False

            ' When the response has an error property, its details text goes only to the log and
            ' the user just sees the panel disappear.
            If Functions.checkPropertyExists(response, "error") Then
                Functions.LogEvent("DEBUG: " + response.error.data.details, False, Nothing)
                pnl_ComputerDetails.Visible = False
                Exit Sub
            End If

            ' OrElse short-circuits, so result is checked for Nothing before any of its members
            ' are read. Reordering these tests would let a missing result throw instead of hiding
            ' the panel.
            If response.result Is Nothing OrElse response.result.agent Is Nothing OrElse response.result.policy Is Nothing OrElse response.result.malwareStatus Is Nothing OrElse response.result.modules Is Nothing Then
                pnl_ComputerDetails.Visible = False
                Functions.LogEvent("DEBUG: Incomplete  BridaTix_API.getManagedEndpointDetails response", False, Nothing)
                Exit Sub
            End If

            pnl_ComputerDetails.Visible = True

            lbl_LastUpdated.Text = "Data last updated " & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") 'updated manually because GZ endpoint management API does not provide this information
            lbl_productVersion.Text = response.result.agent.productVersion
            lbl_engineVersion.Text = response.result.agent.engineVersion
            lbl_PolicyName.Text = response.result.policy.name
            lbl_signatureCurrent.Text = IIf(response.result.agent.signatureOutdated.Equals(False), "Current", "Out of Date")
            lbl_malwareDetected.Text = IIf(response.result.malwareStatus.detection.Equals(False), "No Detections", "Malware Detected")
            lbl_malwareInfected.Text = IIf(response.result.malwareStatus.infected.Equals(False), "No Infections", "Infection Detected")
            ' DateTime.Parse reads lastSeen using the current culture, and the value is then shown
            ' in 24-hour yyyy-MM-dd HH:mm:ss form. A value that cannot be parsed throws into the
            ' Catch block after all the labels above have already been filled.
            lbl_lastSeen.Text = DateTime.Parse(response.result.lastSeen).ToString("yyyy-MM-dd HH:mm:ss")


            Select Case OS
                Case Globals.OSType.WINDOWS

                    lblModule1.Visible = True
                    lblModule2.Visible = True
                    lblModule3.Visible = True
                    lblModule4.Visible = True
                    lblModule5.Visible = True
                    lblModule6.Visible = True
                    lblModule7.Visible = True
                    lblModule8.Visible = True
                    lblModule9.Visible = True

                    lblModule1.Text = "Advanced Threat Control"
                    lblModule2.Text = "Antimalware"
                    lblModule3.Text = "Content Control"
                    lblModule4.Text = "Device Control"
                    lblModule5.Text = "Endpoint Detection and Response"
                    lblModule6.Text = "Encryption"
                    lblModule7.Text = "Firewall"
                    lblModule8.Text = "Network Attack Defense"
                    lblModule9.Text = "Power User"

                    ' CBool accepts Booleans, numbers (where any non-zero value is True) and the
                    ' text "True" or "False", so any of those forms of true shows as Enabled.
                    lblModule1State.Text = IIf(CBool(response.result.modules.advancedThreatControl) = True, "Enabled", "Disabled")
                    lblModule2State.Text = IIf(CBool(response.result.modules.antimalware) = True, "Enabled", "Disabled")
                    lblModule3State.Text = IIf(CBool(response.result.modules.contentControl) = True, "Enabled", "Disabled")
                    lblModule4State.Text = IIf(CBool(response.result.modules.deviceControl) = True, "Enabled", "Disabled")
                    lblModule5State.Text = IIf(CBool(response.result.modules.edrSensor) = True, "Enabled", "Disabled")
                    lblModule6State.Text = IIf(CBool(response.result.modules.encryption) = True, "Enabled", "Disabled")
                    lblModule7State.Text = IIf(CBool(response.result.modules.firewall) = True, "Enabled", "Disabled")
                    lblModule8State.Text = IIf(CBool(response.result.modules.networkAttackDefense) = True, "Enabled", "Disabled")
                    lblModule9State.Text = IIf(CBool(response.result.modules.powerUser) = True, "Enabled", "Disabled")
                ' Uses the same macOS slot order as the table loader: Antimalware first, then
                ' Advanced Threat Control, with slots 6 to 9 hidden.
                Case Globals.OSType.MACOS

                    lblModule1.Visible = True
                    lblModule2.Visible = True
                    lblModule3.Visible = True
                    lblModule4.Visible = True
                    lblModule5.Visible = True
                    lblModule6.Visible = False
                    lblModule7.Visible = False
                    lblModule8.Visible = False
                    lblModule9.Visible = False

                    lblModule1.Text = "Antimalware"
                    lblModule2.Text = "Advanced Threat Control"
                    lblModule3.Text = "Content Control"
                    lblModule4.Text = "Device Control"
                    lblModule5.Text = "Encryption"
                    lblModule6.Text = "Module 6"
                    lblModule7.Text = "Module 7"
                    lblModule8.Text = "Module 8"
                    lblModule9.Text = "Module 9"

                    lblModule1State.Text = IIf(CBool(response.result.modules.antimalware) = True, "Enabled", "Disabled")
                    lblModule2State.Text = IIf(CBool(response.result.modules.advancedThreatControl) = True, "Enabled", "Disabled")
                    lblModule3State.Text = IIf(CBool(response.result.modules.contentControl) = True, "Enabled", "Disabled")
                    lblModule4State.Text = IIf(CBool(response.result.modules.deviceControl) = True, "Enabled", "Disabled")
                    lblModule5State.Text = IIf(CBool(response.result.modules.encryption) = True, "Enabled", "Disabled")
                    lblModule6State.Text = "Module State"
                    lblModule7State.Text = "Module State"
                    lblModule8State.Text = "Module State"
                    lblModule9State.Text = "Module State"
                Case Globals.OSType.LINUX

                    lblModule1.Visible = True
                    lblModule2.Visible = False
                    lblModule3.Visible = False
                    lblModule4.Visible = False
                    lblModule5.Visible = False
                    lblModule6.Visible = False
                    lblModule7.Visible = False
                    lblModule8.Visible = False
                    lblModule9.Visible = False

                    lblModule1.Text = "Antimalware"
                    lblModule2.Text = "Module 2"
                    lblModule3.Text = "Module 3"
                    lblModule4.Text = "Module 4"
                    lblModule5.Text = "Module 5"
                    lblModule6.Text = "Module 6"
                    lblModule7.Text = "Module 7"
                    lblModule8.Text = "Module 8"
                    lblModule9.Text = "Module 9"

                    lblModule1State.Text = IIf(CBool(response.result.modules.antimalware) = True, "Enabled", "Disabled")
                    lblModule2State.Text = "Module State"
                    lblModule3State.Text = "Module State"
                    lblModule4State.Text = "Module State"
                    lblModule5State.Text = "Module State"
                    lblModule6State.Text = "Module State"
                    lblModule7State.Text = "Module State"
                    lblModule8State.Text = "Module State"
                    lblModule9State.Text = "Module State"
            End Select

        Catch ex As Exception
            ' The full exception text, including the stack trace, goes to the log, while the user
            ' sees only its message.
            Functions.LogEvent($"DEBUG-ALL: Failed to load computer details {ex}", False, Nothing)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        Finally
            Functions.LogEvent("DEBUG-ALL: End loading computer details", False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the exclude flag from CE_Exclude for ComputerID and records an audit entry if it
    ''' changed. While endpoint-management registration is active it goes through
    ''' _computerExclusionsService; otherwise it writes the plugin_ixrotix_gz_computers row
    ''' directly. Both paths set existingValue, so the single comparison at the end decides whether
    ''' an audit entry is written.
    ''' </summary>
    Private Sub saveSettings()
        Functions.LogEvent($"DEBUG-ALL: Save settings for computer {ComputerID}", False, Nothing)

        Dim existingValue As Integer
        ' Convert.ToInt32 maps True to 1, False to 0 and a null EditValue to 0, matching the 0 and
        ' 1 values compared below.
        Dim newValue As Integer = Convert.ToInt32(CE_Exclude.EditValue)

        If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
            Dim response As Integer = _computerExclusionsService.IsComputerExcludedFromSync(ComputerID)
            existingValue = response

            ' Only the transitions from 0 to 1 and from 1 to 0 call the service. Equal values, or
            ' a response other than 0 or 1, make no call. For example, a stored 0 with the box now
            ' checked (1) creates one exclusion.
            If newValue = 1 AndAlso response = 0 Then
                _computerExclusionsService.CreateComputerExclusions(New List(Of String)({Convert.ToString(ComputerID)}))
            End If
            If newValue = 0 AndAlso response = 1 Then
                _computerExclusionsService.DeleteComputerExclusions(New List(Of String)({Convert.ToString(ComputerID)}))
            End If
        Else
            Dim v_query_parameters = New List(Of IQueryParameter) From {
                                New QueryParameter("@computerID", ComputerID),
                                New QueryParameter("@excludeInstall", CE_Exclude.EditValue)}

            ' MAX over no rows is NULL, and IFNULL turns that into 0. A computer with no row
            ' therefore counts as not excluded.
            existingValue = Database.getSQLValue(objHost, "SELECT IFNULL(MAX(excludeInstall),0) AS excludeInstall FROM plugin_ixrotix_gz_computers WHERE ComputerID = @computerId", v_query_parameters)

            If existingValue <> newValue Then
                ' This is an upsert: it inserts a row, or on a duplicate key updates
                ' excludeInstall and both timestamps. VALUES(col) stands for the value the INSERT
                ' tried to write. The same parameter list serves both the read and this write.
                Database.setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`computerId`, `excludeInstall`, `lastUpdated`, `lastModified`) VALUES (@computerId, @excludeInstall, NOW(), NOW()) ON DUPLICATE KEY UPDATE `excludeInstall` = VALUES(excludeInstall), `lastUpdated` = VALUES(lastUpdated), `lastModified` = VALUES(lastModified)", v_query_parameters)
            End If
        End If

        ' This audit covers both branches. For example, a stored 1 and a new 0 records a change
        ' from 1 to 0, while saving an unchanged value records nothing.
        If existingValue <> newValue Then
            auditFunctions.AuditUpdateComputerExclude(objHost, objHost.GetComputer(ComputerID), existingValue, newValue)
        End If
    End Sub

    Private Sub ucComputer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim v As New Version(System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString())
        Me.XTC.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False ' Hide the tab header And the navigation buttons.

        ' The key and URL are read before ShowTab below, so any code that runs for the Overview
        ' tab already has them.
        _APIKEY = Functions._getAPIKEY(objHost)
        _ACCESSURL = Functions._getAPIACCESSURL(objHost)

        ShowTab("Overview")

        Me.BSI_InstalledVersion.Caption = "Ixrotix BridaTix Integration Version " & v.ToString()
    End Sub

    ''' <summary>
    ''' The clicked link's caption is used as the tab name, so link captions must match the names
    ''' ShowTab accepts, such as "Overview".
    ''' </summary>
    Private Sub NBC_SelectedLinkChanged(sender As Object, e As NavBarSelectedLinkChangedEventArgs) Handles NBC.SelectedLinkChanged
        ShowTab(e.Link.Item.Caption)
    End Sub

    Private Sub BBI_InstallGZ_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_InstallGZ.ItemClick
        Try
            ' RunWorkerAsync throws if the worker is already running. The IsBusy check skips the
            ' call instead, so a click during a running job is dropped without notice.
            If Not BW.IsBusy Then
                BW.RunWorkerAsync("installGZ")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    Private Sub BBI_UninstallGZ_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_UninstallGZ.ItemClick
        Try
            ' The job starts only after the user answers Yes, and even then it is dropped if the
            ' worker is busy.
            If MsgBox("Performing this action will uninstall the Ixrotix BridaTix on the selected computers, would you like to proceed? ", MsgBoxStyle.YesNo, "Ixrotix BridaTix") = MsgBoxResult.Yes Then
                If Not BW.IsBusy Then
                    BW.RunWorkerAsync("uninstallGZ")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    Private Sub BBI_Scan_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Scan.ItemClick
        Try
            ' The dialog is reused while it is alive and rebuilt once it has been disposed. Both
            ' outcomes below dispose it, so each click creates a new one.
            If IsNothing(F_SCAN) OrElse F_SCAN.IsDisposed Then
                F_SCAN = New frmCreateScanTask(Me.objHost, _ACCESSURL, _APIKEY, 3)
            End If

            F_SCAN.ShowDialog()

            ' The scan task is queued only on OK. Its choices are read before the form is
            ' disposed.
            If F_SCAN.DialogResult = System.Windows.Forms.DialogResult.OK Then
                ' scanType and scanName are fields, so they hold the chosen options after the
                ' dialog is disposed. They are set before the job is started.
                scanType = F_SCAN.LUE_scanType.EditValue : scanName = F_SCAN.TE_scanTaskName.EditValue
                If Not BW.IsBusy Then
                    BW.RunWorkerAsync("createScanTask")
                End If
                F_SCAN.Dispose()
            Else
                F_SCAN.Dispose()
            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Ixrotix BridaTix")
        End Try
    End Sub

    ''' <summary>
    ''' Saving runs on the worker, not on the UI thread. As with the other buttons, a click while a
    ''' job is running is ignored.
    ''' </summary>
    Private Sub BBI_SaveSettings_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_SaveSettings.ItemClick
        If Not BW.IsBusy Then
            BW.RunWorkerAsync("saveSettings")
        End If
    End Sub

    Private Sub BBI_ChangeComputerMapping_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_ChangeComputerMapping.ItemClick

        Try

            Dim tmpGZCustomerId As String = Functions._getGZCompanyIDByCWAClientID(Me.objHost, ClientID)
            ' This requires at least 5 characters, matching the load methods, which only reject
            ' fewer than 5.
            If tmpGZCustomerId.Length >= 5 Then

                ' Like the scan dialog, this one is created again only when it is missing or has
                ' been disposed.
                If IsNothing(F_CCM) OrElse F_CCM.IsDisposed Then
                    F_CCM = New frmChangeComputerMapping(Me.objHost, _ACCESSURL, _APIKEY)
                End If
                ' The client, computer and company IDs are copied into the dialog before it opens,
                ' so it works on this computer's mapping.
                F_CCM.ClientID = ClientID
                F_CCM.ComputerID = ComputerID
                F_CCM.GZCustomerID = Functions._getGZCompanyIDByCWAClientID(Me.objHost, ClientID)


                F_CCM.ShowDialog()
                ' On OK the view switches back to the Overview tab; after a cancel the current tab
                ' is left as it is.
                If F_CCM.DialogResult = System.Windows.Forms.DialogResult.OK Then
                    ShowTab("Overview")
                End If

            Else
                ' Reached when the mapped company ID has fewer than 5 characters, so the mapping
                ' dialog never opens.
                MsgBox("Looks like this Client is not mapped to a Ixrotix Company as a result this feature is not available", MsgBoxStyle.Information, "Ixrotix BridaTix")

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

End Class
