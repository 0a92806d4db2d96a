' Holds part of the dashboard form's state and its constructor, which stores the host, hides the
' Linux option unless the host enables it, builds the form's services and restyles message boxes
' with a custom skin palette. A handler keeps the two threshold editors in step with the severity
' range slider. Of the flags declared here, only the URL check starts true.
Imports System.Net.Http
Imports System.Security.Cryptography
Imports System.Web.Script.Serialization
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.Utils.Diagnostics
Imports DevExpress.Utils.Svg
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports DevExpress.Utils
Imports Newtonsoft.Json
Imports LabTech.Data
Imports ApiKeyServices
Imports CallBackServices
Imports SysaNex.Models
Imports LabTech.Interfaces
Imports System.ComponentModel

Partial Public Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Properties"

    Private Property objHost As IControlCenter6
    Private _manageTenantConfigurationIssues As ConfigurationIssuesDto = ConfigurationIssuesDto.None
    Friend bLoadSettingsComplete As Boolean = False
    Private bValidatedAPI As Boolean = False
    Private bValidatedURL As Boolean = True
    Private bValidatedCallbackURL As Boolean = False
    Private bGZPushEventEnabled As Boolean = False
    Private bGZAPIAccessPUSH As Boolean = False
    ''' <summary>
    ''' Starts as a result with no issues, so anything reading it before detection runs sees no
    ''' issues.
    ''' </summary>
    Private bIssuesDetectedResult As DetectPluginIssuesResult = New DetectPluginIssuesResult With {.HasIssues = False}
    Private enableLinux As Boolean = False
    Private mspLicenseInfo As New BridaTix_API_Response_getLicenseInfo

    Private tenantConfigurationForSettings As New TenantDto
#End Region

    Public Sub New(ByRef host As IControlCenter6)
        ' This call is required by the designer.
        InitializeComponent()

        ' Initialize _objHost
        objHost = host
        ' The Linux control is only ever hidden here, so when Linux is enabled it keeps its
        ' designer visibility.
        enableLinux = Functions._getEnableLinux(objHost)
        If enableLinux = False Then
            AD_Linux.Visible = False
        End If

        ' Order matters: the alerts service takes the push repository, and the callback service
        ' takes the alerts service, so each must be built before the one that uses it.
        _pushSettingsRepository = New PushSettingsRepository(objHost)
        _alertsConfigurationService = New AlertsConfigurationService(objHost, _pushSettingsRepository)
        _cwManageService = New CWManageService(objHost)
        _callbackService = New CallbackService(objHost, _alertsConfigurationService)
        _apiKeyService = New ApiKeyService(objHost)
        _endpointManagementTenantService = New EndpointManagementTenantService(objHost)
        _computerEventsService = New ComputerEventsService(objHost)
        _deploymentSettingsService = New DeploymentSettingsService(objHost)

        ' Toggle for SkinStyled Messagebox
        XtraMessageBox.AllowCustomLookAndFeel = True
        XtraMessageBox.AllowHtmlText = True
        XtraMessageBox.SmartTextWrap = True
        ' This look-and-feel belongs to the form and uses the message box skin instead of the
        ' application default.
        LF = New UserLookAndFeel(Me) With {.UseDefaultLookAndFeel = False, .Style = LookAndFeelStyle.Skin, .SkinName = XtraMessageBoxStyleSettings.SkinName}
        LF.SetSkinStyle(XtraMessageBoxStyleSettings.SkinSvgPalette)
        Dim currentSkin = CommonSkins.GetSkin(LF)
        Dim svgPalette = currentSkin.SvgPalettes(Skin.DefaultSkinPaletteName)
        ' The palette's header and body colours are replaced by name, then every control using the
        ' default look-and-feel is told to refresh.
        Dim svgValue = svgPalette.Colors.FirstOrDefault(Function(x) x.Name = "Key Paint")
        svgValue.Value = XtraMessageBoxStyleSettings.ColorHeader
        svgValue = svgPalette.Colors.FirstOrDefault(Function(x) x.Name = "Paint")
        svgValue.Value = XtraMessageBoxStyleSettings.ColorBody
        LookAndFeelHelper.ForceDefaultLookAndFeelChanged()
    End Sub
    Private changeList As New ArrayList
    Private changeList2 As New ArrayList
    Private folderList As New ArrayList


    Private Sub rangeTrackBarControl1_ValueChanged(sender As Object, e As EventArgs) Handles rtb_severityThresholds.ValueChanged
        ' The lower bound of the range fills the medium threshold and the upper bound fills the
        ' high one, so a range of 3 to 7 shows 3 and 7.
        Dim low As Integer = rtb_severityThresholds.Value.Minimum
        Dim high As Integer = rtb_severityThresholds.Value.Maximum
        se_mediumThreshold.Text = low.ToString()
        se_highThreshold.Text = high.ToString()
    End Sub

End Class
