' Stores a client's EDR rule choices by upserting each detection and each exclusion rule row into
' one rule-mapping table through the control center's parameterized query API. After both loops it
' runs customRulesCRUD with the same client and with the access URL and API key given at
' construction. Each loop issues one query per row, so an empty table only skips its own loop, and
' customRulesCRUD is still called.
Imports LabTech.Interfaces

Public Class EdrRulesService
    Private ReadOnly _controlCenter As IControlCenter6
    Private ReadOnly _accessUrl As String
    Private ReadOnly _apiKey As String

    Public Sub New(controlCenter As IControlCenter6, accessUrl As String, apiKey As String)
        _controlCenter = controlCenter
        _accessUrl = accessUrl
        _apiKey = apiKey
    End Sub

    Public Sub WriteEdrRules(clientId As Integer, detectionRulesDataTable As DataTable, exclusionRulesDataTable As DataTable, Optional clientsWithAssociationDataSet As DataTable = Nothing)
        For Each rowDetectionRules As DataRow In detectionRulesDataTable.Rows
            Dim queryParams = New List(Of IQueryParameter) From {
                New QueryParameter() With {
                    .Name = "@ruleId",
                    .Data = rowDetectionRules("id")
                },
                New QueryParameter() With {
                    .Name = "@clientId",
                    .Data = clientId
                },
                New QueryParameter() With {
                    .Name = "@enabled",
                    .Data = rowDetectionRules("selected")
                }
            }
            ' If the insert collides on a unique key of the table, ON DUPLICATE KEY UPDATE
            ' overwrites only enabled, so saving the same rule again changes its flag instead of
            ' failing the query.
            Dim registerParamQuery = New ParameterizedQuery3 With {
                .Query = "INSERT INTO `plugin_ixrotix_gz_rules_edr_mappings` (`ruleId`, `clientId`, `enabled`) VALUES (@ruleId, @clientId, @enabled) ON DUPLICATE KEY UPDATE `enabled` = VALUES(enabled)",
                .Parameters = queryParams
            }

            _controlCenter.ParameterizedQuery(registerParamQuery)
        Next

        ' Exclusion rules use the same table and statement as detection rules, so a stored row
        ' does not record which of the two lists it came from.
        For Each rowExclusionRules As DataRow In exclusionRulesDataTable.Rows
            Dim queryParams = New List(Of IQueryParameter) From {
                New QueryParameter() With {
                    .Name = "@ruleId",
                    .Data = rowExclusionRules("id")
                },
                New QueryParameter() With {
                    .Name = "@clientId",
                    .Data = clientId
                },
                New QueryParameter() With {
                    .Name = "@enabled",
                    .Data = rowExclusionRules("selected")
                }
            }
            Dim registerParamQuery = New ParameterizedQuery3 With {
                .Query = "INSERT INTO `plugin_ixrotix_gz_rules_edr_mappings` (`ruleId`, `clientId`, `enabled`) VALUES (@ruleId, @clientId, @enabled) ON DUPLICATE KEY UPDATE `enabled` = VALUES(enabled)",
                .Parameters = queryParams
            }

            _controlCenter.ParameterizedQuery(registerParamQuery)
        Next

        ' This is reached only after every row above has been written; if any query throws, it
        ' does not run.
        customRulesCRUD(_controlCenter, _accessUrl, _apiKey, clientId, 0, clientsWithAssociationDataSet)
    End Sub
End Class
