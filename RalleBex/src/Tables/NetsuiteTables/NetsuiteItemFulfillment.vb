' Reads item fulfilment transactions from NetSuite over SOAP in three shapes: full ItemFulfillment
' records from a basic search, flattened FulFillResult rows from an advanced or saved search, and
' FulFillComponentItem rows for one sales order. Each method first sets the shared
' _NetSuiteConnection.searchPreferences. It then runs the first search and follows further pages
' with RunSearchMoreWithId, passing the searchId and the next pageIndex. All three wrap this work
' in the same retry loop, log failures through DatabaseFunctions._LogErrors, and return Nothing
' instead of throwing.
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
    Public Class NetsuiteItemFulfillment
        Inherits NetsuiteTable
        ''' <summary>
        ''' Flattened fulfilment row built by getFulfillmentsFromSavedSearch. A field whose column
        ''' is missing or unreadable gets 0, an empty string, DateTime.MinValue or Nothing instead
        ''' of raising.
        ''' </summary>
        Public Class FulFillResult
            Public internalId As Integer
            Public externalId As String
            Public entity_internalid As Integer
            Public isModified As Boolean
            ''' <summary>
            ''' DateTime.MinValue marks a row whose transaction date was absent or could not be
            ''' read.
            ''' </summary>
            Public tranDate As Date
            ''' <summary>
            ''' Filled from the name of the record the fulfilment was created from (createdFrom),
            ''' not from any invoice field. It is Nothing when that column is absent.
            ''' </summary>
            Public InvoiceNumber As String
        End Class

        ''' <summary>
        ''' One result row from getComponentItems, pairing a fulfilment and its source sales order
        ''' with a serial number and an item SKU. Fields whose column is absent keep their default
        ''' of 0 or Nothing.
        ''' </summary>
        Public Class FulFillComponentItem
            Public customer As String
            Public entity_internalid As Integer
            ''' <summary>
            ''' The fulfilment's own tranId and internal id. sales_doc and sales_id come through the
            ''' createdFrom join instead.
            ''' </summary>
            Public fullfillment_doc As String
            Public fullfillment_id As Integer
            Public sales_doc As String
            Public sales_id As Integer
            ''' <summary>
            ''' serial_no comes from the inventoryNumber of the item number join, and sku comes from
            ''' the itemId of the item join.
            ''' </summary>
            Public serial_no As String
            Public sku As String
        End Class

        ''' <summary>
        ''' Runs the caller's basic transaction search, limited to item fulfilments, and gathers
        ''' recordList from every page into one list. bodyFieldsOnly goes straight into the search
        ''' preferences. Returns Nothing if any page fails or the retries run out, and an empty list
        ''' only when the search succeeds with no records.
        ''' </summary>
        Public Overloads Function getItems(esb As com.netsuite.webservices.TransactionSearchBasic, Optional bodyFieldsOnly As Boolean = True) As List(Of com.netsuite.webservices.ItemFulfillment)
            ' Retry budget: an exception at numTries 0, 1 or 2 retries, and one at numTries 3
            ' exceeds maxTries. A persistent error therefore gets four attempts, unless the
            ' handler returns Fail sooner.
            Const maxTries As Integer = 2
            Dim numTries As Integer = 0

            Do
                Try
                    'Retrieve records
                    esb.type = New com.netsuite.webservices.SearchEnumMultiSelectField
                    ' Overwrites any type filter already on the caller's esb, so the object passed
                    ' in is changed by this call.
                    esb.type.operator = com.netsuite.webservices.SearchEnumMultiSelectFieldOperator.anyOf
                    esb.type.operatorSpecified = True
                    esb.type.searchValue = New String() {"_itemFulfillment"}
                    ' A fresh SearchPreferences on the shared connection drops settings left by
                    ' earlier searches. Later searches on the same connection will still see this
                    ' bodyFieldsOnly value.
                    _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences
                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bodyFieldsOnly
                    ' Lets the WinForms message loop run around the blocking SOAP call so the UI
                    ' keeps responding, which also means other UI events can run in the middle of
                    ' a search.
                    Application.DoEvents()
                    Dim sr As com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(esb)
                    Application.DoEvents()
                    sr.pageSize = 500
                    sr.pageSizeSpecified = True

                    If sr.status.isSuccess Then
                        ' Declared inside the Try, so a retry after an exception starts from an
                        ' empty list and never duplicates pages.
                        Dim fulfillments As New List(Of com.netsuite.webservices.ItemFulfillment)
                        Do
                            Dim records = sr.recordList
                            If IsNothing(records) = False AndAlso records.Length > 0 Then fulfillments.AddRange(records.Select(Function(e) CType(e, com.netsuite.webservices.ItemFulfillment)))
                            ' Example: with totalPages 3 and a first result on page 1, pages 2 and
                            ' 3 are fetched and the list is returned after page 3. With totalPages
                            ' 0, this first check returns at once.
                            If sr.pageIndex >= sr.totalPages Then Return fulfillments
                            sr = _NetSuiteConnection.RunSearchMoreWithId(sr.searchId, sr.pageIndex + 1)
                            Application.DoEvents()
                        Loop While sr.status.isSuccess
                    End If
                    ' Reached when the first search or any later page is unsuccessful. Pages
                    ' already gathered are discarded, and every status detail message is logged
                    ' before Nothing is returned.
                    For Each statusDetail As com.netsuite.webservices.StatusDetail In sr.status.statusDetail

                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, statusDetail.message, "")

                    Next

                    Return Nothing
                Catch ex As Exception
                    ' throttle those SOAP calls...
                    If numTries > maxTries Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    End If
                End Try
                ' Only reached after an exception the handler did not fail, because both
                ' successful and failed searches return inside the Try. The If above uses Or
                ' rather than OrElse, so HandleNetsuiteError runs for every exception, including
                ' the final one.
                numTries += 1
            Loop
        End Function

        ''' <summary>
        ''' Runs an advanced or saved transaction search with sublist fields included and maps each
        ''' row to a FulFillResult. It reads searchRowList (column results) rather than recordList.
        ''' It returns an empty list, not Nothing, when the search succeeds with no rows.
        ''' </summary>
        Public Function getFulfillmentsFromSavedSearch(nsSale As com.netsuite.webservices.TransactionSearchAdvanced) As List(Of FulFillResult)
            Dim ItemFulFillments() As FulFillResult = Nothing

            Const maxTries As Integer = 2
            Dim numTries As Integer = 0

            Dim fulFillList As List(Of FulFillResult) = Nothing
            Do

                Try

                    _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences
                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False

                    ' Reset on each attempt so that rows gathered before an exception are not
                    ' added again when the loop retries.
                    ItemFulFillments = Nothing
                    Dim sr As com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(nsSale)
                    Do
                        If sr.status.isSuccess Then
                            ' If searchRowList is Nothing, this For Each throws and lands in the
                            ' outer Catch, which triggers a retry rather than returning an empty
                            ' result.
                            For Each trans As com.netsuite.webservices.TransactionSearchRow In sr.searchRowList
                                Dim ItemFulFill As New FulFillResult
                                With ItemFulFill

                                    ' Each field reads element 0 of its column. A missing column,
                                    ' an empty array or a CInt failure on a non-numeric id throws,
                                    ' and the Catch stores a default so the row is still kept.
                                    Try
                                        If Not IsNothing(trans.basic.internalId) Then
                                            .internalId = CInt(trans.basic.internalId(0).searchValue.internalId)
                                        Else
                                            .internalId = 0
                                        End If
                                    Catch ex As Exception
                                        .internalId = 0
                                    End Try
                                    Try
                                        If Not IsNothing(trans.basic.externalId) Then
                                            .externalId = trans.basic.externalId(0).searchValue.externalId
                                        Else
                                            .externalId = ""
                                        End If
                                    Catch ex As Exception
                                        .externalId = ""
                                    End Try
                                    Try
                                        ' The IsNothing check comes after entity(0) is indexed, so
                                        ' a missing entity column throws and relies on the Catch
                                        ' for the 0 default.
                                        If Not IsNothing(trans.basic.entity(0).searchValue.internalId) Then
                                            .entity_internalid = CInt(trans.basic.entity(0).searchValue.internalId)
                                        Else
                                            .entity_internalid = 0
                                        End If
                                    Catch ex As Exception
                                        .entity_internalid = 0
                                    End Try

                                    Try
                                        If Not IsNothing(trans.basic.tranDate(0).searchValue) Then
                                            .tranDate = trans.basic.tranDate(0).searchValue
                                        Else
                                            .tranDate = DateTime.MinValue
                                        End If
                                    Catch ex As Exception
                                        .tranDate = DateTime.MinValue
                                    End Try

                                    Try
                                        If Not IsNothing(trans.basic.createdFrom(0).searchValue.name) Then
                                            .InvoiceNumber = trans.basic.createdFrom(0).searchValue.name
                                        Else
                                            .InvoiceNumber = Nothing
                                        End If
                                    Catch ex As Exception
                                        .InvoiceNumber = Nothing
                                    End Try

                                End With
                                ' Every row is added, including one where every field fell back to
                                ' its default.
                                clCommon.AddToArray(ItemFulFillments, ItemFulFill)

                            Next


                            '"Count" here is to see whether whether you've gotten the maximum number of records controlled by pageSize in this set of search results, 
                            'which would indicate that there could be more search results to get. 
                            If sr.searchRowList.Count < 1000 Then Exit Do

                            ' if there are more records to get, run runSearchMore, which is very similar to runSearch. You just need to pass the searchId and pageIndex to it. 
                            sr = _NetSuiteConnection.RunSearchMoreWithId(sr.searchId, sr.pageIndex + 1)
                            Application.DoEvents()
                        Else
                            ' A short page ends paging, so a final page of exactly 1000 rows leads
                            ' to a request past the end. If that request fails with this code, the
                            ' rows already collected are returned. For example, 2000 rows give two
                            ' full pages and the rows come back from here. With nothing collected,
                            ' the failure is logged instead.
                            If sr.status.statusDetail(0).code = com.netsuite.webservices.StatusDetailCodeType.INVALID_SEARCH_PAGE_INDEX Then
                                If Not IsNothing(ItemFulFillments) Then Return ItemFulFillments.ToList()
                                DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to retreive stock levels, " & CStr(sr.status.statusDetail(0).code) & " " & sr.status.statusDetail(0).message, "")
                                Return Nothing
                            End If
                            ' Any other unsuccessful page discards the rows collected so far and
                            ' returns Nothing.
                            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to retrieve Item Fulfillments , " & CStr(sr.status.statusDetail(0).code) & " " & sr.status.statusDetail(0).message, "")
                            Return Nothing
                        End If
                    Loop

                    ' This is the main exit that returns collected rows.
                    If IsNothing(ItemFulFillments) Then Return New List(Of FulFillResult)
                    ' Copies the array into a List. No stale rows from an earlier attempt can be
                    ' here, because ItemFulFillments is reset at the start of each attempt.
                    fulFillList = ItemFulFillments.Select(Function(e) e).ToList()
                    Return fulFillList
                Catch ex As Exception
                    ' throttle those SOAP calls...
                    If numTries > maxTries Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    End If
                End Try
                numTries += 1
            Loop
        End Function

        ''' <summary>
        ''' Finds the fulfilments created from one sales order. It runs saved search iSearchID with
        ''' an added createdFrom anyOf criterion that holds only iSalesOrderInternalID, and maps
        ''' each row to a FulFillComponentItem. Joins that return no column leave their fields at
        ''' the defaults.
        ''' </summary>
        Public Function getComponentItems(iSalesOrderInternalID As Integer, iSearchID As Integer) As List(Of FulFillComponentItem)
            Const maxTries As Integer = 2
            Dim numTries As Integer = 0

            Dim lsFocm As New List(Of FulFillComponentItem)

            Do
                Try

                    _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences
                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False

                    Dim tra As New com.netsuite.webservices.TransactionSearchAdvanced

                    tra.savedSearchId = iSearchID

                    tra.criteria = New com.netsuite.webservices.TransactionSearch
                    tra.criteria.basic = New com.netsuite.webservices.TransactionSearchBasic
                    tra.criteria.basic.createdFrom = New com.netsuite.webservices.SearchMultiSelectField
                    Dim rc As New com.netsuite.webservices.RecordRef
                    rc.internalId = iSalesOrderInternalID
                    ' A one-element anyOf list limits the rows to those whose createdFrom is this
                    ' sales order.
                    tra.criteria.basic.createdFrom.searchValue = {rc}
                    tra.criteria.basic.createdFrom.operator = com.netsuite.webservices.SearchMultiSelectFieldOperator.anyOf
                    tra.criteria.basic.createdFrom.operatorSpecified = True

                    ' Needed because the list is declared outside the Try. Without it, a retry
                    ' after an exception would append the same pages a second time.
                    lsFocm.Clear()
                    Dim sr As com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(tra)
                    Do
                        ' Paging stops at the last page reported by totalPages.
                        If sr.status.isSuccess Then
                            For Each trans As com.netsuite.webservices.TransactionSearchRow In sr.searchRowList
                                Dim Fcom As New FulFillComponentItem
                                With Fcom

                                    ' Each field has its own Try. A field that throws is left
                                    ' at 0 or Nothing, and the item is still added.
                                    Try
                                        If Not IsNothing(trans.basic.entity(0).searchValue.internalId) Then
                                            .entity_internalid = CInt(trans.basic.entity(0).searchValue.internalId)
                                        End If
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        If Not IsNothing(trans.basic.tranId) Then .fullfillment_doc = trans.basic.tranId(0).searchValue
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        If Not IsNothing(trans.basic.internalId) Then .fullfillment_id = CInt(trans.basic.internalId(0).searchValue.internalId)
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        ' The sales document number and id come through the
                                        ' createdFrom join, that is, the order the fulfilment was
                                        ' created from.
                                        If Not IsNothing(trans.createdFromJoin.tranId(0).searchValue) Then .sales_doc = trans.createdFromJoin.tranId(0).searchValue
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        If Not IsNothing(trans.createdFromJoin.internalId(0).searchValue) Then .sales_id = CInt(trans.createdFromJoin.internalId(0).searchValue.internalId)
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        If Not IsNothing(trans.itemNumberJoin.inventoryNumber(0).searchValue) Then .serial_no = trans.itemNumberJoin.inventoryNumber(0).searchValue
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        If Not IsNothing(trans.itemJoin.itemId(0).searchValue) Then .sku = trans.itemJoin.itemId(0).searchValue

                                    Catch ex As Exception

                                    End Try
                                End With
                                lsFocm.Add(Fcom)
                            Next


                            'a pageIndex below totalPages indicates that there are more search results to get.
                            If sr.pageIndex >= sr.totalPages Then Exit Do

                            ' if there are more records to get, run runSearchMore, which is very similar to runSearch. You just need to pass the searchId and pageIndex to it. 
                            sr = _NetSuiteConnection.RunSearchMoreWithId(sr.searchId, sr.pageIndex + 1)
                            Application.DoEvents()
                        Else
                            ' Any unsuccessful page, first or later, drops every row gathered so
                            ' far and returns Nothing. Paging here stops by totalPages, so no
                            ' INVALID_SEARCH_PAGE_INDEX case is handled.
                            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to retrieve Item Fulfillments , " & CStr(sr.status.statusDetail(0).code) & " " & sr.status.statusDetail(0).message, "")
                            Return Nothing
                        End If

                    Loop
                    ' An empty list here means the search succeeded but returned no rows.
                    Return lsFocm
                Catch ex As Exception
                    ' throttle those SOAP calls...
                    If numTries > maxTries Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    End If
                End Try
                ' Same retry rule as the other methods: up to four attempts while
                ' HandleNetsuiteError returns something other than Fail.
                numTries += 1
            Loop

        End Function

    End Class

End Namespace
