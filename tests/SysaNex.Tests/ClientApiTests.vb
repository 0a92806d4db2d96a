Imports LabTech.Interfaces
Imports SysaNex

' The client API stand-in (stubs/Servers, started by test.sh) through the plug-in's own services: the tenant
' registration and its activation callback (77455) on the host stand-in's web host, the associations the plug-in
' posts and looks up, a computer event handled from the list the plug-in shows, the dashboard's inventory options read
' back, an alerts save setting the console's push, a product change with the wizard's choices, its package step for a
' company without a package, the package defaults of a tenant that saved none, and the package mappings refreshed.
Public Class ClientApiTests
    Private Shared ReadOnly Host As ControlCenter.Host = ControlCenter.Host.FromConfig()
    ''' <summary>
    ''' Web is assigned once in the shared constructor and kept so the activation callback has
    ''' somewhere to arrive.
    ''' </summary>
    Private Shared ReadOnly Web As ControlCenter.WebHost
    Const Northwind As String = "5f1a00000000000000000003", Fabrikam As String = "5f1a00000000000000000004", Contoso As String = "5f1a00000000000000000005"
    Const Key As String = "ixr0stub4f9c2a7e5b1d8c3f6a0e9b2d7c4f1a85"

    ''' <summary>
    ''' The shared constructor runs once before the first test of the class. generateHash must come
    ''' before the AesEncrypt calls below, because the encrypted settings depend on the hash it
    ''' creates.
    ''' </summary>
    Shared Sub New()
        Database.BuildDatabaseTables(Host)
        Database.generateHash(Host)
        Web = New ControlCenter.WebHost(Host, GetType(iSync2).Assembly, ControlCenter.Host.Settings().AppSettings.Settings("Certificate").Value)
        Try
            ' If port 8443 is taken, the exception is swallowed and the tests go on with the other
            ' web host receiving the callbacks.
            Web.Start(8443) ' config.RedirHostName's port
        Catch ex As Net.Sockets.SocketException ' taken by the console stand-in's web host: the same plug-in on the same database
        End Try
        ' The key and the API URL are stored encrypted, and the callback URL is stored as plain
        ' text.
        Setting("APIKEY", AesEncrypt(Host, Key))
        Setting("APIACCESSURL", AesEncrypt(Host, "https://bridatix-api.rmm.example/api"))
        Setting("CallbackUrl", "https://ltweb.rmm.example:8443/Labtech/callback.aspx")
        ' Removing the stored auth keys and key hash makes the next token request enrol afresh.
        ' The same call maps client 1 to Northwind and client 901 to Contoso, which the
        ' association lookups later expect in both directions.
        Database.setSQLValue(Host, "DELETE FROM plugin_ixrotix_gz_settings WHERE name IN ('AUTHAPIKEY1', 'AUTHAPIKEY2', 'AUTHGZAPIKEYHASH');" &
            "REPLACE INTO plugin_ixrotix_gz_clientmapping (ClientID, GZCustomerID, createGroups, LastUpdated) VALUES (1, '" & Northwind & "', 0, NOW()), (901, '" & Contoso & "', 0, NOW())")
    End Sub

    ''' <summary>
    ''' Setting upserts one name/value pair with bound parameters, and REPLACE overwrites any
    ''' existing row with that name.
    ''' </summary>
    Private Shared Sub Setting(name As String, value As String)
        Database.setSQLValue(Host, "REPLACE INTO plugin_ixrotix_gz_settings (name, value) VALUES (@name, @value)",
            New List(Of IQueryParameter) From {New QueryParameter("@name", name), New QueryParameter("@value", value)})
    End Sub

    ''' <summary>The registration iSync2's first sync makes; only the stand-in's activation callback writes the status back.</summary>
    Private Shared Function Register() As Boolean
        ' The old status is cleared first so that the wait below can only succeed on a fresh
        ' activation callback.
        Database.setSQLValue(Host, "DELETE FROM plugin_ixrotix_gz_settings WHERE name = 'RmmUnificationRegistrationStatus'")
        ' Call is needed to invoke a method on a New expression as a statement.
        Call New PushConnectWiseDataService(Host).RegisterTenant(Globals.IntegrationStatus.Active)
        ' The loop polls up to 100 times at 200 ms, about 20 seconds in all. It returns True as
        ' soon as the status reads active and False after the last try.
        For i = 1 To 100
            If IntegrationStatusService.IsRmmUnificationRegistrationActive(Host) Then Return True
            Threading.Thread.Sleep(200)
        Next
        Return False
    End Function

    <Fact>
    Public Sub TenantRegistration_ActivationCallbackSwitchesThePluginToUnifiedMode()
        Assert.True(Register())
    End Sub

    <Fact>
    Public Sub EndpointManagementRegistration_StoresTheModeItRegisteredIn()
        Call New EndpointManagementTenantService(Host).EnsureTenantRegistrationInEndpointManagement(Globals.IntegrationStatus.RdOnly)
        ' The status is read straight after registering, before any activation callback, so it
        ' must already hold RdOnly. The enum is compared as its Integer value.
        Assert.Equal(CInt(Globals.IntegrationStatus.RdOnly), IntegrationStatusService.GetEndpointManagementRegistrationStatus(Host)) ' before the service's activation callback
    End Sub

    <Fact>
    Public Sub AssociationLookups_ChooseTheRowsThePluginPosted()
        ' Register's result is ignored here; it only needs to put the plug-in into unified mode
        ' before the lookups.
        Register()
        Dim companies As New CompanyAssociationsService(Host)
        Assert.Equal(Contoso, companies.GetBridaTixCompanyIdByAssociation("901"))
        Assert.Equal("1", companies.GetRmmCompanyIdByAssociation(Northwind))
        ' Client 99 has no mapping, so the lookup returns Nothing.
        Assert.Null(companies.GetClientAssociation("99"))

        ' A successful detect-install result for computer 4 carries four pipe-separated fields,
        ' starting with 1 and a company id. The computer association lookups below then resolve in
        ' both directions.
        Call New ComputerCommandService(Host).SendComputerCommandResult(New ComputerCommandResultDto With {.ComputerId = "4", .IsSuccessful = "True",
            .OperationType = ComputerOperationType.DetectInstall, .ExitCode = "0", .Output = $"1|{Fabrikam}|g|8f2d6c1e-4b7a-4e39-9a51-0c1d2e3f4a04"})
        Dim computers As New ComputerAssociationsService(Host)
        Assert.Equal("5f1a00000000000000000304", computers.GetBridaTixComputerIdFromAssociation("4"))
        Assert.Equal("4", computers.GetRmmComputerIdFromAssociation("5f1a00000000000000000304"))
    End Sub

    ''' <summary>The deployment settings dialog's package: after "Refresh Package Cache" the mapped client has its company's console package.</summary>
    <Fact>
    Public Sub PackageMappingsRefresh_GivesAMappedClientItsCompanysPackage()
        Register()
        ' The two empty strings fill the service's remaining constructor arguments.
        Dim packages As New PackagesService(Host, "", "")
        ' The refresh takes a splash screen manager, so one with no parent form is passed.
        packages.RefreshPackageMappings(New DevExpress.XtraSplashScreen.SplashScreenManager(Nothing, Nothing, False, False))
        ' Client 1, location 1 must now map to the package id of the company it is associated
        ' with.
        Assert.Equal("5f1a00000000000000000401", packages.GetCurrentPackageId("1", "1"))
    End Sub

    <Fact>
    Public Sub ClientEvent_HandledFromItsDialog_LeavesTheList()
        Register()
        Dim events As New ClientEventsService(Host, "", "")
        ' The id of the first loaded event is taken, so at least one client event must already
        ' exist.
        Dim id = CInt(events.LoadClientEvents().Rows(0)("EventId"))
        Using f As New frmFixCompanyEvent(Host, "", "", id)
            f.Show()
            Dim until = Date.Now.AddSeconds(30)
            ' The dialog is shown without being modal, so the loop pumps messages every 20 ms for
            ' up to 30 seconds until the dialog sets DialogResult OK.
            While f.DialogResult <> Windows.Forms.DialogResult.OK AndAlso Date.Now < until
                ' The loop acts only once the details panel is visible and the worker is idle. It
                ' then checks the last radio button across the action panel's stack panels and
                ' clicks Handle.
                If f.PA_EventDetails.Visible AndAlso Not f.BW.IsBusy Then ' "Ignore the event": no association for the other tests
                    f.stpActionDetails.Controls.OfType(Of DevExpress.Utils.Layout.StackPanel)().SelectMany(Function(p) p.Controls.OfType(Of Windows.Forms.RadioButton)()).Last().Checked = True
                    f.BBI_HandleEvent.PerformClick()
                End If
                Windows.Forms.Application.DoEvents() : Threading.Thread.Sleep(20)
            End While
        End Using
        ' Once the event is handled, GetEvent returns Nothing for its id.
        Assert.Null(events.GetEvent(id))
    End Sub

    <Fact>
    Public Sub ComputerEvent_HandledAutomatically_LeavesTheListAndAssociatesTheEndpoint()
        Register()
        ' Computer 3 reports 0 and three empty fields, giving it no association of its own before
        ' the update pass.
        Call New ComputerCommandService(Host).SendComputerCommandResult(New ComputerCommandResultDto With {.ComputerId = "3", .IsSuccessful = "True",
            .OperationType = ComputerOperationType.DetectInstall, .ExitCode = "0", .Output = "0|||"})
        ' The last-seen table is emptied before EnsureComputersAreUpToDate runs, and the event for
        ' NW-MACBOOK is then looked up.
        Database.setSQLValue(Host, "DELETE FROM plugin_ixrotix_gz_last_seen_computers")
        Call New ComputerService(Host).EnsureComputersAreUpToDate()

        Dim events As New ComputerEventsService(Host)
        ' DataTable.Select filters by computer name, and Single requires exactly one matching
        ' event.
        Dim row = events.LoadComputerEvents().Select("ComputerName = 'NW-MACBOOK'").Single()
        Assert.Equal("Missing Association Found", row("EventType"))
        events.HandleEvents(New List(Of ComputerEventHandleDto) From {New ComputerEventHandleDto With {.EventId = CInt(row("EventId")),
            .EventOptions = New ComputerEventHandleOptionsDto With {.EventHandleInfo = New ComputerEventActionDto With {.ActionType = EventActionType.Auto}}}})

        ' After the Auto action, the event must be gone from the list and computer 3 must resolve
        ' to an endpoint id.
        Assert.Empty(events.LoadComputerEvents().Select($"EventId = {row("EventId")}"))
        Assert.Equal("5f1a00000000000000000303", New ComputerAssociationsService(Host).GetBridaTixComputerIdFromAssociation("3"))
    End Sub

    <Fact>
    Public Sub InventorySyncOptions_SavedOnTheDashboard_ComeBackOnReload()
        Register()
        Using d As New frmDashboard(Host)
            ' run calls a private instance method of the dashboard by reflection, passing args as
            ' its parameters.
            Dim run = Sub(name As String, args As Object()) GetType(frmDashboard).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d, args)
            run("LoadSynchronizationSettings", Nothing)
            ' The three radio groups are set to 2, 0 and 1 and saved with the tenant update. Two
            ' of them are then changed to 0 and 1 without saving. Reloading must bring back the
            ' saved 2, 0 and 1, not the unsaved values.
            d.RG_SyncInventoryLevel.SelectedIndex = 2 : d.RG_DestinationMoved.SelectedIndex = 0 : d.RG_AssociationMissing.SelectedIndex = 1
            run("UpdateRMMITenant", {Key, "https://bridatix-api.rmm.example/api"})
            d.RG_SyncInventoryLevel.SelectedIndex = 0 : d.RG_DestinationMoved.SelectedIndex = 1
            run("LoadSynchronizationSettings", Nothing)
            Assert.Equal({2, 0, 1}, {d.RG_SyncInventoryLevel.SelectedIndex, d.RG_DestinationMoved.SelectedIndex, d.RG_AssociationMissing.SelectedIndex})
        End Using
    End Sub

    <Fact>
    Public Sub AlertSettingsSave_SetsTheConsolePushTheAlertsPageLoads()
        Register()
        Dim repository As New PushSettingsRepository(Host)
        ' The existing push configuration is fetched for this key and for the callback URL that
        ' carries the push plug-in data.
        Dim push = repository.GetPushEventsConfiguration(Key, "https://ltweb.rmm.example:8443/Labtech/callback.aspx?PluginID=76456&PluginData=PushEvent")
        ' Only antivirus events are set to Blocked. The assertion later expects av subscribed and
        ' fw not.
        push.EventsSubscriptions = New PushEventsSubscriptionsDto With {.EvtAntivirus = PushEventSubscriptionType.Blocked}
        Call New AlertsConfigurationService(Host, repository).ConfigureAlerts(New AlertsConfigurationDto With {.KeepHistoryDays = 7, .PushEvents = push})
        Dim r = BridaTix_API.getPushEventSettings("https://bridatix-api.rmm.example/api", Key).result
        ' The console must report status 1, with the callback URL and authorization header equal
        ' to those of the saved DTO.
        Assert.Equal({1, push.CallbackUrl, push.AuthorizationHeader}, New Object() {r.status, r.serviceSettings.url, r.serviceSettings.authorization})
        Assert.True(r.subscribeToEventTypes.av AndAlso Not r.subscribeToEventTypes.fw)
    End Sub

    <Fact>
    Public Sub ChangeProduct_SendsTheConfigureTypeTheWizardChose()
        Register()
        ' The wizard is built but never shown. Its properties carry the choices that
        ' ChangeProductType reads.
        Using wizard As New FrmCompanySync(Host, "", "", FrmCompanySync.SyncTypes.ReconfigureCompany) With {.ConfigureTypes = ConfigureTypes.UseCustomPackage,
                .DeploymentPackage = New PackageDefaultsService(Host).GetPackageDefaults(), .ProductType = ProductTypes.BEST}
            Call New ProductTypeService(Host).ChangeProductType(wizard, "1", BridaTix_API.getLicenseInfo("https://bridatix-api.rmm.example/api", Key))
        End Using
        Dim sent = New CompanyAssociationsService(Host).GetClientAssociation("1").PackageConfiguration
        ' The client's PackageConfiguration is stored as JSON, and its ConfigureType must match
        ' the wizard's choice.
        Assert.Equal(ConfigureTypesEnum.UseCustomPackage, New Web.Script.Serialization.JavaScriptSerializer().Deserialize(Of ProductTypeModel)(sent).ConfigureType)
    End Sub

    <Fact>
    Public Sub PackageReviewStep_ForACompanyWhosePackageCannotBeLoaded_SaysSo()
        Register()
        ' Every 300 ms the timer records the title of each open modal form and closes it. Its
        ' ticks still run inside a modal loop, which keeps a message box from blocking the test.
        Dim shown As New List(Of String), t As New Windows.Forms.Timer With {.Interval = 300}
        AddHandler t.Tick, Sub() Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f)
                                                                                                                                   shown.Add(f.Text) : f.Close()
                                                                                                                               End Sub)
        t.Start()
        Using f As New Windows.Forms.Form, review As New ucPackageReviewStep12(Host, New licenseSubscription(), BridaTix_API.getLicenseInfo("https://bridatix-api.rmm.example/api", Key),
                                                                              ProductTypes.BEST, ConfigureTypes.UseCustomPackage, FrmCompanySync.SyncTypes.ReconfigureCompany, "99")
            f.Controls.Add(review) : f.Show() ' client 99 has no package
        End Using
        t.Stop()
        ' A modal box with this title must have appeared while the review step loaded for client
        ' 99.
        Assert.Contains("Ixrotix BridaTix", shown)
    End Sub

    <Fact>
    Public Sub PackageDefaults_UntilThePluginSavesItsOwn_AreThePartners()
        Register()
        ' The cast fails unless the defaults come back as a PackageDetails.Create.
        Dim package = CType(New PackageDefaultsService(Host).GetPackageDefaults(), PackageDetails.Create)
        ' With no defaults saved by the plug-in, antimalware and firewall are both 1 and the
        ' language is en_US.
        Assert.Equal({1, 1}, {package.modules.antimalware, package.modules.firewall})
        Assert.Equal("en_US", package.language)
    End Sub
End Class
