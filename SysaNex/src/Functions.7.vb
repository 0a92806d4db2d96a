' Keeps custom detection and exclusion rules on the remote rule service in step with the rules
' stored in the plugin database, one mapped client at a time. customRulesCRUD drives the work: for
' each mapped client whose license info loads and allows event-correlator management, it pages in
' that company's remote detection and exclusion lists. It then walks the local rules of each type
' and creates, verifies, recreates or deletes their remote copies.
' CreateCustomExclusionRuleInBridaTix and DeleteCustomRuleInBridaTix each make one remote call and
' then write the outcome into the plugin_ixrotix_gz_rules_edr_mappings table. That table is the
' shared state linking a local rule and client to a remote rule id. Each method catches its own
' exceptions and reports failure only through the log and its return value.
Imports System.Net.Http
Imports System.Web.Script.Serialization
Imports SysaNex.SysaNex_API.Integration
Imports SysaNex.SysaNex_API.Integration.registerEndpoint
Imports DevExpress.XtraEditors
Imports LabTech.Interfaces
Imports Newtonsoft.Json

Partial Module Functions

#Region "Custom Rules"

    ''' <summary>
    ''' Creates custom exclusion rules for GZ for the given client and rule ID
    ''' </summary>
    ''' <returns>The created rule, or Nothing on failure</returns>
    Public Function CreateCustomExclusionRuleInBridaTix(objHost As IControlCenter, _ACCESSURL As String, _APIKEY As String, ruleId As Integer, clientId As Integer) As CustomRules.CustomRule.Exclusion
        ' Every failure path returns Nothing rather than throwing, so callers must treat Nothing
        ' as "not created" and can learn which step failed only from the log.
        Try
            'Load exclusion rule details from database
            LogEvent("DEBUG-ALL: START Functions.CreateCustomExclusionRuleInBridaTix")

            ' The local definition is the source of the remote rule; when it cannot be loaded the
            ' method ends before any remote call is made.
            Dim _rule = LoadCustomExclusionRule(objHost, ruleId)

            If _rule IsNot Nothing Then
                LogEvent("DEBUG: Creating Rule in BridaTix -> " & _rule.name)

                ' The remote company id is looked up from the local client id and stamped on the
                ' rule so the service files the new rule under the matching company.
                _rule.companyId = _getGZCompanyIDByCWAClientID(CType(objHost, IDatabaseAccess), clientId)

                Dim resp = BridaTix_API.createCustomRule(_ACCESSURL, _APIKEY, _rule)

                ' The service signals failure by returning an error property rather than by
                ' throwing; the error details are only logged, never returned to the caller.
                If checkPropertyExists(resp, "error") Then
                    LogEvent("DEBUG: Error Creating Custom Rule")
                    LogEvent("DEBUG: " & resp.error.data.details)

                    Return Nothing
                Else
                    ' The create response is not read for the new id; the rule is looked up again
                    ' by its name, and only that lookup supplies the remote id. If the lookup
                    ' finds nothing, creation counts as failed even though the create call
                    ' reported no error.
                    Dim _r = FindCustomExclusionRuleByName(objHost, _ACCESSURL, _APIKEY, clientId, _rule.name)

                    If _r IsNot Nothing Then
                        LogEvent("DEBUG: Rule Created with ID -> " & _r.id)
                        'Update database with new customer id and rule id
                        Dim parameters = New List(Of IQueryParameter) From {
                            New QueryParameter With {
                                .Name = "@ruleId",
                                .Data = ruleId
                            },
                            New QueryParameter With {
                                .Name = "@clientId",
                                .Data = clientId
                            },
                            New QueryParameter With {
                                .Name = "@bridatixId",
                                .Data = _r.id
                            }
                        }
                        ' Stores the remote id against this exact rule and client pair, so later
                        ' sync passes can match the rule by id as well as by name; an existing
                        ' mapping row is updated and no new row is inserted.
                        setSQLValue(objHost, "UPDATE `plugin_ixrotix_gz_rules_edr_mappings` SET `bridatixId` = @bridatixId WHERE `ruleId` = @ruleId AND `clientId` = @clientId", parameters)

                        Return _r
                    Else
                        LogEvent("DEBUG: Unable to Verify Rule Creation")
                        Return Nothing
                    End If
                End If
            Else
                LogEvent("DEBUG: Unable to load rule details.")
                Return Nothing
            End If
        Catch ex As Exception
            LogEvent("DEBUG: Error in Functions.CreateCustomExclusionRuleInBridaTix")
            LogEvent("DEBUG: " & ex.Message)
            Return Nothing
        Finally
            ' Runs on every path, including the early returns and the catch, so each START log
            ' line gets a matching FINISH.
            LogEvent("DEBUG-ALL: FINISH Functions.CreateCustomExclusionRuleInBridaTix")
        End Try
    End Function

    ''' <summary>
    ''' Deletes a custom rule from BridaTix
    ''' </summary>
    ''' <returns>True or False on success</returns>
    Public Function DeleteCustomRuleInBridaTix(objHost As IControlCenter, _ACCESSURL As String, _APIKEY As String, params As deleteCustomRulesList_Params) As Boolean
        ' Returns False on a reported error or an exception, otherwise the boolean the service
        ' sends back in result.
        Try
            LogEvent("DEBUG-ALL: START Functions.deleteCustomRuleInBridaTix")
            LogEvent("DEBUG: Deleting Custom Rule in BridaTix -> " & params.ruleId)

            ' params carries both the remote rule id and the rule type; customRulesCRUD fills the
            ' type from the local rule definition.
            Dim resp = BridaTix_API.deleteCustomRule(_ACCESSURL, _APIKEY, params)

            If checkPropertyExists(resp, "error") Then
                LogEvent("DEBUG: Error deleting custom rule")
                LogEvent("DEBUG: " & resp.error.data.details)
                Return False
            Else
                Dim parameters = New List(Of IQueryParameter) From {
                    New QueryParameter With {
                        .Name = "@bridatixId",
                        .Data = params.ruleId
                    }
                }

                ' The mapping is cleared by remote id alone, with no client filter, so every
                ' mapping row pointing at the deleted rule loses its link. This runs whenever no
                ' error property is present, before result is looked at.
                setSQLValue(objHost, "UPDATE `plugin_ixrotix_gz_rules_edr_mappings` SET `bridatixId` = NULL WHERE `bridatixId` = @bridatixId", parameters)

                Return resp.result
            End If
        Catch ex As Exception
            LogEvent("DEBUG: Error in functions.deleteCustomRuleInBridaTix")
            LogEvent("DEBUG: " & ex.Message)
            Return False
        Finally
            LogEvent("DEBUG-ALL: FINISH Functions.deleteCustomRuleInBridaTix")
        End Try
    End Function

    ''' <summary>
    ''' Syncs custom rules between BridaTix and CWA Addon
    ''' </summary>
    Sub customRulesCRUD(objHost As IControlCenter, _ACCESSURL As String, _APIKEY As String, Optional _clientId As Integer = 0, Optional _ruleId As Integer = 0, Optional clientsWithAssociationDataSet As DataTable = Nothing)

        ' A zero _clientId or _ruleId means every client or every rule; a non-zero _clientId also
        ' makes the client loop stop once that client is handled. An exception anywhere ends the
        ' sync for all remaining clients and is only logged.
        Try
            LogEvent("DEBUG-ALL: START Functions.customRulesCRUD")
            LogEvent("DEBUG: Validating Custom Rules in BridaTix")

            Dim db = CType(objHost, IDatabaseAccess)
            ' A caller may pass a prepared table of mapped clients to avoid this lookup; either
            ' way the table must supply ClientID, Name and GZCustomerID columns, which the loop
            ' reads by name.
            If clientsWithAssociationDataSet Is Nothing Then
                Dim service As New SysaNex.CompanyAssociationsService(objHost)

                clientsWithAssociationDataSet = service.GetMappedClientsForAUserWithComputerPermission()
            End If
            For Each companiesInfoFromDatabase As DataRow In clientsWithAssociationDataSet.Rows
                Dim cwaClientId = companiesInfoFromDatabase.Item("ClientID")
                Dim cwaClientName = companiesInfoFromDatabase.Item("Name")
                Dim gzCompanyId = companiesInfoFromDatabase.Item("GZCustomerID")

                Dim buildApiCall = New getLicenseInfo_Params With {.companyId = gzCompanyId}
                ' License info is fetched for each company before any rule work; a company whose
                ' license call returns an error is logged and skipped.
                Dim response = Bridatix_API.getLicenseInfo(_ACCESSURL, _APIKEY, buildApiCall)
                If response.error Is Nothing Then
                    ' A missing manageEventCorrelator value counts as True, so rules are synced
                    ' unless the license explicitly turns management off.
                    If response.result.manageEventCorrelator.GetValueOrDefault(True) Then
                        '1 - Get list of Custom Detection Rules from BridaTix
                        '2 - Create Custom Detection Rules in BridaTix that are enabled and in the addon database
                        '3 - Delete Custom Detection Rules in BridaTix that are not present in the CWA Addon
                        If cwaClientId = _clientId OrElse _clientId = 0 Then
                            ' These two lists hold every remote rule of one type for this company,
                            ' and they are the only view of the remote side used for matching
                            ' below.
                            Dim customDetectionRulesListFromGZ As New List(Of getCustomRulesList_Item)
                            Dim customExclusionRulesListFromGZ As New List(Of getCustomRulesList_Item)

                            '##################################################################################################################################################

                            'Get List of Custom Detection Rules for company, load into List
                            LogEvent("DEBUG: Fetching Custom Detection Rules for " & cwaClientName & " from BridaTix")

                            Dim getCustomDetectionRulesList_params = New getCustomRulesList_Params With {
                                .companyId = gzCompanyId,
                                .type = CustomRules.Enumerators.RuleTypes.DETECTION
                            }

                            Dim responseDetectionRulesList = Bridatix_API.getCustomRulesList(_ACCESSURL, _APIKEY, getCustomDetectionRulesList_params)

                            ' A Nothing result means the list call failed. When a single client
                            ' was requested, the whole sync stops; otherwise the next client is
                            ' tried and this client gets no rule changes.
                            If responseDetectionRulesList.result Is Nothing Then
                                LogEvent("DEBUG: Error while fetching Custom Detection Rules for " & cwaClientName & " from BridaTix")
                                If cwaClientId = _clientId Then
                                    Exit For
                                End If
                                Continue For
                            End If

                            'Fetch all pages if more the 1
                            While getCustomDetectionRulesList_params.page <= responseDetectionRulesList.result.pagesCount

                                'Get next page in loop
                                If getCustomDetectionRulesList_params.page > 1 Then
                                    ' The first page is already in hand, so a new request is made
                                    ' only once the counter has moved past 1. For example, with
                                    ' pagesCount 3 and the first page reported as 1, the loop adds
                                    ' page 1, then requests pages 2 and 3, and ends when the
                                    ' counter reaches 4.
                                    responseDetectionRulesList = Bridatix_API.getCustomRulesList(_ACCESSURL, _APIKEY, getCustomDetectionRulesList_params)
                                End If

                                ' When pagesCount is 0 the loop body never runs and the list stays
                                ' empty, so every enabled local rule below looks missing and is
                                ' created.
                                For Each item In responseDetectionRulesList.result.items
                                    customDetectionRulesListFromGZ.Add(item)
                                Next

                                'Increase page params
                                getCustomDetectionRulesList_params.page = responseDetectionRulesList.result.page + 1
                            End While

                            'Clean up responses
                            responseDetectionRulesList = Nothing

                            LogEvent("DEBUG: Fetched Detection Rule Count -> " & customDetectionRulesListFromGZ.Count)

                            '##################################################################################################################################################

                            'Get List of Custom Exclusion Rules for company, load into List
                            LogEvent("DEBUG: Fetching Custom Exclusion Rules for " & cwaClientName & " from BridaTix")

                            Dim getCustomExclusionRulesList_params = New getCustomRulesList_Params With {
                                .companyId = gzCompanyId,
                                .type = CustomRules.Enumerators.RuleTypes.EXCLUSION
                            }

                            ' Uses the same paging scheme with the type set to exclusion. A
                            ' failure here also skips all detection matching for this client,
                            ' because matching starts only after both lists are loaded.
                            Dim responseExclusionRulesList = Bridatix_API.getCustomRulesList(_ACCESSURL, _APIKEY, getCustomExclusionRulesList_params)

                            If responseExclusionRulesList.result Is Nothing Then
                                LogEvent("DEBUG: Error while fetching Custom Exclusion Rules for " & cwaClientName & " from BridaTix")
                                If cwaClientId = _clientId Then
                                    Exit For
                                End If
                                Continue For
                            End If

                            'Fetch all pages if more the 1
                            While getCustomExclusionRulesList_params.page <= responseExclusionRulesList.result.pagesCount

                                'Get next page in loop
                                If getCustomExclusionRulesList_params.page > 1 Then
                                    responseExclusionRulesList = Bridatix_API.getCustomRulesList(_ACCESSURL, _APIKEY, getCustomExclusionRulesList_params)
                                End If

                                For Each item In responseExclusionRulesList.result.items
                                    customExclusionRulesListFromGZ.Add(item)
                                Next

                                'Increase page params
                                getCustomExclusionRulesList_params.page = responseExclusionRulesList.result.page + 1
                            End While

                            'Clean up responses
                            responseExclusionRulesList = Nothing

                            LogEvent("DEBUG: Fetched Exclusion Rule Count -> " & customExclusionRulesListFromGZ.Count)

                            '##################################################################################################################################################

                            Dim query As IParameterizedQuery = CType(New ParameterizedQuery() With {
                                .Query = "SELECT `ruleId`, `name`, `bridaTixId`, `enabled` FROM `plugin_ixrotix_gz_rules_edr` cr LEFT JOIN `plugin_ixrotix_gz_rules_edr_mappings` crm USING (`ruleId`) WHERE cr.`type` = 1 AND crm.`clientId` = @clientId",
                                .Parameters = New List(Of IQueryParameter)() From {
                                    New QueryParameter("@UserName", objHost.GetUser(0).Name),
                                    New QueryParameter("@clientId", cwaClientId)
                                }
                            }, IParameterizedQuery)

                            'Detection
                            For Each row As DataRow In db.ParameterizedQuery(query).Tables(0).Rows
                                ' Rows come from local detection rules (type 1) mapped to this
                                ' client; bridaTixId is DBNull when no remote id has been stored,
                                ' and TryCast turns that into Nothing.
                                Dim ruleId = row("ruleId")
                                Dim ruleName = row("name")
                                Dim bridaTixId = TryCast(row("bridaTixId"), String)
                                Dim enabled = Convert.ToBoolean(row("enabled"))

                                ' A non-zero _ruleId limits the work to that one local rule.
                                If ruleId = _ruleId OrElse _ruleId = 0 Then

                                    Dim rule As getCustomRulesList_Item = Nothing
                                    ' Matching tries the name first and falls back to the stored
                                    ' remote id. A rule renamed locally is still found through its
                                    ' saved id, and a remote rule bearing the local name is
                                    ' adopted even if its id differs from the stored one.
                                    rule = customDetectionRulesListFromGZ.Find(Function(c) c.name = ruleName)

                                    If rule Is Nothing Then
                                        rule = customDetectionRulesListFromGZ.Find(Function(c) c.id = bridaTixId)
                                    End If

                                    If rule Is Nothing Then
                                        If enabled Then 'If rule is enabled in addon and not found in Endpoint Ops, create the rule
                                            ' After creation, rule stays Nothing, so the verify
                                            ' and delete blocks below skip this rule for the rest
                                            ' of the pass.
                                            CreateCustomDetectionRuleInBridaTix(objHost, _ACCESSURL, _APIKEY, ruleId, cwaClientId)
                                        End If
                                    End If

                                    'Validate rule exists and if it's valid
                                    If rule IsNot Nothing Then
                                        If enabled Then
                                            ' An enabled rule that exists remotely is checked
                                            ' against the local definition. A match refreshes the
                                            ' stored remote id; a mismatch deletes the remote rule
                                            ' and creates it again from local data.
                                            Dim ruleAddon = LoadCustomDetectionRule(objHost, ruleId)
                                            ' Validity is decided by Equals on the local Detection
                                            ' object, so the fields that count are whatever that
                                            ' class compares.
                                            If ruleAddon.Equals(CType(rule, CustomRules.CustomRule.Detection)) Then
                                                LogEvent("DEBUG: Rule Is Valid -> " & ruleAddon.name)

                                                Dim parameters = New List(Of IQueryParameter) From {
                                                    New QueryParameter With {
                                                        .Name = "@ruleId",
                                                        .Data = ruleId
                                                    },
                                                    New QueryParameter With {
                                                        .Name = "@clientId",
                                                        .Data = cwaClientId
                                                    },
                                                    New QueryParameter With {
                                                        .Name = "@bridatixId",
                                                        .Data = rule.id
                                                    }
                                                }
                                                ' Rewriting the mapping here repairs a row whose
                                                ' stored id was missing or out of date when the rule
                                                ' was found by name.
                                                setSQLValue(objHost, "UPDATE `plugin_ixrotix_gz_rules_edr_mappings` SET `bridatixId` = @bridatixId WHERE `ruleId` = @ruleId AND `clientId` = @clientId", parameters)

                                                'If rule is not valid, delete and create it
                                            Else
                                                LogEvent("DEBUG: Rule Is Invalid -> " & ruleAddon.name)
                                                LogEvent("DEBUG: Recreating Rule -> " & ruleAddon.name)

                                                Dim apiPayload = New deleteCustomRulesList_Params With {
                                                    .ruleId = rule.id,
                                                    .type = ruleAddon.type
                                                }

                                                ' Creation is attempted only after a successful
                                                ' delete, so a failed delete leaves the old remote
                                                ' rule in place rather than producing a second copy.
                                                If DeleteCustomRuleInBridaTix(objHost, _ACCESSURL, _APIKEY, apiPayload) Then
                                                    CreateCustomDetectionRuleInBridaTix(objHost, _ACCESSURL, _APIKEY, ruleId, cwaClientId)
                                                Else
                                                    LogEvent("DEBUG: Failed to Delete Rule to Recreate")
                                                End If
                                            End If
                                        End If
                                    End If

                                    'If rule exists and is disabled, handle deletion
                                    If rule IsNot Nothing Then
                                        If Not enabled Then

                                            'Delete if enabled config field is set to false
                                            Dim exlusionRule As CustomRules.CustomRule.Detection = LoadCustomDetectionRule(objHost, ruleId)
                                            ' The local definition is loaded only to supply the
                                            ' rule type for the delete request and the name for
                                            ' the log.
                                            LogEvent("DEBUG: Deleting Rule -> " & exlusionRule.name)

                                            Dim apiPayload = New deleteCustomRulesList_Params With {
                                                        .ruleId = rule.id,
                                                        .type = exlusionRule.type
                                                    }

                                            If DeleteCustomRuleInBridaTix(objHost, _ACCESSURL, _APIKEY, apiPayload) Then
                                                LogEvent("DEBUG: Successfully deleted Rule")
                                                ' Removing it from the fetched list keeps later
                                                ' lookups in this pass from matching a rule that no
                                                ' longer exists remotely.
                                                customDetectionRulesListFromGZ.Remove(rule)
                                            Else
                                                LogEvent("DEBUG: Failed to Delete Rule")
                                            End If
                                        End If
                                    End If

                                End If
                            Next

                            '##################################################################################################################################################

                            'Exclusions
                            Dim query2 As IParameterizedQuery = CType(New ParameterizedQuery() With {
                                .Query = "SELECT `ruleId`, `name`, `bridaTixId`, `enabled` FROM `plugin_ixrotix_gz_rules_edr` cr LEFT JOIN `plugin_ixrotix_gz_rules_edr_mappings` crm USING (`ruleId`) WHERE cr.`type` = 2 AND crm.`clientId` = @clientId",
                                .Parameters = New List(Of IQueryParameter)() From {
                                    New QueryParameter("@UserName", objHost.GetUser(0).Name),
                                    New QueryParameter("@clientId", cwaClientId)
                                }
                            }, IParameterizedQuery)
                            For Each row As DataRow In db.ParameterizedQuery(query2).Tables(0).Rows
                                ' Runs the same match, create, verify and delete flow as for
                                ' detection rules, this time over local exclusion rules (type 2)
                                ' and the remote exclusion list.
                                Dim ruleId = row("ruleId")
                                Dim ruleName = row("name")
                                Dim bridaTixId = TryCast(row("bridaTixId"), String)
                                Dim enabled = Convert.ToBoolean(row("enabled"))

                                If ruleId = _ruleId OrElse _ruleId = 0 Then

                                    Dim rule As getCustomRulesList_Item = Nothing
                                    rule = customExclusionRulesListFromGZ.Find(Function(c) c.name = ruleName)

                                    If rule Is Nothing Then
                                        rule = customExclusionRulesListFromGZ.Find(Function(c) c.id = bridaTixId)
                                    End If

                                    If rule Is Nothing Then
                                        If enabled Then 'If rule is enabled in addon and not found in Endpoint Ops, create the rule
                                            CreateCustomExclusionRuleInBridaTix(objHost, _ACCESSURL, _APIKEY, ruleId, cwaClientId)
                                        End If
                                    End If

                                    'Validate rule exists and if it's valid
                                    If rule IsNot Nothing Then
                                        If enabled Then
                                            Dim ruleAddon = LoadCustomExclusionRule(objHost, ruleId)
                                            ' The remote list item is turned into an Exclusion by
                                            ' serializing it to JSON and reading it back with
                                            ' Newtonsoft.Json. Only fields whose JSON names line
                                            ' up between the two types carry values into the
                                            ' Equals comparison.
                                            If ruleAddon.Equals(Newtonsoft.Json.JsonConvert.DeserializeObject(Of CustomRules.CustomRule.Exclusion)(JsonConvert.SerializeObject(rule))) Then
                                                LogEvent("DEBUG: Rule Is Valid -> " & ruleAddon.name)

                                                Dim parameters = New List(Of IQueryParameter) From {
                                                    New QueryParameter With {
                                                        .Name = "@ruleId",
                                                        .Data = ruleId
                                                    },
                                                    New QueryParameter With {
                                                        .Name = "@clientId",
                                                        .Data = cwaClientId
                                                    },
                                                    New QueryParameter With {
                                                        .Name = "@bridatixId",
                                                        .Data = rule.id
                                                    }
                                                }
                                                setSQLValue(objHost, "UPDATE `plugin_ixrotix_gz_rules_edr_mappings` SET `bridatixId` = @bridatixId WHERE `ruleId` = @ruleId AND `clientId` = @clientId", parameters)

                                                'If rule is not valid, delete and create it
                                            Else
                                                LogEvent("DEBUG: Rule Is Invalid -> " & ruleAddon.name)
                                                LogEvent("DEBUG: Recreating Rule -> " & ruleAddon.name)

                                                Dim apiPayload = New deleteCustomRulesList_Params With {
                                                    .ruleId = rule.id,
                                                    .type = ruleAddon.type
                                                }

                                                If DeleteCustomRuleInBridaTix(objHost, _ACCESSURL, _APIKEY, apiPayload) Then
                                                    ' As with detection rules, a new copy is created
                                                    ' only when the delete of the mismatched remote rule
                                                    ' succeeded.
                                                    CreateCustomExclusionRuleInBridaTix(objHost, _ACCESSURL, _APIKEY, ruleId, cwaClientId)
                                                Else
                                                    LogEvent("DEBUG: Failed to Delete Rule to Recreate")
                                                End If
                                            End If
                                        End If
                                    End If

                                    'If rule exists and is disabled, handle deletion
                                    If rule IsNot Nothing Then
                                        If Not enabled Then

                                            'Delete if enabled config field is set to false
                                            Dim exlusionRule As CustomRules.CustomRule.Exclusion = LoadCustomExclusionRule(objHost, ruleId)
                                            LogEvent("DEBUG: Deleting Rule -> " & exlusionRule.name)

                                            Dim apiPayload = New deleteCustomRulesList_Params With {
                                                .ruleId = rule.id,
                                                .type = exlusionRule.type
                                            }

                                            If DeleteCustomRuleInBridaTix(objHost, _ACCESSURL, _APIKEY, apiPayload) Then
                                                LogEvent("DEBUG: Successfully deleted Rule")
                                                ' Keeps the fetched exclusion list consistent with
                                                ' the remote side for any later lookups in this
                                                ' pass.
                                                customExclusionRulesListFromGZ.Remove(rule)
                                            Else
                                                LogEvent("DEBUG: Failed to Delete Rule")
                                            End If
                                        End If
                                    End If

                                End If
                            Next
                        End If

                        ' With a single client requested, the client loop ends once that client
                        ' has been processed. This check sits inside the license success branch,
                        ' so it is not reached when that client's license call failed or
                        ' management is turned off.
                        If cwaClientId = _clientId Then
                            Exit For
                        End If
                    End If
                Else
                    ' The message comes from the service's error object for the failed license
                    ' call; no rule work is done for this company.
                    LogEvent(String.Format("DEBUG: Error while fetching license info for BridaTix comapany {0}, ex: {1}", gzCompanyId, response.error.message))
                End If
            Next

        Catch ex As Exception
            LogEvent("DEBUG: Error in Functions.customRulesCRUD")
            LogEvent("DEBUG: " & ex.Message)
        Finally
            LogEvent("DEBUG-ALL: FINISH Functions.customRulesCRUD")
        End Try

    End Sub

#End Region

End Module
