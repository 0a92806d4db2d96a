' Declares the fixed alert templates this program registers, and inserts one of them into the
' `alerttemplate` and `alerttemplates` tables when it is not already there. Each module-level
' template carries a hard-coded GUID, which is its identity in the database: `InsertAlertTemplate`
' looks a template up by that GUID before and after writing. Templates whose action is SCRIPT also
' carry the GUID of a ticket-consolidation script from `Scripts`, and that GUID is resolved to a
' script row ID during insertion. Inserting mutates the template object passed in by filling in
' its `AlertActionID` and, for script templates, its `ScriptID`.
Imports LabTech.Interfaces

Public Module AlertTemplates

    ''' <summary>
    ''' These are shared module-level instances, so the IDs written into them by
    ''' `InsertAlertTemplate` stay visible to every later reader of the same field.
    ''' </summary>
    Public AlertTemplate_Install_Reboot As New AlertTemplate With {.GUID = Guid.Parse("e5fcb857-ae65-4866-8b4e-8c3ec47c8f55"), .Name = "Ixrotix BridaTix Install Requires Reboot", .Description = "Alert Template which is triggered by the Ixrotix BridaTix Install Requires Reboot Monitor", .AlertAction = AlertActions.TICKET}
    Public AlertTemplate_Install_Fail As New AlertTemplate With {.GUID = Guid.Parse("072d06ce-7d9f-4212-bb15-f32975e79b11"), .Name = "Ixrotix BridaTix Install Fail", .Description = "Alert Template which is triggered by the Ixrotix BridaTix Install Failure Monitor", .AlertAction = AlertActions.TICKET}
    Public AlertTemplate_Uninstall_Fail As New AlertTemplate With {.GUID = Guid.Parse("980d0d10-1d46-489b-9488-e4d4db543b81"), .Name = "Ixrotix BridaTix Uninstall Fail", .Description = "Alert Template which is triggered by the Ixrotix BridaTix Uninstall Failure Monitor", .AlertAction = AlertActions.TICKET}
    Public AlertTemplate_Antimalware As New AlertTemplate With {.GUID = Guid.Parse("995a9024-a310-4a62-a3af-08e8d52ebcb8"), .Name = "Ixrotix BridaTix Malware Detected", .Description = "Alert Template which is triggered by the Ixrotix BridaTix - Antimalware Event", .AlertAction = AlertActions.TICKET}
    Public AlertTemplate_AdvancedThreatControl As New AlertTemplate With {.GUID = Guid.Parse("fcd34458-cd87-4970-b1f3-59bb6b70811e"), .Name = "Ixrotix BridaTix Advanced Threat Control Event", .Description = "Alert Template which is triggered by the monitor Ixrotix BridaTix - Advanced Threat Control Event", .AlertAction = AlertActions.TICKET}
    Public AlertTemplate_Antiphishing As New AlertTemplate With {.GUID = Guid.Parse("36989285-65c6-11eb-9fe9-00155d5fed02"), .Name = "Ixrotix BridaTix Antiphishing Event", .Description = "Alert Template which is triggered by the monitor Ixrotix BridaTix - Antiphishing Event", .AlertAction = AlertActions.TICKET}
    Public AlertTemplate_HyperDetect As New AlertTemplate With {.GUID = Guid.Parse("3d276b47-1c26-11ec-810d-00155d5fed02"), .Name = "Ixrotix BridaTix Hyper Detect Event", .Description = "Alert Template which is triggered by the monitor Ixrotix BridaTix - Hyper Detect Event", .AlertAction = AlertActions.TICKET}
    Public AlertTemplate_SandboxAnalyzer As New AlertTemplate With {.GUID = Guid.Parse("820ea739-21aa-11ec-810d-00155d5fed02"), .Name = "Ixrotix BridaTix Sandbox Analyzer Event", .Description = "Alert Template which is triggered by the monitor Ixrotix BridaTix - Sandbox Analyzer Event", .AlertAction = AlertActions.TICKET}
    Public AlertTemplate_RansomwareMitigation As New AlertTemplate With {.GUID = Guid.Parse("f34280b0-65cd-11eb-a8c6-0050569cadfd"), .Name = "Ixrotix BridaTix Ransomware Mitigation Event", .Description = "Alert Template which is triggered by the monitor Ixrotix BridaTix - Ransomware Mitigation Event", .AlertAction = AlertActions.TICKET}
    Public AlertTemplate_NetworkAttackDefense As New AlertTemplate With {.GUID = Guid.Parse("157e9d36-65ce-11eb-a8c6-0050569cadfd"), .Name = "Ixrotix BridaTix Network Attack Defense Event", .Description = "Alert Template which is triggered by the monitor Ixrotix BridaTix - Network Attack Defense Event", .AlertAction = AlertActions.TICKET}
    Public AlertTemplate_AdvancedAntiExploit As New AlertTemplate With {.GUID = Guid.Parse("3cbb6541-65ce-11eb-a8c6-0050569cadfd"), .Name = "Ixrotix BridaTix Advanced Anti-Exploit Event", .Description = "Alert Template which is triggered by the monitor Ixrotix BridaTix - Advanced Anti-Exploit Event", .AlertAction = AlertActions.TICKET}
    Public AlertTemplate_WebTrafficScan As New AlertTemplate With {.GUID = Guid.Parse("ba508f3c-6cc7-11eb-9fe9-00155d5fed02"), .Name = "Ixrotix BridaTix Web Traffic Scan Event", .Description = "Alert Template which is triggered by the monitor Ixrotix BridaTix - Web Traffic Scan Event", .AlertAction = AlertActions.TICKET}

    ''' <summary>
    ''' Consolidated templates use the SCRIPT action and reference a script by GUID; that GUID is
    ''' read from `Scripts` when this module initializes, and is only turned into a row ID at insert
    ''' time.
    ''' </summary>
    Public AlertTemplate_Antimalware_Consolidated As New AlertTemplate With {.GUID = Guid.Parse("f99f8dc7-8789-11eb-b81e-0050569cadfd"), .Name = "Ixrotix BridaTix Antimalware Event (Consolidated)", .Description = "Alert Template which is triggered by the Monitor Ixrotix BridaTix - Antimalware Event", .AlertAction = AlertActions.SCRIPT, .ScriptGUID = Scripts.Script_TicketConsolidation_Antimalware.GUID}
    Public AlertTemplate_EDR As New AlertTemplate With {.GUID = Guid.Parse("b0b15ce7-475e-11ec-8bb3-00155d5fed02"), .Name = "Ixrotix BridaTix Endpoint Detection and Response", .Description = "Alert Template which is triggered by the Monitor Ixrotix BridaTix - Endpoint Detection and Response", .AlertAction = AlertActions.SCRIPT, .ScriptGUID = Scripts.Script_TicketConsolidation_EDR.GUID}
    ''' <summary>
    ''' Firewall uses TICKET and sets no `ScriptGUID`, so the `ScriptID` lookup in
    ''' `InsertAlertTemplate` is skipped for it.
    ''' </summary>
    Public AlertTemplate_Firewall As New AlertTemplate With {.GUID = Guid.Parse("d282e5d6-6517-11ed-9022-0242ac120002"), .Name = "Ixrotix BridaTix Firewall Event", .Description = "Alert Template which is triggered by the Monitor Ixrotix BridaTix - Firewall Event", .AlertAction = AlertActions.TICKET}

    Public AlertTemplate_HyperDetect_Consolidated As New AlertTemplate With {.GUID = Guid.Parse("3a9fefad-e3d6-448b-a6e8-e99705b03cc0"), .Name = "Ixrotix BridaTix Hyper Detect Event (Consolidated)", .Description = "Alert Template which is triggered by the Monitor Ixrotix BridaTix - Hyper Detect Event", .AlertAction = AlertActions.SCRIPT, .ScriptGUID = Scripts.Script_TicketConsolidation_HyperDetect.GUID}
    Public AlertTemplate_NetworkAttackDefense_Consolidated As New AlertTemplate With {.GUID = Guid.Parse("0ffea9fd-708a-49be-944b-bb856b848791"), .Name = "Ixrotix BridaTix Network Attack Defense Event (Consolidated)", .Description = "Alert Template which is triggered by the Monitor Ixrotix BridaTix - Network Attack Defense Event", .AlertAction = AlertActions.SCRIPT, .ScriptGUID = Scripts.Script_TicketConsolidation_NetworkAttackDefense.GUID}

    ''' <summary>
    ''' The two members occupy separate bits, so Flags permits combining them, although each
    ''' template above sets exactly one.
    ''' </summary>
    <Flags()>
    Public Enum AlertActions
        SCRIPT = 512
        TICKET = 1024
    End Enum

    ''' <summary>
    ''' Returns the template with `AlertActionID` set, or Nothing if the row could not be read back
    ''' after inserting or if any step threw.
    ''' </summary>
    Public Function InsertAlertTemplate(ByRef DBHost As IDatabaseAccess, alertTemplate As AlertTemplate) As AlertTemplate
        Try
            LogEvent("DEBUG-ALL: START InsertAlertTemplate", False)
            ' Looking the template up by GUID first makes repeated calls return the existing row
            ' instead of inserting a duplicate.
            alertTemplate.AlertActionID = getAlertTemplateID(DBHost, alertTemplate.GUID)
            If alertTemplate.AlertActionID > 0 Then Return alertTemplate

            LogEvent("DEBUG: Creating Alert Template - " & alertTemplate.Name)

            ' Only templates with a non-empty `ScriptGUID` resolve a script. If that lookup
            ' throws, the catch logs it and Nothing is returned before any row is written.
            If alertTemplate.ScriptGUID <> Guid.Empty Then
                alertTemplate.ScriptID = getScriptByGUID(DBHost, alertTemplate.ScriptGUID).ID
            End If

            Dim queryParams = New List(Of IQueryParameter)
            queryParams.Add(New QueryParameter("@Guid", alertTemplate.GUID.ToString))
            queryParams.Add(New QueryParameter("@Name", alertTemplate.Name))
            queryParams.Add(New QueryParameter("@Description", alertTemplate.Description))

            ' The name, comment and GUID go in as parameters; the owner, timestamp and blank
            ' permission fields are fixed in the SQL text.
            Dim myQuery As New ParameterizedQuery With {.Query = "INSERT INTO `alerttemplate` (`Name`, `Comment`, `Last_User`, `Last_Date`, `Permission`, `EditPermission`, `Guid`) VALUES (@Name, @Description, 'Ixrotix BridaTix', NOW(), '', '', @Guid)", .Parameters = queryParams}
            DBHost.ParameterizedNonQuery(myQuery)

            ' The insert does not return the new key, so the row is found again through its GUID
            ' to obtain the ID that links the second table.
            alertTemplate.AlertActionID = getAlertTemplateID(DBHost, alertTemplate.GUID)
            ' If the re-read fails, the action row is not written and control falls through to
            ' return Nothing, leaving an `alerttemplate` row without an action row.
            If alertTemplate.AlertActionID > 0 Then
                queryParams = New List(Of IQueryParameter)
                queryParams.Add(New QueryParameter("@Guid", alertTemplate.GUID.ToString))
                queryParams.Add(New QueryParameter("@AlertActionID", alertTemplate.AlertActionID))
                ' Passes the enum value (512 or 1024) as the stored action code.
                queryParams.Add(New QueryParameter("@AlertAction", alertTemplate.AlertAction))
                queryParams.Add(New QueryParameter("@ScriptID", alertTemplate.ScriptID))

                ' Writes a single action row spanning 00:00:00 to 23:59:00 with the fixed
                ' DayOfWeek, ContactID and UserID values, tied to the template through
                ' `@AlertActionID`.
                myQuery = New ParameterizedQuery With {.Query = "INSERT INTO `alerttemplates` (`AlertActionID`, `DayOfWeek`, `TimeStart`, `TimeEnd`, `AlertAction`, `ContactID`, `UserID`, `ScriptID`, `Message`, `Trump`, `WarningAction`, `Guid`) VALUES(@AlertActionID,'127','00:00:00','23:59:00',@AlertAction,'1','0',@ScriptID,'','0','0','')", .Parameters = queryParams}
                DBHost.ParameterizedNonQuery(myQuery)
                Return alertTemplate
            End If
        Catch ex As Exception
            ' Exceptions are only logged, so callers detect failure solely through the Nothing
            ' return.
            LogEvent("DEBUG: " & ex.Message)
        Finally
            LogEvent("DEBUG-ALL: FINISH InsertAlertTemplate", False)
        End Try
        Return Nothing
    End Function

End Module
