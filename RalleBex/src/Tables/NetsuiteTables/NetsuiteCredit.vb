' Fetches credit memo records from NetSuite through the inherited _NetSuiteConnection, either as
' typed CreditMemo objects from a basic transaction search or as search rows from an advanced
' search. Every method has the same shape: it replaces the connection's searchPreferences, runs
' the search, and logs each status detail when the status is unsuccessful. The work sits in a
' retry loop that ends after the fourth exception or when clNSErrorHandler.HandleNetsuiteError
' returns Fail. The two advanced-search methods walk every result page by searchId, while the
' basic-search methods read only the first response. Failures are returned as Nothing rather than
' thrown.
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
    ''' <summary>
    ''' All searches here share the inherited _NetSuiteConnection, so the searchPreferences each
    ''' method assigns stay on that connection for whatever search runs next on it.
    ''' </summary>
    Public Class NetsuiteCredit
        Inherits NetsuiteTable

        ''' <summary>
        ''' Returns only the first CreditMemo of the first response, or Nothing when the search
        ''' fails, finds no records or keeps throwing. bBodyFieldsOnly defaults to False here, so
        ''' sublists are requested unless the caller asks otherwise.
        ''' </summary>
        Public Overloads Function getMemo(ByVal esb As com.netsuite.webservices.TransactionSearchBasic, Optional bBodyFieldsOnly As Boolean = False) As com.netsuite.webservices.CreditMemo
            Dim nsInvoice As com.netsuite.webservices.CreditMemo
            ' Counts the exceptions already retried. With the i > 2 test the search runs at most
            ' four times: exceptions at i = 0, 1 and 2 each lead to a retry, and the one at i = 3
            ' gives up.
            Dim i As Integer = 0

            Do While True
                Try
                    ' A fresh SearchPreferences object replaces whatever an earlier call left on
                    ' the shared connection, so bodyFieldsOnly is the only preference set for this
                    ' search.
                    _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences
                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly

                    ' DoEvents pumps the Windows Forms message queue so the UI keeps responding
                    ' around the blocking web service call.
                    Application.DoEvents()
                    Dim r As com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(esb)
                    r.pageSize = 500
                    r.pageSizeSpecified = True
                    Application.DoEvents()
                    If r.status.isSuccess = True Then
                        Dim recs() As com.netsuite.webservices.Record = r.recordList
                        If Not IsNothing(recs) AndAlso recs.Length > 0 Then
                            ' Every record is cast to CreditMemo. A record of another type makes
                            ' CType throw, which lands in the Catch and counts as a retry.
                            Dim cInvoices As List(Of com.netsuite.webservices.CreditMemo) = recs.Select(Function(e) CType(e, com.netsuite.webservices.CreditMemo)).ToList
                            If cInvoices.Count > 0 Then
                                nsInvoice = cInvoices.Item(0)
                            Else
                                nsInvoice = Nothing
                            End If
                        Else
                            'if also no results, show a message
                            Console.WriteLine("No search results returned")
                            nsInvoice = Nothing
                        End If
                    Else
                        ' An unsuccessful status is not retried: each detail message is logged and
                        ' the loop ends through Exit Do with Nothing.
                        For Each status As com.netsuite.webservices.StatusDetail In r.status.statusDetail
                            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                        Next
                        nsInvoice = Nothing
                    End If
                    Exit Do

                Catch ex As Exception
                    ' Or evaluates both operands, so HandleNetsuiteError still sees the message on
                    ' the final attempt. A Fail answer stops retrying at once; any other answer
                    ' repeats the whole search, starting from the preferences reset.
                    If i > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        nsInvoice = Nothing
                        Exit Do
                    Else
                        i += 1
                    End If
                End Try
            Loop

            Return nsInvoice


        End Function

        ''' <summary>
        ''' Unlike getMemo, this returns every record of the first response and defaults
        ''' bodyFieldsOnly to True. An empty list means the search succeeded with no hits, while
        ''' Nothing means a failed status or exhausted retries, so callers can tell the two apart.
        ''' </summary>
        Public Overloads Function getMemoss(ByVal esb As com.netsuite.webservices.TransactionSearchBasic, Optional bodyFieldsOnly As Boolean = True) As List(Of com.netsuite.webservices.CreditMemo)

            Dim nsInvoices As List(Of com.netsuite.webservices.CreditMemo)

            Dim i As Integer = 0

            Do While True
                Try
                    ' The caller's esb is changed in place. Its type criterion is overwritten with
                    ' anyOf _creditMemo, replacing any type filter already on it, and the change
                    ' remains after the call returns.
                    esb.type = New com.netsuite.webservices.SearchEnumMultiSelectField
                    esb.type.operator = com.netsuite.webservices.SearchEnumMultiSelectFieldOperator.anyOf
                    esb.type.operatorSpecified = True
                    esb.type.searchValue = New String() {"_creditMemo"}

                    _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences
                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bodyFieldsOnly

                    Application.DoEvents()
                    Dim r As com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(esb)
                    r.pageSize = 500
                    r.pageSizeSpecified = True
                    Application.DoEvents()
                    If r.status.isSuccess = True Then
                        Dim recs() As com.netsuite.webservices.Record = r.recordList
                        If Not IsNothing(recs) AndAlso recs.Length > 0 Then
                            ' As in getMemo, a record that is not a CreditMemo throws on the cast
                            ' and goes through the retry path.
                            nsInvoices = recs.Select(Function(e) CType(e, com.netsuite.webservices.CreditMemo)).ToList
                        Else
                            nsInvoices = New List(Of com.netsuite.webservices.CreditMemo)
                        End If
                    Else
                        For Each status As com.netsuite.webservices.StatusDetail In r.status.statusDetail
                            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                        Next
                        nsInvoices = Nothing
                    End If
                    Exit Do

                Catch ex As Exception
                    ' Same retry rule as getMemo: up to four attempts unless the handler answers
                    ' Fail.
                    If i > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        nsInvoices = Nothing
                        Exit Do
                    Else
                        i += 1
                    End If
                End Try
            Loop

            Return nsInvoices
        End Function

        ''' <summary>
        ''' Plain holder for one transaction row's identifiers and date, with the same fields as
        ''' CreditMemoResult.
        ''' </summary>
        Public Class SaleResult
            Public internalId As Integer
            Public externalId As String
            Public entity_internalid As Integer
            Public isModified As Boolean
            Public tranDate As DateTime
        End Class


        ''' <summary>
        ''' getCreditMemosFromSavedSearch fills one of these per search row but sets only
        ''' internalId, externalId and tranDate, so entity_internalid and isModified keep their
        ''' defaults of 0 and False.
        ''' </summary>
        Public Class CreditMemoResult
            Public internalId As Integer
            Public externalId As String
            Public entity_internalid As Integer
            Public isModified As Boolean
            Public tranDate As DateTime
        End Class

        ''' <summary>
        ''' Unlike GetAllCreditMemosFromSearch, this maps each row to a CreditMemoResult instead of
        ''' returning raw rows. It returns an empty list when no rows come back, and Nothing on a
        ''' failed status or exhausted retries.
        ''' </summary>
        Public Function getCreditMemosFromSavedSearch(nsCredit As com.netsuite.webservices.TransactionSearchAdvanced) As List(Of CreditMemoResult)
            'This is necessary as using the generic Connect.RunSearch will limit the number of results
            Dim i As Integer = 0
            Dim sbList() As CreditMemoResult = Nothing

            Do While True
                Try
                    _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences
                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
                    ' Cleared at the start of each attempt so that rows gathered before an
                    ' exception are not collected twice when the search reruns from the first
                    ' page.
                    sbList = Nothing
                    Application.DoEvents()
                    Dim searchResults As com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(nsCredit)

                    Do While True
                        Application.DoEvents()

                        If searchResults.status.isSuccess Then

                            Dim invItems() As com.netsuite.webservices.SearchRow = searchResults.searchRowList
                            ' A missing searchRowList is treated as a page with no rows.
                            For Each sr As com.netsuite.webservices.TransactionSearchRow In If(invItems, New com.netsuite.webservices.SearchRow() {})
                                ' Each field is read in its own Try, so one bad column only
                                ' defaults that field rather than dropping the whole row.
                                Dim sale As New CreditMemoResult
                                With sale
                                    Try
                                        ' Only the first element of the column array is used. An
                                        ' empty array, or a value that will not convert to
                                        ' Integer, throws and leaves internalId at 0.
                                        If Not IsNothing(sr.basic.internalId) Then
                                            .internalId = sr.basic.internalId(0).searchValue.internalId
                                        Else
                                            .internalId = 0
                                        End If

                                    Catch ex As Exception
                                        .internalId = 0
                                    End Try
                                    Try

                                        If Not IsNothing(sr.basic.externalId) Then
                                            .externalId = sr.basic.externalId(0).searchValue.externalId
                                        Else
                                            .externalId = ""
                                        End If
                                    Catch ex As Exception
                                        .externalId = ""
                                    End Try

                                    Try

                                        ' tranDate is indexed before the check, so a row without
                                        ' that column throws and falls to the Catch. Either way a
                                        ' missing date becomes Nothing, which for a DateTime field
                                        ' is DateTime.MinValue.
                                        If Not IsNothing(sr.basic.tranDate(0).searchValue) Then
                                            .tranDate = sr.basic.tranDate(0).searchValue
                                        Else
                                            .tranDate = Nothing
                                        End If

                                    Catch ex As Exception
                                        .tranDate = Nothing
                                    End Try

                                End With
                                ' sbList gathers rows from every page of the current attempt, so
                                ' the list returned at the end spans all pages.
                                ModTransfer.clCommon.AddToArray(sbList, sale)
                            Next
                            ' A page below totalPages leads to a request for the next page. For
                            ' example, 2350 rows arrive as 1000, 1000 and 350, which takes three
                            ' requests, and the last page ends the loop.
                            If searchResults.pageIndex < searchResults.totalPages Then
                                searchResults = _NetSuiteConnection.RunSearchMoreWithId(searchResults.searchId, searchResults.pageIndex + 1)
                                Application.DoEvents()
                            Else
                                'End, we do not need to get any more
                                Exit Do
                            End If
                        Else
                            ' A failed status while paging is not retried. Only the first status
                            ' detail is logged, and Nothing is returned, which discards rows
                            ' already read from earlier pages. An empty statusDetail array would
                            ' throw here and go to the Catch instead.
                            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to retrieve stock levels, " & CStr(searchResults.status.statusDetail(0).code) & " " & searchResults.status.statusDetail(0).message, "")
                            getCreditMemosFromSavedSearch = Nothing
                            Exit Function
                        End If
                    Loop

                    If Not IsNothing(sbList) Then
                        ' Copies the collected array into a new List for the caller.
                        Return sbList.Select(Function(e) e).ToList()
                    Else
                        Return New List(Of CreditMemoResult)
                    End If

                Catch ex As Exception
                    If i > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    Else
                        i += 1

                    End If
                End Try
            Loop

        End Function

        ''' <summary>
        ''' Returns the raw SearchRow array from all pages, leaving the caller to cast the rows.
        ''' Nothing comes back both on failure and when the search succeeds with totalPages = 0,
        ''' because items starts as Nothing and the page loop never runs.
        ''' </summary>
        Public Overloads Function GetAllCreditMemosFromSearch(ByVal esa As com.netsuite.webservices.TransactionSearchAdvanced, Optional bBodyFieldsOnly As Boolean = True) As com.netsuite.webservices.SearchRow()

            Dim i As Integer = 0

            Do While True
                Try
                    _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences
                    _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly

                    Application.DoEvents()
                    Dim searchRes As com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(esa)

                    Application.DoEvents()
                    If searchRes.status.isSuccess = True Then
                        Dim items() As com.netsuite.webservices.SearchRow = Nothing
                        ' totalPages is taken from the first response. For example, with 3 pages,
                        ' page 1 is read from this result and pages 2 and 3 are fetched by
                        ' searchId with p = 2 and 3.
                        Dim totalPages As Integer = searchRes.totalPages
                        For p = 1 To totalPages
                            If p > 1 Then searchRes = _NetSuiteConnection.RunSearchMoreWithId(searchRes.searchId, p)
                            ' Any page with a failed status ends the method with Nothing after
                            ' logging, so partial results are never returned.
                            If Not searchRes.status.isSuccess Then
                                For Each status As com.netsuite.webservices.StatusDetail In searchRes.status.statusDetail
                                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                                Next
                                Return Nothing
                            End If
                            Dim itemsArr() As com.netsuite.webservices.SearchRow = searchRes.searchRowList
                            If Not IsNothing(itemsArr) AndAlso itemsArr.Length > 0 Then
                                For Each searchRow As com.netsuite.webservices.SearchRow In itemsArr
                                    ModTransfer.clCommon.AddToArray(items, searchRow)
                                Next
                            End If
                        Next
                        Return items
                    Else
                        For Each status As com.netsuite.webservices.StatusDetail In searchRes.status.statusDetail
                            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                        Next
                        Return Nothing
                    End If


                Catch ex As Exception
                    ' An exception on any page restarts from the initial RunSearch. Because items
                    ' is declared inside the Try, each attempt starts with an empty collection.
                    If i > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                        DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        Return Nothing
                    Else
                        i += 1
                    End If
                End Try
            Loop

        End Function

    End Class
End Namespace
