' Declares three severity ticket categories with fixed GUIDs, plus routines that keep the GUID
' mapping table in step with the infocategory table. InsertTicketCategory first resolves the
' mapped ID through getTicketCategoryIdByGUID and then checks that infocategory still holds that
' ID. Only when the mapping is absent, or points at a missing row, does it insert the category and
' record a mapping to the ID it then finds by name.
Imports LabTech

''' <summary>
''' Severity ticket categories. Each one is tracked by its GUID through
''' plugin_ixrotix_gz_category_mapping.
''' </summary>
Module TicketCategories

    ''' <summary>
    ''' Only GUID, name and description are set; every other field keeps its default and is passed
    ''' as-is to the insert.
    ''' </summary>
    Public ReadOnly TicketCategory_Ixrotix_Severity_Low As New TicketCategory() With {
                                                                                          .GUID = Guid.Parse("84227f3c-56ee-11ec-8bb3-00155d5fed02"),
                                                                                          .CategoryName = "Ixrotix BridaTix Severity - Low",
                                                                                          .Description = "Ixrotix BridaTix Severity - Low"
                                                                                          }
    Public ReadOnly TicketCategory_Ixrotix_Severity_Medium As New TicketCategory() With {
                                                                                         .GUID = Guid.Parse("8f9cbc7b-56ee-11ec-8bb3-00155d5fed02"),
                                                                                         .CategoryName = "Ixrotix BridaTix Severity - Medium",
                                                                                         .Description = "Ixrotix BridaTix Severity - Medium"
                                                                                         }
    Public ReadOnly TicketCategory_Ixrotix_Severity_High As New TicketCategory() With {
                                                                                          .GUID = Guid.Parse("92b808b1-56ee-11ec-8bb3-00155d5fed02"),
                                                                                          .CategoryName = "Ixrotix BridaTix Severity - High",
                                                                                          .Description = "Ixrotix BridaTix Severity - High"
                                                                                          }

    ''' <summary>
    ''' Returns the mapped infocategory ID, or 0 when there is no mapping. A failed lookup is
    ''' logged and rethrown.
    ''' </summary>
    Public Function getTicketCategoryIdByGUID(ByRef DBHost As Interfaces.IDatabaseAccess, ByVal Guid As Guid) As Int32
        Try
            LogEvent("DEBUG-ALL: START getTicketCategoryIdByGUID", False, Nothing)
            Dim queryParameters As List(Of Interfaces.IQueryParameter) = New List(Of Interfaces.IQueryParameter) From {
                New Interfaces.QueryParameter With {
                    .Name = "@GUID",
                    .Data = Guid.ToString
                }
            }
            ' The UNION ALL (SELECT 0) branch adds a fallback row so a result row exists even on a
            ' miss, and LIMIT 1 keeps a single row. A miss therefore reads as 0 instead of
            ' throwing on row 0.
            Dim parameterizedQuery As Interfaces.ParameterizedQuery3 = New Interfaces.ParameterizedQuery3 With {
                .Query = "SELECT `categoryId` FROM `plugin_ixrotix_gz_category_mapping` WHERE `categoryGuid` = @GUID UNION ALL (SELECT 0) LIMIT 1",
                .Parameters = queryParameters
            }

            Dim result = 0
            Using result_TableView As DataSet = DBHost.ParameterizedQuery(parameterizedQuery)
                ' categoryId comes back as Object and is converted implicitly to the Integer
                ' inferred from the 0 initializer.
                result = result_TableView.Tables(0).Rows.Item(0).Item("categoryId")
            End Using

            Return result
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Throw
        Finally
            LogEvent("DEBUG-ALL: FINISH getTicketCategoryIdByGUID", False, Nothing)
        End Try

        ' Nothing converts to 0 for Int32. A failure is rethrown above, so it never reaches here.
        Return Nothing
    End Function


    ''' <summary>
    ''' No return type is declared, so it returns Object, and every path ends at Return Nothing.
    ''' Errors are logged and swallowed, so the caller gets no result to tell success from failure.
    ''' </summary>
    Public Function InsertTicketCategory(ByRef DBHost As Interfaces.IDatabaseAccess, ByVal ticketCategory As TicketCategory)
        Try
            LogEvent("DEBUG-ALL: START InsertTicketCategory", False, Nothing)
            Dim insertRecord As Boolean = False
            ' A failed lookup is rethrown by getTicketCategoryIdByGUID and lands in this method's
            ' catch, so nothing is inserted in that case.
            Dim ticketCategoryId As Int32 = getTicketCategoryIdByGUID(DBHost, ticketCategory.GUID)
            If ticketCategoryId > 0 Then
                Dim queryParameters As List(Of Interfaces.IQueryParameter) = New List(Of Interfaces.IQueryParameter) From {
                    New Interfaces.QueryParameter With {
                        .Name = "@ID",
                        .Data = ticketCategoryId
                    }
                }
                ' A mapping can point at a row that is gone. For example, if the mapping holds 57
                ' but infocategory has no row 57, the fallback row gives 0, insertRecord becomes
                ' True and the category is inserted again.
                If CInt(Database.getSQLValue(DBHost, "SELECT `ID` FROM `infocategory` WHERE `ID` = @ID UNION ALL (SELECT 0) LIMIT 1", queryParameters)) = 0 Then
                    insertRecord = True
                End If
            Else
                insertRecord = True
            End If

            If insertRecord Then
                ' @CategoryGuid is not used by the insert, but this same list is reused for the
                ' lookup by name and for the mapping write below.
                Dim queryParameters As List(Of Interfaces.IQueryParameter) = New List(Of Interfaces.IQueryParameter) From {
                    New Interfaces.QueryParameter("@ID", ticketCategory.ID),
                    New Interfaces.QueryParameter("@CategoryGuid", ticketCategory.GUID.ToString()),
                    New Interfaces.QueryParameter("@CategoryName", ticketCategory.CategoryName),
                    New Interfaces.QueryParameter("@Related", ticketCategory.Related),
                    New Interfaces.QueryParameter("@Keywords", ticketCategory.Keywords),
                    New Interfaces.QueryParameter("@Description", ticketCategory.Description),
                    New Interfaces.QueryParameter("@Image", ticketCategory.Image),
                    New Interfaces.QueryParameter("@ListHide", ticketCategory.ListHide)
                }
                Dim parameterizedQuery As Interfaces.ParameterizedQuery = New Interfaces.ParameterizedQuery With {
                    .Query = "INSERT INTO `infocategory` (`ID`, `CategoryName`, `Related`, `Keywords`, `Description`, `image`, `ListHide`) VALUES (@ID, @CategoryName, @Related, @Keywords, @Description, @Image, @ListHide)",
                    .Parameters = queryParameters
                }
                DBHost.ParameterizedNonQuery(parameterizedQuery)

                ' The new row's ID is looked up by CategoryName after the insert rather than
                ' returned by the insert itself.
                Dim InsertId As Int32 = Database.getSQLValue(DBHost, "SELECT `ID` FROM `infocategory` WHERE `CategoryName` = @CategoryName", queryParameters)
                ' A result of 0 or less leaves the mapping untouched, so a later call will try the
                ' insert again.
                If InsertId > 0 Then
                    LogEvent("DEBUG: Created Ticket Category with ID: " & InsertId, False, Nothing)

                    ' @InsertId is appended so that one parameter list serves the REPLACE, which
                    ' removes any row sharing a unique key with the new one before writing it.
                    queryParameters.Add(New Interfaces.QueryParameter("@InsertId", InsertId))
                    Database.setSQLValue(DBHost, "REPLACE INTO `plugin_ixrotix_gz_category_mapping` (`categoryGuid`, `categoryId`) VALUES (@CategoryGuid, @InsertId)", queryParameters)
                End If
            End If
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            LogEvent("DEBUG-ALL: FINISH InsertScript", False, Nothing)
        End Try
        Return Nothing
    End Function

End Module
