' Creates remote custom groups, deployment packages and custom rules through BridaTix_API, and
' records the results in the host's database. CreateClientGroups reads the locations of one client
' that the acting user may access. For each location it makes a custom group and a deployment
' package, then upserts the package and its deployment flags into plugin tables. The rule
' functions load a stored detection or exclusion rule from plugin_ixrotix_gz_rules_edr and find
' remote rules by name by walking paged list results. CreateCustomDetectionRuleInBridaTix chains
' them in order: load, create remotely, look up by name, then write the remote id into the mapping
' table.
Imports System.Web.Script.Serialization
Imports SysaNex.PackageDetails.Definitions
Imports LabTech.Interfaces
Imports Newtonsoft.Json

Partial Module Functions

    ''' <summary>
    ''' Each location row is handled on its own, so a failed group or package skips only that
    ''' location. An exception thrown anywhere stops the remaining rows, but locations already
    ''' handled keep their remote objects and database rows.
    ''' </summary>
    Public Sub CreateClientGroups(ByVal objhost As IControlCenter, ByVal _ACCESSURL As String, ByVal _APIKEY As String, ByVal CWAclientid As Integer, ByVal GZCustomerID As String, Optional ByVal _locationId As Int32 = 0, Optional _fromDBHost As Boolean = False, Optional deploymentWorkstations As Boolean = False, Optional deploymentServers As Boolean = False, Optional deploymentMacOS As Boolean = False, Optional deploymentLinux As Boolean = False)
        ' When RMM unification registration is active, the method returns before logging, querying
        ' or calling the API, so nothing is created.
        If IntegrationStatusService.IsRmmUnificationRegistrationActive(objhost) Then
            Return
        End If

        Try
            LogEvent("DEBUG-ALL: START Functions.CreateClientGroups", False)


            Dim parameters As New List(Of IQueryParameter)
            Dim hostDB As IDatabaseAccess = objhost
            Dim agentusername As String
            ' With _fromDBHost set, "root" is used as the user name for the permission join;
            ' otherwise the first user reported by the host is used.
            If Not _fromDBHost Then agentusername = objhost.GetUser(0).Name Else agentusername = "root"
            parameters.Add(New QueryParameter With {.Name = "@UserName", .Data = agentusername})
            parameters.Add(New QueryParameter With {.Name = "@ClientID", .Data = CWAclientid})
            parameters.Add(New QueryParameter With {.Name = "@LocationID", .Data = _locationId})

            Dim co As ClientInfo = objhost.GetClient(CWAclientid)

            ' The joins through usersec and users limit results to locations whose client the
            ' named user has rights to. DISTINCT collapses the duplicate rows that appear when the
            ' user has several usersec rows for the same client.
            dim query as Text.StringBuilder = new Text.StringBuilder("SELECT DISTINCT l.LocationID, l.Name FROM `Locations` l JOIN `usersec` ON (usersec.`clientid` = l.`ClientID`) JOIN `users` ON (users.`userid` = usersec.`UserID`) WHERE `users`.name = @UserName AND l.clientid = @ClientID")

            ' The default _locationId of 0 selects every permitted location of the client. A value
            ' such as 12 narrows the result to that location, which must still pass the user
            ' check, so an unpermitted id yields no rows and no work.
            if _locationId > 0 then
                query.Append(" AND l.`LocationID` = @LocationID")
            end if

            Dim pq As New ParameterizedQuery With
                {
                    .Query = query.ToString(),
                    .Parameters = parameters
                }

            ' Each row produces one group and one package, named from the location's Name column,
            ' with GZCustomerID as the parent and company.
            For Each dRow As DataRow In hostDB.ParameterizedQuery(pq).Tables(0).Rows

                Dim newGZGroup As New createCustomGroup_Details With {.groupName = dRow("Name"), .parentId = GZCustomerID}

                LogEvent("DEBUG: Creating Client Group - " & newGZGroup.groupName & " (" & co.Name & ")", False)

                Dim customGroupInfo As BridaTix_API_Response_createCustomGroup = BridaTix_API.createCustomGroup(_ACCESSURL, _APIKEY, newGZGroup)

                Dim GZGroupID As String
                ' A create error is treated as "the group may already exist". The group is found
                ' by name under the customer's computers-and-groups container, and the package
                ' work continues with that id.
                If checkPropertyExists(customGroupInfo, "error") Then
                    LogEvent("DEBUG: Failed to create Client Group with error - " & customGroupInfo.error.data.details, False)
                    LogEvent("DEBUG: Attempting to Locate Group ID and create Packages", False)
                    Dim computersAndGroupsID As String = _getComputersAndGroupsIDByGZCustomerID(objhost, _ACCESSURL, _APIKEY, GZCustomerID)
                    GZGroupID = _getCustomGroupIDByParentIDandName(objhost, _ACCESSURL, _APIKEY, computersAndGroupsID, newGZGroup.groupName)
                    If IsNothing(GZGroupID) Then
                        LogEvent("DEBUG: Unable to Locate Custom Group cannot proceed.", False)
                        Continue For
                    End If
                Else
                    GZGroupID = customGroupInfo.result
                End If

                Dim serializer As New JavaScriptSerializer

                ' The client's stored package JSON is deserialized again on every iteration, so
                ' per-location edits to name, group and modules start from a fresh template each
                ' time.
                Dim newGZPackage As PackageDetails.Create = serializer.Deserialize(Of PackageDetails.Create)(_getCLIENTPACKAGE(objhost, CWAclientid))
                newGZPackage.companyId = GZCustomerID
                ' For client "ClientA" and location "Main", this gives "CWA Deployment Package -
                ' ClientA\Main". The same string is matched against existing package names when a
                ' duplicate is reported below.
                newGZPackage.packageName = "CWA Deployment Package - " & co.Name & "\" & dRow("Name")
                newGZPackage.description = co.Name & "\" & dRow("Name") & " [Generated by CWA]"
                newGZPackage.settings.customGroupId = GZGroupID

                ' Licence details are fetched per location for the package's company and decide
                ' which optional modules stay enabled.
                Dim params As New getLicenseInfo_Params With {.companyId = newGZPackage.companyId}
                Dim licInfo As BridaTix_API_Response_getLicenseInfo = BridaTix_API.getLicenseInfo(_ACCESSURL, _APIKEY, params)

                ' A module stays at 1 only when the licence allows it and the template enables it;
                ' otherwise it is cleared to Nothing. For example, a template with encryption = 1
                ' and manageEncryption False sends encryption as Nothing.
                If licInfo.result.manageEncryption AndAlso newGZPackage.modules.encryption = 1 Then
                    newGZPackage.modules.encryption = 1
                Else
                    newGZPackage.modules.encryption = Nothing
                End If

                If licInfo.result.managePatchManagement AndAlso newGZPackage.modules.patchManagement = 1 Then
                    newGZPackage.modules.patchManagement = 1
                Else
                    newGZPackage.modules.patchManagement = Nothing
                End If
                If licInfo.result.manageEventCorrelator AndAlso newGZPackage.modules.edrSensor = 1 Then
                    newGZPackage.modules.edrSensor = 1
                Else
                    newGZPackage.modules.edrSensor = Nothing
                End If

                LogEvent("DEBUG: Creating Deployment Package - " & newGZPackage.packageName, False)
                Dim newPackageID As BridaTix_API_Response_createPackage = BridaTix_API.createPackage(_ACCESSURL, _APIKEY, newGZPackage)

                ' Only a same-name collision is recovered: matching packages are deleted and
                ' creation is tried once more. Any other error, or a second failure, skips this
                ' location without writing database rows.
                If checkPropertyExists(newPackageID, "error") Then
                    If newPackageID.error.data.details.Contains("A package with the same name already exists") Then
                        LogEvent("DEBUG: Existing package found; Removing and trying again.", False)

                        ' Listing starts at page 1 with 30 packages per page for the customer.
                        Dim cGPLparams As New getPackagesList_Params With {.companyId = GZCustomerID, .perPage = 30, .page = 1}
                        Dim gzPackageList As BridaTix_API_Response_getPackagesList = BridaTix_API.getPackagesList(_ACCESSURL, _APIKEY, cGPLparams)

                        Dim pageCounter As Integer = 0

                        ' The loop runs pagesCount times, taken from the first response. Each pass
                        ' fetches the page currently set in cGPLparams and deletes every item
                        ' whose name equals the new package name.
                        While pageCounter < gzPackageList.result.pagesCount
                            gzPackageList = BridaTix_API.getPackagesList(_ACCESSURL, _APIKEY, cGPLparams)

                            For Each packageItem In gzPackageList.result.items
                                If packageItem.name.equals(newGZPackage.packageName) Then
                                    LogEvent("DEBUG: Deleting Deployment Package - " & packageItem.name & " ID: " & packageItem.id, False)

                                    Dim DeletePackageParams As New deletePackageParams With {.packageId = packageItem.id}
                                    Dim DeletePackageResults As bridaTix_API_Response_deletePackage = BridaTix_API.deletePackage(_ACCESSURL, _APIKEY, DeletePackageParams)
                                End If
                            Next

                            pageCounter += 1
                            ' The next request uses the page number reported by the response plus
                            ' one, so with pagesCount 3 the passes request pages 1, 2 and 3.
                            cGPLparams.page = gzPackageList.result.page + 1
                        End While

                        LogEvent("DEBUG: Creating Deployment Package - " & newGZPackage.packageName, False)
                        newPackageID = BridaTix_API.createPackage(_ACCESSURL, _APIKEY, newGZPackage)

                        If checkPropertyExists(newPackageID, "error") Then
                            LogEvent("DEBUG: Failed to create Package with error - " & newPackageID.error.data.details, False)
                            Continue For
                        End If
                    Else
                        LogEvent("DEBUG: Failed to create Package with error - " & newPackageID.error.data.details, False)
                        Continue For
                    End If
                End If

                Dim GZLocationID As Integer = Convert.ToInt32(dRow("LocationID"))
                ' The first entry of result.records is used as the package id for both database
                ' writes below.
                Dim GZPackageID As String = newPackageID.result.records(0)

                parameters = New List(Of IQueryParameter) From {
                    New QueryParameter("@packageId", GZPackageID),
                    New QueryParameter("@companyId", newGZPackage.companyId),
                    New QueryParameter("@name", newGZPackage.packageName)
                }

                ' On a duplicate key, companyId and name are refreshed for the existing packageId
                ' row instead of failing.
                Database.setSQLValue(objhost, "INSERT INTO `plugin_ixrotix_gz_packages` (`packageId`, `companyId`, `name`) VALUES (@packageId, @companyId, @name) ON DUPLICATE KEY UPDATE `companyId` = VALUES(companyId), `name` = VALUES(name)", parameters)

                ' Convert.ToInt32 on a Boolean yields 1 for True and 0 for False, matching the
                ' integer flag columns.
                Dim deploymentWs As Integer = Convert.ToInt32(deploymentWorkstations)
                Dim deploymentSvr As Integer = Convert.ToInt32(deploymentServers)
                Dim deploymentOSX As Integer = Convert.ToInt32(deploymentMacOS)
                Dim deploymentLnx As Integer = Convert.ToInt32(deploymentLinux)

                parameters = New List(Of IQueryParameter) From {
                    New QueryParameter("@LocationID", GZLocationID),
                    New QueryParameter("@Workstations", deploymentWs),
                    New QueryParameter("@Servers", deploymentSvr),
                    New QueryParameter("@MacOS", deploymentOSX),
                    New QueryParameter("@Linux", deploymentLnx),
                    New QueryParameter("@PackageID", GZPackageID),
                    New QueryParameter("@ClientID", co.ClientID)
                }

                ' The deployment row is stamped with UTC_TIMESTAMP(). On a duplicate key, the
                ' package id, the four flags and lastUpdated are replaced, while ClientID and
                ' LocationID are left as they were.
                Database.setSQLValue(objhost, "INSERT INTO `plugin_ixrotix_gz_deployment` (`ClientID`, `LocationID`, `Workstations`, `Servers`, `MacOS`, `Linux`, `PackageID`, `lastUpdated`) VALUES (@ClientID, @LocationID, @Workstations, @Servers, @MacOS, @Linux, @PackageID, UTC_TIMESTAMP()) ON DUPLICATE KEY UPDATE `PackageID` = VALUES(`PackageID`), `Workstations` = VALUES(`Workstations`), `Servers` = VALUES(`Servers`), `MacOS` = VALUES(`MacOS`), `Linux` = VALUES(`linux`), `lastUpdated` = VALUES(`lastUpdated`)", parameters)
            Next

        Catch ex As Exception
            ' Only the message is logged; the exception is not rethrown, so callers cannot tell
            ' from the return whether any location failed.
            LogEvent("DEBUG: " & ex.Message, False)
        Finally
            LogEvent("DEBUG-ALL: END  Functions.CreateClientGroups", False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns whatever Database.getSQLValue yields for the Name column of the given client;
    ''' clientId is passed as a parameter, not spliced into the SQL.
    ''' </summary>
    Public Function GetClientNameByClientId(ByVal _objHost As IControlCenter, ByVal clientId As String) As String
        Dim parameters As New List(Of IQueryParameter) From {
            New QueryParameter("@ClientID", clientId)
        }

        Return Database.getSQLValue(_objHost, "SELECT Name FROM clients WHERE ClientID = @ClientID", parameters)
    End Function

    ''' <summary>
    ''' True when at least one row in commands for this computer has Status 2 and Command 1070.
    ''' </summary>
    Public Function InstallCommandIsExecuting(ByVal _objHost As IControlCenter, ByVal computerId As String) As Boolean
        Dim parameters As New List(Of IQueryParameter) From {
            New QueryParameter("@ComputerID", computerId),
            New QueryParameter("@CommandID", 1070)
        }

        Return Database.getSQLValue(_objHost, "SELECT COUNT(*) FROM `commands` WHERE ComputerID = @ComputerID and Status = 2 and Command = @CommandID", parameters) > 0
    End Function

    ''' <summary>
    ''' Reads name, description, settings and tags with four separate single-column queries that
    ''' share one parameter list. settings and tags hold JSON text and are turned into typed objects
    ''' by Json.NET.
    ''' </summary>
    Public Function LoadCustomDetectionRule(ByVal objHost As IControlCenter, ByVal ruleId As Integer) As CustomRules.CustomRule.Detection
        Try
            LogEvent("DEBUG-ALL: START functions.loadCustomDetectionRule", False)
            Dim parameters As New List(Of IQueryParameter) From {
                New QueryParameter() With {
                    .Name = "@ruleId",
                    .Data = ruleId
                }
            }

            Dim ruleName As String = Database.getSQLValue(objhost, "SELECT `name` FROM `plugin_ixrotix_gz_rules_edr` WHERE `ruleId` = @ruleId", parameters)
            Dim ruleDescription As String = Database.getSQLValue(objhost, "SELECT `description` FROM `plugin_ixrotix_gz_rules_edr` WHERE `ruleId` = @ruleId", parameters)
            Dim ruleSettings As String = Database.getSQLValue(objhost, "SELECT `settings` FROM `plugin_ixrotix_gz_rules_edr` WHERE `ruleId` = @ruleId", parameters)
            Dim ruleTags As String = Database.getSQLValue(objhost, "SELECT `tags` FROM `plugin_ixrotix_gz_rules_edr` WHERE `ruleId` = @ruleId", parameters)

            ' The type is always set to DETECTION here, whatever the stored row contains.
            Dim detectionRule = New CustomRules.CustomRule.Detection() With {
                .name = ruleName,
                .description = ruleDescription,
                .type = CustomRules.Enumerators.RuleTypes.DETECTION,
                .settings = JsonConvert.DeserializeObject(Of CustomRules.Settings.Detection)(ruleSettings),
                .tags = JsonConvert.DeserializeObject(Of List(Of String))(ruleTags)
            }

            Return detectionRule
        Catch ex As Exception
            LogEvent("DEBUG: Error in functions.loadCustomDetectionRule", False)
            LogEvent("DEBUG: " & ex.Message, False)
            ' Any failure, including malformed JSON in settings or tags, is logged and turned into
            ' Nothing, which CreateCustomDetectionRuleInBridaTix treats as "unable to load".
            Return Nothing
        Finally
            LogEvent("DEBUG-ALL: FINISH Functions.loadCustomDetectionRule", False)
        End Try
    End Function

    ''' <summary>
    ''' Mirrors LoadCustomDetectionRule against the same table, but deserializes settings as
    ''' exclusion settings and fixes the type to EXCLUSION.
    ''' </summary>
    Public Function LoadCustomExclusionRule(ByVal objHost As IControlCenter, ByVal ruleId As Integer) As CustomRules.CustomRule.Exclusion
        Try
            LogEvent("DEBUG-ALL: START functions.loadCustomDetectionRule", False)
            Dim parameters As New List(Of IQueryParameter) From {
                New QueryParameter() With {
                    .Name = "@ruleId",
                    .Data = ruleId
                }
            }

            Dim ruleName As String = Database.getSQLValue(objhost, "SELECT `name` FROM `plugin_ixrotix_gz_rules_edr` WHERE `ruleId` = @ruleId", parameters)
            Dim ruleDescription As String = Database.getSQLValue(objhost, "SELECT `description` FROM `plugin_ixrotix_gz_rules_edr` WHERE `ruleId` = @ruleId", parameters)
            Dim ruleSettings As String = Database.getSQLValue(objhost, "SELECT `settings` FROM `plugin_ixrotix_gz_rules_edr` WHERE `ruleId` = @ruleId", parameters)
            Dim ruleTags As String = Database.getSQLValue(objhost, "SELECT `tags` FROM `plugin_ixrotix_gz_rules_edr` WHERE `ruleId` = @ruleId", parameters)

            Dim exclusionRule = New CustomRules.CustomRule.Exclusion() With {
                .name = ruleName,
                .description = ruleDescription,
                .type = CustomRules.Enumerators.RuleTypes.EXCLUSION,
                .settings = JsonConvert.DeserializeObject(Of CustomRules.Settings.Exclusion)(ruleSettings),
                .tags = JsonConvert.DeserializeObject(Of List(Of String))(ruleTags)
            }

            Return exclusionRule
        Catch ex As Exception
            LogEvent("DEBUG: Error in functions.loadCustomDetectionRule", False)
            LogEvent("DEBUG: " & ex.Message, False)
            Return Nothing
        Finally
            LogEvent("DEBUG-ALL: FINISH Functions.loadCustomDetectionRule", False)
        End Try
    End Function

    ''' <summary>
    ''' Resolves the remote company id from the client id, then pages through the detection rules of
    ''' that company. It returns the first rule whose name equals _ruleName, or Nothing when none
    ''' matches or an error occurs.
    ''' </summary>
    Public Function FindCustomDetectionRuleByName(ByVal objHost As IControlCenter, ByVal _ACCESSURL As String, ByVal _APIKEY As String, ByVal clientId As Integer, ByVal _ruleName As String) As CustomRules.CustomRule.Detection
        Try
            LogEvent("DEBUG-ALL: START Functions.FindCustomDetectionRuleByName", False)

            Dim cGPLparams As New getCustomRulesList_Params With {.companyId = _getGZCompanyIDByCWAClientID(objhost, clientId), .type = CustomRules.Enumerators.RuleTypes.DETECTION}
            Dim gzDetectionRuleList As BridaTix_API_Response_getCustomRulesList = BridaTix_API.getCustomRulesList(_ACCESSURL, _APIKEY, cGPLparams)

            ' The response fetched above is reused while the page value is 1 or less, and later
            ' pages are requested only after page has been advanced. The loop ends once page
            ' passes pagesCount, for example after page 3 when pagesCount is 3.
            While cGPLparams.page <= gzDetectionRuleList.result.pagesCount
                If cGPLparams.page > 1 Then
                    gzDetectionRuleList = BridaTix_API.getCustomRulesList(_ACCESSURL, _APIKEY, cGPLparams)
                End If

                For Each ruleItem As Object In gzDetectionRuleList.result.items
                    If ruleItem.name.Equals(_ruleName) Then
                        ' TryCast yields Nothing instead of throwing when the list item is not a
                        ' Detection instance, so a name match can still return Nothing.
                        Return TryCast(ruleItem, CustomRules.CustomRule.Detection)
                    End If
                Next

                ' The next page comes from the page number in the response, not from a local
                ' counter.
                cGPLparams.page = gzDetectionRuleList.result.page + 1
            End While

            Return Nothing
        Catch ex As Exception
            LogEvent("DEBUG: Error in Functions.FindCustomDetectionRuleByName", False)
            LogEvent("DEBUG: " & ex.Message, False)
            Return Nothing
        Finally
            LogEvent("DEBUG-ALL: FINISH Functions.FindCustomDetectionRuleByName", False)
        End Try
    End Function

    ''' <summary>
    ''' Same paging and first-match rules as FindCustomDetectionRuleByName, filtered to EXCLUSION
    ''' rules.
    ''' </summary>
    Public Function FindCustomExclusionRuleByName(ByVal objHost As IControlCenter, ByVal _ACCESSURL As String, ByVal _APIKEY As String, ByVal clientId As Integer, ByVal _ruleName As String) As CustomRules.CustomRule.Exclusion
        Try
            LogEvent("DEBUG-ALL: START Functions.FindCustomExclusionRuleByName", False)

            Dim cGPLparams As New getCustomRulesList_Params With {.companyId = _getGZCompanyIDByCWAClientID(objhost, clientId), .type = CustomRules.Enumerators.RuleTypes.EXCLUSION}
            Dim gzExclusionRuleList As BridaTix_API_Response_getCustomRulesList = BridaTix_API.getCustomRulesList(_ACCESSURL, _APIKEY, cGPLparams)

            While cGPLparams.page <= gzExclusionRuleList.result.pagesCount
                If cGPLparams.page > 1 Then
                    gzExclusionRuleList = BridaTix_API.getCustomRulesList(_ACCESSURL, _APIKEY, cGPLparams)
                End If

                For Each ruleItem As Object In gzExclusionRuleList.result.items
                    If ruleItem.name.Equals(_ruleName) Then
                        ' The matched item is serialized to JSON and read back as an Exclusion, so
                        ' its fields are copied by JSON name rather than by type conversion.
                        Return JsonConvert.DeserializeObject(Of CustomRules.CustomRule.Exclusion)(JsonConvert.SerializeObject(ruleItem))
                    End If
                Next

                cGPLparams.page = gzExclusionRuleList.result.page + 1
            End While

            Return Nothing
        Catch ex As Exception
            LogEvent("DEBUG: Error in Functions.FindCustomExclusionRuleByName", False)
            LogEvent("DEBUG: " & ex.Message, False)
            Return Nothing
        Finally
            LogEvent("DEBUG-ALL: FINISH Functions.FindCustomExclusionRuleByName", False)
        End Try
    End Function

    ''' <summary>
    ''' Steps must run in this order: load the local rule, assign the remote company, create it
    ''' remotely, then look it up by name to get its id. The create response is only checked for an
    ''' error, so the id comes from the lookup. Returns Nothing at any failing step.
    ''' </summary>
    Public Function CreateCustomDetectionRuleInBridaTix(ByVal objHost As IControlCenter, ByVal _ACCESSURL As String, ByVal _APIKEY As String, ByVal ruleId As Integer, ByVal clientId As Integer) As CustomRules.CustomRule.Detection
        Try
            LogEvent("DEBUG-ALL: START Functions.CreateCustomDetectionRuleInBridaTix", False)

            Dim detectionRuleToCreate As CustomRules.CustomRule.Detection

            detectionRuleToCreate = LoadCustomDetectionRule(objHost, ruleId)

            If detectionRuleToCreate IsNot Nothing Then
                LogEvent("DEBUG: Creating Rule in BridaTix -> " & detectionRuleToCreate.name, False)
                ' companyId is set on the loaded object before sending, because
                ' LoadCustomDetectionRule does not set it.
                detectionRuleToCreate.companyId = _getGZCompanyIDByCWAClientID(objHost, clientId)
                Dim response As Bridatix_API_Response_createCustomRule = BridaTix_API.createCustomRule(_ACCESSURL, _APIKEY, detectionRuleToCreate)
                If Functions.checkPropertyExists(response, "error") Then
                    LogEvent("DEBUG: Error Creating Custom Rule", False)
                    LogEvent("DEBUG: " & response.error.data.details, False)
                    Return Nothing
                Else
                    ' Lookup is by name only, so if several remote rules share this name, the
                    ' first one found supplies the id.
                    Dim createdDetectionRule As CustomRules.CustomRule.Detection = FindCustomDetectionRuleByName(objHost, _ACCESSURL, _APIKEY, clientId, detectionRuleToCreate.name)

                    If createdDetectionRule IsNot Nothing Then
                        LogEvent("DEBUG: Rule Created with ID -> " & createdDetectionRule.id, False)

                        Dim parameters As New List(Of IQueryParameter) From {
                            New QueryParameter() With {
                                .Name = "@ruleId",
                                .Data = ruleId
                            },
                            New QueryParameter() With {
                                .Name = "@clientId",
                                .Data = clientId
                            },
                            New QueryParameter() With {
                                .Name = "@bridatixId",
                                .Data = createdDetectionRule.id
                            }
                        }

                        ' This UPDATE only changes an existing mapping row for this ruleId and
                        ' clientId. If no such row exists, nothing is stored, yet the created rule
                        ' is still returned.
                        Database.setSQLValue(objHost, "UPDATE `plugin_ixrotix_gz_rules_edr_mappings` SET `bridatixId` = @bridatixId WHERE `ruleId` = @ruleId AND `clientId` = @clientId", parameters)

                        Return createdDetectionRule
                    Else
                        LogEvent("DEBUG: Unable to Verify Rule Creation", False)
                        Return Nothing
                    End If
                End If
            Else
                LogEvent("DEBUG: Unable to load rule details.", False)
                Return Nothing
            End If
        Catch ex As Exception
            LogEvent("DEBUG: Error in Functions.CreateCustomDetectionRuleInBridaTix", False)
            LogEvent("DEBUG: " & ex.Message, False)
            ' The exception is swallowed after logging, so a remote rule may exist even though
            ' Nothing is returned.
            Return Nothing
        Finally
            LogEvent("DEBUG-ALL: FINISH Functions.CreateCustomDetectionRuleInBridaTix", False)
        End Try
    End Function

End Module
