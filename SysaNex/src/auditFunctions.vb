Imports LabTech.Interfaces

''' <summary>
''' Writes the plug-in's changes to the host's audit trail (table `audit`): who made the change,
''' what changed, the old and the new value. Entries from the web host or the database agent have
''' no console user and are written as "System".
''' </summary>
Module auditFunctions

    Public Sub AuditClientMappingChange(host As IDatabaseAccess, info As AuditInfoDto)
        ' The client is shown by name and ID through ClientName, while the stored values are
        ' whatever the caller put in info, passed on unchanged.
        WriteAudit(host, $"Client mapping changed for client {ClientName(host, info.ClientId)}", info.OriginalValue, info.CurrentValue)
    End Sub

    Public Sub AuditUpdateClientMapping(host As IDatabaseAccess, client As ClientInfo, oldCompanyId As String, newCompanyId As String)
        WriteAudit(host, $"Client mapping updated for client {client.Name} ({client.ClientID})", oldCompanyId, newCompanyId)
    End Sub

    Public Sub AuditInstallIxrotixAgent(host As IDatabaseAccess, computer As ComputerInfo)
        ' An install is an event, not a value change, so both OldValue and NewValue are stored as
        ' NULL.
        WriteAudit(host, $"Ixrotix BridaTix agent install sent to computer {computer.Name} ({computer.ComputerID})", Nothing, Nothing)
    End Sub

    Public Sub AuditUpdateComputerExclude(host As IDatabaseAccess, computer As ComputerInfo, oldValue As Object, newValue As Object)
        WriteAudit(host, $"Exclude from install updated for computer {computer.Name} ({computer.ComputerID})", oldValue, newValue)
    End Sub

    Public Sub AuditUpdateAutoDeployment(host As IDatabaseAccess, osType As Globals.OSType, location As LocationInfo, oldValue As Object, newValue As Object)
        ' Interpolating the OSType enum writes its member name, not its number, into the action
        ' text.
        WriteAudit(host, $"Auto deployment {osType} updated for location {location.LocationID} of client {location.ClientID}", oldValue, newValue)
    End Sub

    Public Sub AuditUpdateDeploymentPackage(host As IDatabaseAccess, location As LocationInfo, oldPackage As String, newPackage As String)
        WriteAudit(host, $"Deployment package updated for location {location.LocationID} of client {location.ClientID}", oldPackage, newPackage)
    End Sub

    Public Sub AuditUpdateAlertSettings(host As IDatabaseAccess, eventName As String, newSettings As Globals.EventTypeAlerts, oldSettings As Globals.EventTypeAlerts)
        ' The parameters arrive new-then-old, but WriteAudit takes old-then-new, so the order is
        ' swapped here; callers must pass the new settings first.
        WriteAudit(host, $"Alert settings updated for {eventName}", oldSettings.ToString(), newSettings.ToString())
    End Sub

    Public Sub AuditUpdatePluginSettings(host As IDatabaseAccess, description As String)
        WriteAudit(host, description, Nothing, Nothing)
    End Sub

    ''' <summary>One entry naming every inventory setting the dashboard edits that changed; none if nothing changed.</summary>
    Public Sub AuditSaveInventorySettings(host As IDatabaseAccess, newSettings As SynchronizeInventorySettingsDto, oldSettings As SynchronizeInventorySettingsDto)
        ' Each name must match a public property of SynchronizeInventorySettingsDto exactly,
        ' because GetProperty returns Nothing for an unknown name and the GetValue call on it then
        ' throws.
        Dim names = {"SynchronizeInventoryMode", "UsePrefixForGenesisMode", "UsePrefixForGenesis", "UsePrefixForTakeover", "Prefix", "CreateGroups",
                     "EligibleForUpgradeAuto", "MissingAssociationFoundAuto", "DestinationDeletedAuto", "DestinationMovedAuto"}
        Dim prop = Function(s As SynchronizeInventorySettingsDto, n As String) $"{n}={GetType(SynchronizeInventorySettingsDto).GetProperty(n).GetValue(s)}"
        ' The comparison is on the formatted "name=value" text, so a Nothing value reads as empty.
        ' For example, if Prefix goes from "GZ" to "GZ2" and nothing else differs, the entry
        ' stores "Prefix=GZ" as old and "Prefix=GZ2" as new.
        Dim changed = names.Where(Function(n) prop(newSettings, n) <> prop(oldSettings, n)).ToList()
        If changed.Count = 0 Then Return
        WriteAudit(host, "Inventory synchronization settings updated", String.Join("; ", changed.Select(Function(n) prop(oldSettings, n))), String.Join("; ", changed.Select(Function(n) prop(newSettings, n))))
    End Sub

    Public Sub AuditCreateCustomRuleEDR(host As IDatabaseAccess, ruleName As Object)
        WriteAudit(host, "EDR custom rule created", Nothing, ruleName)
    End Sub

    Public Sub AuditEditCustomRuleEDR(host As IDatabaseAccess, ruleName As Object)
        ' Only the rule name is known here, so old and new hold the same name and the edited
        ' content itself is not recorded.
        WriteAudit(host, "EDR custom rule edited", ruleName, ruleName)
    End Sub

    Public Sub AuditDeleteCustomRuleEDR(host As IDatabaseAccess, ruleName As Object)
        WriteAudit(host, "EDR custom rule deleted", ruleName, Nothing)
    End Sub

    Private Function ClientName(host As IDatabaseAccess, clientId As String) As String
        ' CInt throws for a non-numeric ID, and a client the host cannot find leaves the name
        ' empty, giving " (12)" instead of "Acme (12)".
        Return $"{CType(host, IControlCenter).GetClient(CInt(clientId))?.Name} ({clientId})"
    End Function

    Private Sub WriteAudit(host As IDatabaseAccess, action As String, oldValue As Object, newValue As Object)
        ' The host must also implement IControlCenter or the cast throws; a missing user or a user
        ' without a name falls back to "System".
        Dim user As UserInfo = CType(host, IControlCenter).GetUser(0)
        ' The timestamp comes from the database server's NOW(), and a Nothing old or new value is
        ' inserted as NULL.
        Database.setSQLValue(host, "INSERT INTO `audit` (`DateTime`, `UserName`, `Action`, `OldValue`, `NewValue`) VALUES (NOW(), @UserName, @Action, @OldValue, @NewValue)",
            New List(Of IQueryParameter) From {
                New QueryParameter("@UserName", If(user?.Name, "System")), New QueryParameter("@Action", action),
                New QueryParameter("@OldValue", oldValue?.ToString()), New QueryParameter("@NewValue", newValue?.ToString())})
    End Sub
End Module
