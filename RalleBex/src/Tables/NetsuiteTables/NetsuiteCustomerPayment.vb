' Reads records from NetSuite through the inherited connection and turns each search row into a
' plain object. It reads customer payments from a saved search the caller builds, and fulfillment
' component lines from a saved search filtered to one sales order. Both methods reset the search
' preferences on the shared connection, run the first search, then fetch further pages by search
' id and page index until a short page or a page-index error ends it. Each field is read in its
' own Try, so one bad column does not lose the row. Any exception restarts the whole search for up
' to four attempts, and Nothing is returned on failure.
Imports System.Collections.Generic
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
    Public Class NetsuiteCustomerPayment
        Inherits NetsuiteTable


        ''' <summary>
        ''' Returns one GEPayment per row of the caller's saved search, holding internal id,
        ''' external id, customer internal id and transaction date. Returns Nothing if NetSuite
        ''' reports an error other than a past-the-end page, or when retries run out.
        ''' </summary>
        Public Function getPaymentsFromSavedSearch(ByVal nsPayments As TransactionSearchAdvanced) As List(Of GEPayment)
            Dim iRetry As Integer = 0
            ' Stays Nothing until the first successful page, so the page-index check below can
            ' tell whether any page succeeded.
            Dim allPayments As List(Of GEPayment) = Nothing
            Do
                Try

                    ' Reset on every attempt so rows from a failed attempt are not added twice
                    ' when the search restarts.
                    allPayments = Nothing
                    ' A fresh preferences object replaces whatever another caller left on the
                    ' shared connection; the page size of 1000 matches the short-page test that
                    ' ends paging.
                    _NetSuiteConnection.searchPreferences = New SearchPreferences

                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
                    _NetSuiteConnection.searchPreferences.pageSize = 1000
                    _NetSuiteConnection.searchPreferences.pageSizeSpecified = True

                    Dim searchByNameResult As SearchResult = _NetSuiteConnection.RunSearch(nsPayments)
                    Do
                        If searchByNameResult.status.isSuccess Then
                            ' Created on the first successful page even if it has no rows, so a
                            ' search with no matches returns an empty list rather than Nothing.
                            If IsNothing(allPayments) Then allPayments = New List(Of GEPayment)
                            For Each Row As TransactionSearchRow In searchByNameResult.searchRowList
                                ' customer_entity is created up front so the nested internal_id
                                ' assignment below has an object to write to.
                                Dim oPayment As New GEPayment With {.customer_entity = New GECustomerEntity}
                                With oPayment

                                    Try
                                        If Not IsNothing(Row.basic.internalId) Then
                                            .internal_id = Row.basic.internalId(0).searchValue.internalId

                                        Else
                                            .internal_id = 0
                                        End If
                                    Catch ex As Exception
                                        ' Any failure reading this column, such as an empty array,
                                        ' falls back to 0 instead of dropping the row.
                                        .internal_id = 0
                                    End Try

                                    Try
                                        If Not IsNothing(Row.basic.externalId) Then
                                            .external_id = Row.basic.externalId(0).searchValue.externalId

                                        Else
                                            .external_id = ""
                                        End If
                                    Catch ex As Exception
                                        .external_id = ""
                                    End Try


                                    Try
                                        ' If entity itself is Nothing, indexing it throws and the
                                        ' Catch sets 0, so a row without a customer is still
                                        ' added.
                                        If Not IsNothing(Row.basic.entity(0).searchValue.internalId) Then
                                            .customer_entity.internal_id = Row.basic.entity(0).searchValue.internalId
                                        Else
                                            .customer_entity.internal_id = 0
                                        End If
                                    Catch ex As Exception
                                        .customer_entity.internal_id = 0
                                    End Try


                                    Try
                                        .created_date = Row.basic.tranDate(0).searchValue
                                    Catch ex As Exception
                                        .created_date = Nothing
                                    End Try

                                End With
                                allPayments.Add(oPayment)

                            Next
                            ' A page shorter than 1000 rows is the last one. With 2500 matches the
                            ' pages hold 1000, 1000 and 500, and the loop stops after the third
                            ' page without another request.
                            If searchByNameResult.searchRowList.Count < 1000 Then Exit Do
                            searchByNameResult = _NetSuiteConnection.RunSearchMoreWithId(searchByNameResult.searchId, searchByNameResult.pageIndex + 1)
                            Application.DoEvents()
                        Else

                            ' When the total is an exact multiple of 1000, the request for the
                            ' page after the last full one fails with this code. With 2000 matches
                            ' the third request lands here, and the 2000 rows already collected
                            ' are returned.
                            If searchByNameResult.status.statusDetail(0).code = StatusDetailCodeType.INVALID_SEARCH_PAGE_INDEX Then
                                If Not IsNothing(allPayments) Then
                                    Return allPayments
                                End If
                            End If



                            ' Any other failure is logged with the first status detail, and the
                            ' method gives up without retrying. This includes this code on the
                            ' first search, while allPayments is still Nothing.
                            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to get Customer Payments, " & searchByNameResult.status.statusDetail(0).code & " " & searchByNameResult.status.statusDetail(0).message, "")

                            Return Nothing
                        End If
                    Loop


                    ' Leaves the retry loop; it is reached only after the paging loop ends on a
                    ' short page.
                    Exit Do
                Catch ex As Exception
                    ' iRetry counts the retries already made. Exceptions with iRetry at 0, 1 and 2
                    ' restart the search, and a fourth exception fails, so there are at most four
                    ' attempts. Because Or does not short-circuit, HandleNetsuiteError runs for
                    ' every exception, and a Fail result ends the method at once.
                    If iRetry > 2 Or ModTransfer.clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    Else
                        iRetry = iRetry + 1
                    End If

                End Try
            Loop
            Return allPayments
        End Function

        ''' <summary>
        ''' Returns one FulFillComponentItem per row of saved search iSearchID, limited to
        ''' transactions created from sales order iSalesOrderInternalID. Returns Nothing on a
        ''' reported error other than a past-the-end page, or when retries run out.
        ''' </summary>
        Public Function getComponentItems(ByVal iSalesOrderInternalID As Integer, ByVal iSearchID As Integer) As List(Of FulFillComponentItem)
            Dim iRetry As Integer = 0
            Dim allItems As New List(Of FulFillComponentItem)
            Do
                Try

                    ' Emptied at the start of each attempt so a retry after an exception does not
                    ' repeat rows.
                    allItems.Clear()
                    _NetSuiteConnection.searchPreferences = New SearchPreferences

                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False

                    ' The saved search supplies the columns and its own filters; the criteria set
                    ' here add a createdFrom filter on top of them.
                    Dim nsSearch As New TransactionSearchAdvanced
                    nsSearch.savedSearchId = iSearchID
                    nsSearch.criteria = New TransactionSearch()

                    nsSearch.criteria.basic = New TransactionSearchBasic()
                    nsSearch.criteria.basic.createdFrom = New SearchMultiSelectField()

                    ' RecordRef takes the id as a string, so 12345 becomes "12345". anyOf with a
                    ' one-element array matches only that sales order.
                    Dim rec As New RecordRef() With {.internalId = CStr(iSalesOrderInternalID)}
                    nsSearch.criteria.basic.createdFrom.searchValue = New RecordRef() {rec}
                    nsSearch.criteria.basic.createdFrom.operator = SearchMultiSelectFieldOperator.anyOf
                    nsSearch.criteria.basic.createdFrom.operatorSpecified = True

                    Dim searchByNameResult As SearchResult = _NetSuiteConnection.RunSearch(nsSearch)
                    Do
                        If searchByNameResult.status.isSuccess Then
                            For Each Row As TransactionSearchRow In searchByNameResult.searchRowList
                                Dim oItem As New FulFillComponentItem
                                With oItem

                                    ' Each field has its own Try. A column that fails leaves
                                    ' only that field at its default, and the row is still
                                    ' added.
                                    Try
                                        If Not IsNothing(Row.basic.entity(0).searchValue.internalId) Then
                                            .entity_internalid = Row.basic.entity(0).searchValue.internalId
                                        End If
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        If Not IsNothing(Row.basic.tranId) Then
                                            .fullfillment_doc = Row.basic.tranId(0).searchValue

                                        End If
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        If Not IsNothing(Row.basic.internalId) Then
                                            .fullfillment_id = Row.basic.internalId(0).searchValue.internalId
                                        End If
                                    Catch ex As Exception
                                    End Try
                                    ' The createdFromJoin, itemNumberJoin and itemJoin columns are
                                    ' present only if the saved search returns them. When a column
                                    ' is absent, the access throws and the field keeps its default
                                    ' of 0 or Nothing.
                                    Try
                                        If Not IsNothing(Row.createdFromJoin.tranId(0).searchValue) Then
                                            .sales_doc = Row.createdFromJoin.tranId(0).searchValue
                                        End If
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        If Not IsNothing(Row.createdFromJoin.internalId(0).searchValue) Then
                                            .sales_id = Row.createdFromJoin.internalId(0).searchValue.internalId
                                        End If
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        If Not IsNothing(Row.itemNumberJoin.inventoryNumber(0).searchValue) Then
                                            .serial_no = Row.itemNumberJoin.inventoryNumber(0).searchValue
                                        End If
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        If Not IsNothing(Row.itemJoin.itemId(0).searchValue) Then
                                            .sku = Row.itemJoin.itemId(0).searchValue
                                        End If


                                    Catch ex As Exception

                                    End Try
                                End With
                                allItems.Add(oItem)

                            Next
                            ' Same paging rule as getPaymentsFromSavedSearch: a page under 1000
                            ' rows ends the search.
                            If searchByNameResult.searchRowList.Count < 1000 Then Exit Do
                            searchByNameResult = _NetSuiteConnection.RunSearchMoreWithId(searchByNameResult.searchId, searchByNameResult.pageIndex + 1)
                            Application.DoEvents()
                        Else


                            ' Unlike the payment search, this shortcut needs at least one
                            ' collected row, so a page-index error with an empty list is logged
                            ' and returns Nothing.
                            If searchByNameResult.status.statusDetail(0).code = StatusDetailCodeType.INVALID_SEARCH_PAGE_INDEX AndAlso allItems.Count > 0 Then
                                Return allItems
                            End If

                            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to retrieve Item Fulfillments , " & searchByNameResult.status.statusDetail(0).code & " " & searchByNameResult.status.statusDetail(0).message, "")

                            Return Nothing
                        End If
                    Loop


                    Exit Do
                Catch ex As Exception
                    If iRetry > 2 Or ModTransfer.clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    Else
                        iRetry = iRetry + 1
                    End If

                End Try
            Loop
            Return allItems
        End Function


        ''' <summary>
        ''' Holds one row from getComponentItems: the tranId and internal id of the found
        ''' transaction, the tranId and internal id of the sales order it was created from, the
        ''' entity id, the item id and the inventory number.
        ''' </summary>
        Public Class FulFillComponentItem
            Public customer As String
            Public entity_internalid As Integer
            Public fullfillment_doc As String
            Public fullfillment_id As Integer
            Public sales_doc As String
            Public sales_id As Integer
            Public serial_no As String
            Public sku As String
        End Class

        Public Class FulFillResult
            Public internalId As Integer
            Public externalId As String
            Public entity_internalid As Integer
            Public isModified As Boolean
            Public tranDate As DateTime
            Public InvoiceNumber As String
        End Class


    End Class
End Namespace
