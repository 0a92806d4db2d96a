Imports System.Reflection

' PSA settings saved from the dashboard's PSA Settings panel reach the relay stand-in that test.sh starts; before that
' the panel loads and validates credentials without a registration.
<Collection("Server stand-ins")>
Public Class PsaDashboardTests
    <Fact>
    Public Sub SavingPsaSettings_RegistersThePanelWithTheRelay()
        ' The host is the configured one that ConsoleApiTests also provides.
        Dim h = ConsoleApiTests.ConfiguredHost()
        Using d As New frmDashboard(h)
            d.teManageApiUrl.EditValue = "https://psa.rmm.example"
            d.teConnectWiseCompanyId.EditValue = "ixrotix_partner"
            d.tePublicKey.EditValue = "Puq6jxFjzrjXsUov"
            d.tePrivateKey.EditValue = "Pr1vateStandInKey"
            d.lueAgreementType.EditValue = 2
            d.leProduct.EditValue = 11
            d.checkEditAgrStatusExpired.Checked = True
            d.checkEditPSATicketIfNoAgr.Checked = True
            d.lueTicketPriority.Tag = 7 ' a stored priority the PSA no longer lists is kept
            ' Both checks are private instance methods without parameters, so they are invoked by
            ' reflection and their Object results converted to Boolean.
            Dim call_ = Function(name As String) GetType(frmDashboard).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, Nothing)
            ' Validation comes first, as the panel does before saving.
            Assert.True(CBool(call_("areManageSettingsValid")))
            Assert.True(CBool(call_("saveManageSettings")))
        End Using
        ' The configuration is read back from the relay, so the asserts show what the save
        ' actually sent.
        Dim stored = CWManageApiHttpClient.GetRequest(Of CWManagePluginConfigurationDto)(h, CWManageApis.ConfigurationApi, Nothing, Nothing)
        Assert.True(stored.AreCredentialsValid)
        ' Agreement type and product come from the editors' values, the priority only from the
        ' lookup's Tag.
        Assert.Equal(New Integer?() {2, 11, 7}, {stored.DefaultAgreementTypeId, stored.DefaultProductId, stored.TicketPriorityId})
        ' Checking Expired adds Expired to Active; Active is present although this test sets no
        ' checkbox for it.
        Assert.Equal(AgreementStatusesDto.Active Or AgreementStatusesDto.Expired, stored.AgreementStatuses)
        Assert.True(stored.NotifyMissingActiveAgreementViaTicket)
    End Sub

    <Fact>
    Public Sub PsaSettings_BeforeThePanelRegisters_LoadAndValidate()
        Dim h = ConsoleApiTests.ConfiguredHost()
        ' Removing MANAGE_REGISTRATIONID returns the service to its state before the panel
        ' registers.
        Database.setSQLValue(h, "DELETE FROM plugin_ixrotix_gz_settings WHERE name = 'MANAGE_REGISTRATIONID'", Nothing)
        Dim psa As New CWManageService(h)
        Dim config = psa.GetPluginConfiguration()
        ' The plug-in reports as installed, but not yet enabled and without valid credentials.
        Assert.True(config.PluginStatus.IsInstalled AndAlso Not config.IsEnabled AndAlso Not config.AreCredentialsValid)
        ' The check takes the bare host name, without the https scheme the panel's URL field
        ' carries.
        Assert.True(psa.CheckCredentials("psa.rmm.example", "ixrotix_partner", "Puq6jxFjzrjXsUov", "Pr1vateStandInKey").IsSuccessful)
    End Sub
End Class
