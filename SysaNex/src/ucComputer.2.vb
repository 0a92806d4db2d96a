' Displays one RMM computer's security-integration status and sets the control's buttons,
' navigation links and panels to match it. The constructor resolves the computer from the host by
' ID, copies its IDs, classifies its OS and builds the service objects. loadSettings reads the
' exclusion flag and install state, either from the plugin tables or, when endpoint management
' registration is active, from the exclusions service and the client API. It then branches on the
' state to set visibility and enablement. ShowTab selects a navigation link and a tab page that
' share a caption. The constructor must run before loadSettings, because loadSettings depends on
' ComputerID, OS, objHost and the services.
Imports System.Data.SqlClient
Imports System.Net.Http
Imports DevExpress.XtraBars
Imports LabTech.Interfaces

Partial Public Class ucComputer
    Inherits System.Windows.Forms.UserControl

#Region "Host Properties"
    ''' <summary>
    ''' Host handle set once in the constructor; every SQL read, service and API call in this
    ''' control goes through it.
    ''' </summary>
    Private Property objHost() As IControlCenter6
    Private Property ComputerID As Integer = 0
    Private Property ClientID As Integer = 0
    Private Property LocationID As Integer = 0
    Private Property ComputerInfo As ComputerInfo
    ''' <summary>
    ''' Filled by loadSettings for install states 1, 2 and 4; the computer counts as mapped only
    ''' when this is not Nothing and is longer than 5 characters.
    ''' </summary>
    Private Property endpointId As String
    Private Property rogueAgent As Boolean = False
    Private Property _APIKEY As String
    Private Property _ACCESSURL As String
    Private GZInstall_cmdID As Integer = 0
    ''' <summary>
    ''' Becomes True after the first loadSettings run finishes, whether that run succeeded or
    ''' failed.
    ''' </summary>
    Private initialLoadComplete As Boolean = False

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Only resolves the computer and prepares state; it loads nothing into the controls, which is
    ''' left to loadSettings.
    ''' </summary>
    Sub New(ByRef host As IControlCenter, ByVal ID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Set our local instance of host
        objHost = host

        ' get the computer from id
        ComputerInfo = objHost.GetComputer(ID)

        'populate computerID, locationID(plugin_ixrotix_gz_clients.ID), clientID
        ComputerID = ComputerInfo.ComputerID
        LocationID = ComputerInfo.LocationID
        ClientID = ComputerInfo.ClientID
        ' The OS kind comes from substring tests taken in order: "Microsoft" wins over "Mac", and
        ' any other text falls to LINUX; e.g. "Mac OS X 10.15" gives MACOS. The constructor only
        ' ever assigns WINDOWS, MACOS or LINUX.
        If ComputerInfo.OS.Contains("Microsoft") Then
            OS = Globals.OSType.WINDOWS
        ElseIf ComputerInfo.OS.Contains("Mac") Then
            OS = Globals.OSType.MACOS
        Else
            OS = Globals.OSType.LINUX
        End If
        ' The services are created after objHost is set because two of them take the host.
        _endpointManagementService = New EndpointManagementTasksService(objHost)
        _manageFeaturesService = New ManageFeaturesService()
        _computerExclusionsService = New ComputerExclusionsService(objHost)
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Select nav link by name
    ''' </summary>
    Private Sub ShowTab(ByVal caption As String)
        ' set the selected tab page to the blank page
        XTC.SelectedTabPage = XTP_Blank

        ' search for the caption trough all the nav bar groups and links
        For Each nbg As DevExpress.XtraNavBar.NavBarGroup In NBC.Groups
            ' Every group containing a link with the caption gets that link selected; if no link
            ' matches, the groups keep their current selection.
            For Each nbi As DevExpress.XtraNavBar.NavBarItemLink In nbg.ItemLinks
                If nbi.Caption = caption Then
                    nbg.SelectedLink = nbi
                End If
            Next
        Next

        ' display the tab with the same tag as the searched caption
        For Each page As DevExpress.XtraTab.XtraTabPage In XTC.TabPages
            ' A page matches when its Tag text equals the caption, and pages with no Tag are
            ' skipped; the last match wins, and with no match the blank page chosen above stays
            ' selected.
            If TypeOf page Is DevExpress.XtraTab.XtraTabPage AndAlso page.Tag IsNot Nothing AndAlso page.Tag.ToString() = caption Then
                XTC.SelectedTabPage = page
            End If
        Next
    End Sub

    Private Sub loadSettings()
        Dim installState As Integer
        'Try retrieve set download info from database
        Try
            LogEvent("DEBUG-ALL: Start loading computer settings")
            Dim parameters As New List(Of IQueryParameter)
            ' The same parameter list serves both plugin-table reads below.
            parameters.Add(New QueryParameter("@computerID", ComputerID))
            ' This one flag decides where both the exclusion setting and the install state are
            ' read from, and later which details loader runs.
            Dim isEndpointManagementEnabled As Boolean = IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost)
            If Not isEndpointManagementEnabled Then
                ' The UNION ALL (SELECT 0) LIMIT 1 returns 0 when the computer has no row, so an
                ' unknown computer reads as not excluded; any value other than 1 unchecks the box.
                Dim excludeSetting As Integer = getSQLValue(objHost, "SELECT `excludeInstall` FROM `plugin_ixrotix_gz_computers` WHERE computerID = @computerId UNION ALL (SELECT 0) LIMIT 1", parameters)
                If excludeSetting = 1 Then
                    CE_Exclude.CheckState = CheckState.Checked
                Else
                    CE_Exclude.CheckState = CheckState.Unchecked
                End If
            Else
                ' With registration active, the exclusions service result is assigned straight to
                ' CheckState, keyed by the computer ID as a string.
                CE_Exclude.CheckState = _
                    _computerExclusionsService.IsComputerExcludedFromSync(ComputerID.ToString())
            End If

            If isEndpointManagementEnabled Then
                ' For ComputerID 42 this calls /api/computers/42/installstate; a Nothing result
                ' becomes state 0 below and so takes the Case Else path.
                Dim computerInstallStateResult = ClientApiHttpClient.GetRequest(Of ComputerInstallStateDto)(_objHost, $"/api/computers/{ComputerID}/installstate", Nothing)

                ' The label text comes from the helper before the null check, so the helper must
                ' also produce text for a Nothing result.
                lbl_Installed.Text = Functions.GetComputerInstallStateDisplayText(computerInstallStateResult)
                If Not computerInstallStateResult Is Nothing Then
                    installState = CInt(computerInstallStateResult.InstallState)
                Else
                    installState = 0
                End If
            Else
                ' The same fallback as the exclusion read applies here, so a missing row yields
                ' state 0 and lands in Case Else.
                installState = CInt(getSQLValue(objHost, "SELECT `installState` FROM `plugin_ixrotix_gz_computers` WHERE computerID = @computerId UNION ALL (SELECT 0) LIMIT 1", parameters))
                lbl_Installed.Text = getInstallState(installState)
            End If

            ' States 1, 2 and 4 share the mapped and unmapped handling, 20 and 21 disable nearly
            ' everything, and any other value, 0 included, is shown in red with most actions
            ' hidden.
            Select Case installState
                Case 1, 2, 4
                    ' State 1 is green and hides the errors panel; 4 is orange-red and also hides
                    ' it; 2 is orange-red and shows the panel only when issues exist.
                    If installState = 1 Then
                        lbl_Installed.ForeColor = Color.Green
                        PNL_Errors.Visible = False
                    End If
                    If installState = 4 Then
                        lbl_Installed.ForeColor = Color.OrangeRed
                        PNL_Errors.Visible = False
                    End If
                    If installState = 2 Then
                        lbl_Installed.ForeColor = Color.OrangeRed
                        Dim parametersIssues As New List(Of IQueryParameter)
                        parametersIssues.Add(New QueryParameter("@computerID", ComputerID))
                        Dim cmd As New ParameterizedQuery3
                        With cmd
                            ' The LEFT JOIN uses the catalogued message when one exists and
                            ' otherwise falls back to the raw issue value stored for the computer;
                            ' link comes through for each row.
                            .Query = "SELECT IFNULL(i.message, ci.issue) as issue, link FROM `plugin_ixrotix_gz_computers_issues` ci LEFT JOIN `plugin_ixrotix_gz_issues` i USING(`issue`) WHERE `computerId` = @computerId"
                            .Parameters = parametersIssues
                        End With
                        Dim tblError As DataSet = objHost.ParameterizedQuery(cmd)
                        ' The grid is bound to the first result table whether or not it has rows.
                        GC_Errors.DataSource = tblError.Tables(0)
                        ' With state 2 the errors panel is shown when there is at least one issue
                        ' row and hidden otherwise.
                        If tblError.Tables(0).Rows.Count = 0 Then
                            PNL_Errors.Visible = False
                        Else
                            PNL_Errors.Visible = True
                        End If
                    End If
                    ' This message is shown for all three states; for an unmapped computer its
                    ' text is replaced below.
                    lbl_LoadMessage.Visible = True
                    lbl_LoadMessage.Text = "Details from BridaTix have not yet been collected this process should automatically occur within the next 5 minutes or by selecting Update BridaTix Details"
                    DisplayBBIInstallButton()
                    BBI_UninstallGZ.Visibility = BarItemVisibility.Always

                    ' The mapping button's visibility depends on the same registration flag used
                    ' for the reads above.
                    DisplayChangeComputerMappingButton(isEndpointManagementEnabled)
                    BBI_UpdateDetails.Visibility = BarItemVisibility.Always
                    ' The sync button is shown only for Windows kinds, but its enabled state and
                    ' colors are set for any OS; when unification is inactive, the button is left
                    ' as it was.
                    If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                        If (OS = Globals.OSType.WINDOWS) Or (OS = Globals.OSType.WINSERVER) Or (OS = Globals.OSType.WINWORKSTATION) Then
                            BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Always
                        Else
                            BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Never
                        End If
                        BBI_SyncFeaturesGZ.Enabled = True
                        BBI_SyncFeaturesGZ.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(0, 140, 198)
                        BBI_SyncFeaturesGZ.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
                        BBI_SyncFeaturesGZ.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
                    End If
                    ' The length test means Nothing, an empty string or any ID of 5 characters or
                    ' fewer, e.g. "12345", is treated as unmapped.
                    endpointId = _getGZComputerIDByCWAComputerID(objHost, ComputerID)
                    If endpointId IsNot Nothing AndAlso endpointId.Length > 5 Then
                        NBI_Quarantine.Enabled = True
                        NBI_History_Malware.Enabled = True
                        NBI_History_EDR.Enabled = True
                        NBI_History_FW.Enabled = True
                        NBI_History_ThreatControl.Enabled = True
                        NBI_History_Antiexploit.Enabled = True
                        NBI_History_Antiphishing.Enabled = True
                        NBI_History_NetworkAttackDefense.Enabled = True
                        NBI_History_UserControl.Enabled = True
                        NBI_History_Ransomware.Enabled = True
                        NBI_History_HyperDetect.Enabled = True
                        NBI_History_SandboxAnalyzer.Enabled = True
                        BBI_Scan.Enabled = True
                        BBI_UpdateDetails.Enabled = True
                        ' Only macOS computers have their uninstall button enabled here; for other
                        ' systems it keeps its existing Enabled value.
                        If OS = Globals.OSType.MACOS Then
                            BBI_UninstallGZ.Enabled = True
                        End If

                        ' Detailed data loads only for a mapped computer, through the loader that
                        ' matches the data source chosen above.
                        If isEndpointManagementEnabled Then
                            loadComputerDetailsForEndpointManagementActive()
                        Else
                            loadComputerDetails()
                        End If
                    Else
                        lbl_LoadMessage.Text = "This computer has not yet been mapped to a BridaTix endpoint this process will occur within the next 5 minutes or by selecting Change Computer Mapping"
                        NBI_Quarantine.Enabled = False
                        NBI_History_Malware.Enabled = False
                        NBI_History_EDR.Enabled = False
                        NBI_History_FW.Enabled = False
                        NBI_History_ThreatControl.Enabled = False
                        NBI_History_Antiexploit.Enabled = False
                        NBI_History_Antiphishing.Enabled = False
                        NBI_History_NetworkAttackDefense.Enabled = False
                        NBI_History_UserControl.Enabled = False
                        NBI_History_Ransomware.Enabled = False
                        NBI_History_HyperDetect.Enabled = False
                        NBI_History_SandboxAnalyzer.Enabled = False
                        BBI_Scan.Enabled = False
                        BBI_UpdateDetails.Enabled = False
                        ' Hiding the details panel keeps stale details from a previous run out of
                        ' view for an unmapped computer.
                        pnl_ComputerDetails.Visible = False
                        If OS = Globals.OSType.MACOS Then
                            BBI_UninstallGZ.Enabled = False
                        End If
                    End If
                ' Unlike Case 21 and Case Else, this branch leaves the errors panel and the Update
                ' Details button as they were.
                Case 20
                    lbl_Installed.ForeColor = Color.OrangeRed
                    BBI_Scan.Visibility = BarItemVisibility.Never
                    DisplayBBIInstallButton()
                    BBI_UninstallGZ.Visibility = BarItemVisibility.Never
                    BBI_ChangeComputerMapping.Visibility = BarItemVisibility.Never
                    ' On Windows kinds the sync button is greyed out and disabled, and only its
                    ' visibility depends on unification; on other systems it is not touched.
                    If (OS = Globals.OSType.WINDOWS) Or (OS = Globals.OSType.WINSERVER) Or (OS = Globals.OSType.WINWORKSTATION) Then
                        If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                            BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Always
                        Else
                            BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Never
                        End If
                        BBI_SyncFeaturesGZ.Enabled = False
                        BBI_SyncFeaturesGZ.ItemAppearance.Normal.ForeColor = System.Drawing.Color.FromArgb(217, 217, 217)
                        BBI_SyncFeaturesGZ.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Regular
                    End If
                    NBI_History_Malware.Enabled = False
                    NBI_History_ThreatControl.Enabled = False
                    NBI_History_EDR.Enabled = False
                    NBI_History_FW.Enabled = False
                    NBI_History_Antiexploit.Enabled = False
                    NBI_History_Antiphishing.Enabled = False
                    NBI_History_NetworkAttackDefense.Enabled = False
                    NBI_History_UserControl.Enabled = False
                    NBI_History_Ransomware.Enabled = False
                    NBI_History_HyperDetect.Enabled = False
                    NBI_History_SandboxAnalyzer.Enabled = False
                    NBI_Quarantine.Enabled = False

                    pnl_ComputerDetails.Visible = False
                ' Matches Case 20 except that the errors panel is hidden too.
                Case 21
                    lbl_Installed.ForeColor = Color.OrangeRed
                    BBI_Scan.Visibility = BarItemVisibility.Never
                    DisplayBBIInstallButton()
                    BBI_UninstallGZ.Visibility = BarItemVisibility.Never
                    BBI_ChangeComputerMapping.Visibility = BarItemVisibility.Never
                    If (OS = Globals.OSType.WINDOWS) Or (OS = Globals.OSType.WINSERVER) Or (OS = Globals.OSType.WINWORKSTATION) Then
                        If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                            BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Always
                        Else
                            BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Never
                        End If
                        BBI_SyncFeaturesGZ.Enabled = False
                        BBI_SyncFeaturesGZ.ItemAppearance.Normal.ForeColor = System.Drawing.Color.FromArgb(217, 217, 217)
                        BBI_SyncFeaturesGZ.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Regular
                    End If
                    NBI_History_Malware.Enabled = False
                    NBI_History_EDR.Enabled = False
                    NBI_History_FW.Enabled = False
                    NBI_History_ThreatControl.Enabled = False
                    NBI_History_Antiexploit.Enabled = False
                    NBI_History_Antiphishing.Enabled = False
                    NBI_History_NetworkAttackDefense.Enabled = False
                    NBI_History_UserControl.Enabled = False
                    NBI_History_Ransomware.Enabled = False
                    NBI_History_HyperDetect.Enabled = False
                    NBI_History_SandboxAnalyzer.Enabled = False
                    NBI_Quarantine.Enabled = False

                    pnl_ComputerDetails.Visible = False
                    PNL_Errors.Visible = False
                ' Covers 0, which the reads above return for missing data, and every unlisted
                ' state; it alone also hides the Update Details button.
                Case Else
                    lbl_Installed.ForeColor = Color.Red
                    BBI_Scan.Visibility = BarItemVisibility.Never
                    DisplayBBIInstallButton()
                    BBI_UninstallGZ.Visibility = BarItemVisibility.Never
                    BBI_ChangeComputerMapping.Visibility = BarItemVisibility.Never
                    BBI_UpdateDetails.Visibility = BarItemVisibility.Never

                    If (OS = Globals.OSType.WINDOWS) Or (OS = Globals.OSType.WINSERVER) Or (OS = Globals.OSType.WINWORKSTATION) Then
                        If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                            BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Always
                        Else
                            BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Never
                        End If
                        BBI_SyncFeaturesGZ.Enabled = False
                        BBI_SyncFeaturesGZ.ItemAppearance.Normal.ForeColor = System.Drawing.Color.FromArgb(217, 217, 217)
                        BBI_SyncFeaturesGZ.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Regular
                    End If
                    NBI_History_Malware.Enabled = False
                    NBI_History_EDR.Enabled = False
                    NBI_History_FW.Enabled = False
                    NBI_History_ThreatControl.Enabled = False
                    NBI_History_Antiexploit.Enabled = False
                    NBI_History_Antiphishing.Enabled = False
                    NBI_History_NetworkAttackDefense.Enabled = False
                    NBI_History_UserControl.Enabled = False
                    NBI_History_Ransomware.Enabled = False
                    NBI_History_HyperDetect.Enabled = False
                    NBI_History_SandboxAnalyzer.Enabled = False
                    NBI_Quarantine.Enabled = False

                    pnl_ComputerDetails.Visible = False
                    PNL_Errors.Visible = False
            End Select
        Catch ex As Exception
            ' The full exception goes to the log and only its message to the user; controls
            ' already changed before the failure keep their new values.
            LogEvent(String.Format("DEBUG-ALL: Failed to load computer settings {0}", ex))
            MsgBox(ex.Message, vbCritical + vbOKOnly, "Ixrotix BridaTix")
        Finally
            LogEvent("DEBUG-ALL: End loading computer settings")
            ' The flag is set in Finally, so even a failed first load counts as complete.
            If Not initialLoadComplete Then
                initialLoadComplete = True
            End If
        End Try
    End Sub

#End Region

End Class
