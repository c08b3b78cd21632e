' Runs NetSuite transaction searches for sales orders through the inherited _NetSuiteConnection
' and turns the responses into SalesOrder objects, raw search rows or GESale records. Each search
' method first replaces the connection's searchPreferences, because that object lives on the
' shared connection and would otherwise keep the bodyFieldsOnly setting from the previous call.
' When the service reports failure, its status details are logged through
' DatabaseFunctions._LogErrors and Nothing is returned. Exceptions jump back to a Retry label
' until clNSErrorHandler answers Fail or three retries have been used. ConvertSalesOrderToGeSales
' makes no service call and only copies ids.
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
    Public Class NetsuiteSale
        Inherits NetsuiteTable

        ''' <summary>
        ''' Returns the first record of the search cast to SalesOrder, or Nothing when the search
        ''' fails, finds nothing or keeps throwing. Any records after the first are still cast but
        ''' are then discarded.
        ''' </summary>
        Public Function getOrder(ByVal esb As TransactionSearchBasic, Optional ByVal bBodyFieldsOnly As Boolean = False) As SalesOrder
            ' Counts retries. With the "> 2" test in the Catch block, a call makes at most four
            ' attempts: the first, plus retries while iRetry is 0, 1 and 2.
            Dim iRetry As Int32 = 0
Retry:
            Try
                ' A fresh SearchPreferences is built on every attempt, so only bodyFieldsOnly is
                ' set and everything else keeps its default.
                _NetSuiteConnection.searchPreferences = New SearchPreferences()
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
                ' Pumps the Windows message queue so a UI thread stays responsive around the
                ' blocking web-service call. It also means other queued events can run at this
                ' point.
                Application.DoEvents()
                Dim response As SearchResult = _NetSuiteConnection.RunSearch(esb)
                response.pageSize = 500
                response.pageSizeSpecified = True
                Application.DoEvents()
                If response.status.isSuccess Then

                    Dim lResults As Record() = response.recordList
                    If Not IsNothing(lResults) AndAlso lResults.Length > 0 Then
                        ' DirectCast throws if any returned record is not a SalesOrder. That
                        ' exception goes to the Catch block and is treated like a service error.
                        Dim clResults As List(Of SalesOrder) = lResults.Select(Function(e As Record) DirectCast(e, SalesOrder)).ToList()
                        If clResults.Count > 0 Then
                            Return clResults(0)
                        Else
                            Return Nothing
                        End If

                    Else
                        Console.WriteLine("No search results returned")
                        Return Nothing
                    End If

                Else
                    ' Writes one log entry per status detail, so a failure that carries several
                    ' messages produces several entries.
                    For Each status As StatusDetail In response.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                ' VB's Or does not short-circuit, so HandleNetsuiteError is consulted even after
                ' the retry limit is reached. For example, a fourth exception arrives with iRetry
                ' = 3, which is > 2, so the call logs and returns Nothing whatever the handler
                ' says.
                If iRetry > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iRetry += 1
                    GoTo Retry
                End If
            End Try
        End Function

        ''' <summary>
        ''' Returns every record of the first result page as SalesOrder. The list is empty when
        ''' nothing matched and Nothing when the search failed, so callers can tell the two cases
        ''' apart.
        ''' </summary>
        Public Function getOrders(ByVal esb As TransactionSearchBasic, Optional ByVal bodyFieldsOnly As Boolean = True) As List(Of SalesOrder)
            Dim iRetry As Int32 = 0
Retry:
            Try
                ' Overwrites any type filter already on the caller's esb with anyOf _salesOrder.
                ' The caller's object stays changed after the call.
                esb.type = New SearchEnumMultiSelectField()
                esb.type.[operator] = SearchEnumMultiSelectFieldOperator.anyOf
                esb.type.operatorSpecified = True
                esb.type.searchValue = New String() {"_salesOrder"}

                _NetSuiteConnection.searchPreferences = New SearchPreferences()
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bodyFieldsOnly
                Application.DoEvents()
                Dim response As SearchResult = _NetSuiteConnection.RunSearch(esb)
                response.pageSize = 500
                response.pageSizeSpecified = True
                Application.DoEvents()
                If response.status.isSuccess Then

                    Dim lResults As Record() = response.recordList
                    If Not IsNothing(lResults) AndAlso lResults.Length > 0 Then
                        Dim clResults As List(Of SalesOrder) = lResults.Select(Function(e As Record) DirectCast(e, SalesOrder)).ToList()
                        Return clResults
                    Else
                        Return New List(Of SalesOrder)
                    End If

                Else
                    For Each status As StatusDetail In response.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                If iRetry > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iRetry += 1
                    GoTo Retry
                End If
            End Try
        End Function

        ''' <summary>
        ''' Runs a saved (advanced) search and maps each result row to a GESale, fetching further
        ''' pages by searchId until a short page or an invalid page index ends the loop.
        ''' </summary>
        Public Function getSalesFromSavedSearch(ByVal nsSale As TransactionSearchAdvanced) As List(Of Tables.GenericEntites.GESale)
            Dim iRetry As Int32 = 0
            Dim genSales As New List(Of Tables.GenericEntites.GESale)
Retry:
            Try
                ' On a retry the list is emptied, so rows from a failed attempt are not duplicated
                ' when paging restarts from page one.
                genSales.Clear()
                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
                Application.DoEvents()
                Dim result As SearchResult = _NetSuiteConnection.RunSearch(nsSale)

                Do
                    Application.DoEvents()
                    If result.status.isSuccess Then

                        ' The rows are read from Row.basic, the transaction's own columns; joined
                        ' columns in the saved search are ignored.
                        For Each Row As TransactionSearchRow In result.searchRowList
                            Dim itm As New Tables.GenericEntites.GESale
                            With itm
                                If Not IsNothing(Row.basic.internalId) Then
                                    ' Each search column holds an array of values, and only the
                                    ' first value is used.
                                    .internal_id = Row.basic.internalId.FirstOrDefault.searchValue.internalId
                                End If
                                If Not IsNothing(Row.basic.externalId) Then
                                    .external_id = Row.basic.externalId.FirstOrDefault.searchValue.externalId
                                End If

                                If Not IsNothing(Row.basic.tranId) Then
                                    .document_number = Row.basic.tranId.FirstOrDefault.searchValue
                                End If

                                If Not IsNothing(Row.basic.tranDate) Then
                                    .sale_date = Row.basic.tranDate.FirstOrDefault.searchValue
                                End If
                                If Not IsNothing(Row.basic.closeDate) Then
                                    .modified_date = Row.basic.closeDate.FirstOrDefault.searchValue
                                End If

                                If Not IsNothing(Row.basic.entity) Then
                                    .customer_entity = New Tables.GenericEntites.GECustomerEntity
                                    ' The entity column yields a RecordRef; its internal id,
                                    ' external id and name are copied onto a new GECustomerEntity
                                    ' only when present.
                                    Dim rRef As RecordRef = Row.basic.entity.FirstOrDefault.searchValue
                                    If Not IsNothing(rRef.internalId) Then
                                        itm.customer_entity.internal_id = rRef.internalId
                                    End If
                                    If Not IsNothing(rRef.externalId) Then
                                        itm.customer_entity.external_id = rRef.externalId
                                    End If
                                    If Not IsNothing(rRef.name) Then
                                        itm.customer_entity.company_name = rRef.name
                                    End If
                                    rRef = Nothing
                                End If

                            End With
                            genSales.Add(itm)
                        Next

                        ' A page with fewer than 1000 rows is treated as the last one. For
                        ' example, pages of 1000, 1000 and 340 rows mean three searches and 2340
                        ' GESale records.
                        If result.searchRowList.Count < 1000 Then
                            Exit Do
                        End If
                        ' Requests the next page of the same server-side search by its searchId,
                        ' using the current page's index + 1.
                        result = _NetSuiteConnection.RunSearchMoreWithId(result.searchId, result.pageIndex + 1)

                        Application.DoEvents()
                    Else

                        ' An invalid page index is taken as the end of the results, so the rows
                        ' gathered so far are returned rather than discarded.
                        If result.status.statusDetail(0).code = StatusDetailCodeType.INVALID_SEARCH_PAGE_INDEX Then
                            If Not IsNothing(genSales) Then
                                Return genSales
                            Else
                                DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to retreive stock levels, " & result.status.statusDetail(0).code & " " & result.status.statusDetail(0).message, "")
                                Return Nothing
                            End If
                        End If
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to retrieve stock levels, " & result.status.statusDetail(0).code & " " & result.status.statusDetail(0).message, "")
                        Return Nothing
                    End If

                Loop
                If IsNothing(genSales) Then
                    Return New List(Of Tables.GenericEntites.GESale)
                End If
                Return genSales
            Catch ex As Exception
                If iRetry > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iRetry += 1
                    GoTo Retry
                End If
            End Try
        End Function

        ''' <summary>
        ''' Collects the SearchRow arrays of every page of an advanced search into one array, or
        ''' returns Nothing on failure.
        ''' </summary>
        Public Function GetAllSalesFromSearch(ByVal esa As TransactionSearchAdvanced, Optional ByVal bBodyFieldsOnly As Boolean = True) As SearchRow()
            Dim iRetry As Int32 = 0
Retry:
            Try
                _NetSuiteConnection.searchPreferences = New SearchPreferences()
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
                Application.DoEvents()

                Dim response As SearchResult = _NetSuiteConnection.RunSearch(esa)
                Application.DoEvents()
                If response.status.isSuccess Then
                    Dim lSearchRows() As SearchRow = Nothing
                    ' Page 1 is the response already in hand; pages 2 to totalPages are fetched by
                    ' searchId. When totalPages is 0 the loop body never runs and lSearchRows
                    ' stays Nothing, so an empty search returns Nothing rather than an empty
                    ' array.
                    For iPageNo As Int32 = 1 To response.totalPages
                        If iPageNo > 1 Then
                            response = _NetSuiteConnection.RunSearchMoreWithId(response.searchId, iPageNo)
                            ' A failure on any later page drops the rows already gathered and
                            ' returns Nothing.
                            If Not response.status.isSuccess Then
                                For Each status As StatusDetail In response.status.statusDetail
                                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                                Next
                                Return Nothing
                            End If
                        End If
                        Dim lResults As SearchRow() = response.searchRowList
                        If Not IsNothing(lResults) AndAlso lResults.Length > 0 Then
                            For Each itm As SearchRow In lResults
                                ' Rows are appended one at a time to lSearchRows, which starts as
                                ' Nothing.
                                clCommon.AddToArray(lSearchRows, itm)
                            Next
                        End If
                    Next

                    Return lSearchRows
                Else
                    For Each status As StatusDetail In response.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                If iRetry > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iRetry += 1
                    GoTo Retry
                End If
            End Try
        End Function

        ''' <summary>
        ''' Copies only internalId and externalId of each SalesOrder into a new GESale. A null
        ''' array, an empty array and any exception all give an empty list, never Nothing.
        ''' </summary>
        Public Function ConvertSalesOrderToGeSales(ByVal clResults As SalesOrder()) As List(Of Tables.GenericEntites.GESale)
            Try
                If IsNothing(clResults) Then
                    Return New List(Of Tables.GenericEntites.GESale)

                Else

                    If clResults.Count = 0 Then
                        Return New List(Of Tables.GenericEntites.GESale)
                    Else
                        Dim geSales As New List(Of Tables.GenericEntites.GESale)
                        For Each clSales As SalesOrder In clResults
                            Dim geItm As New Tables.GenericEntites.GESale
                            geItm.internal_id = clSales.internalId
                            geItm.external_id = clSales.externalId
                            geSales.Add(geItm)
                        Next
                        Return geSales
                    End If
                End If
            Catch ex As Exception
                Return New List(Of Tables.GenericEntites.GESale)
            End Try

        End Function

    End Class

End Namespace
