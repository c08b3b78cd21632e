' Queries NetSuite for item receipt transactions over the shared _NetSuiteConnection. One method
' is a basic search forced to the item receipt type that returns full ItemReceipt records. The
' other is a saved search whose paged rows become ReceiptResult objects. The basic search reruns
' after thrown exceptions, just as the adjustment getItems does. The saved-search method has no
' retry loop and logs any exception once before returning Nothing. It also skips rows whose
' internal id it has already seen, so each transaction id appears once in its result.
Imports System.Reflection
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common.DatabaseFunctions
Imports PrisaVel

Namespace Tables.NetsuiteTables
Public Class NetsuiteItemReceipt
    Inherits NetsuiteTable

    ''' <summary>
    ''' Same flow as the adjustment getItems. The type filter on esb is overwritten with item
    ''' receipts, and a record that is not an ItemReceipt throws inside the Try and is retried.
    ''' </summary>
    Public Function getItems(ByVal esb As TransactionSearchBasic, Optional ByVal bodyFieldsOnly As Boolean = True) As List(Of ItemReceipt)
        ' Exceptions with counts 0, 1 and 2 retry; the fourth (count 3) is logged and returns
        ' Nothing, unless the handler answers Fail sooner.
        Dim errorCount As Integer = 0
        Do While True
            Try
                esb.type = New SearchEnumMultiSelectField
                esb.type.operator = SearchEnumMultiSelectFieldOperator.anyOf
                esb.type.operatorSpecified = True
                esb.type.searchValue = {"_itemReceipt"}

                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bodyFieldsOnly
                Application.DoEvents()
                Dim sr As SearchResult = _NetSuiteConnection.RunSearch(esb)
                Application.DoEvents()
                sr.pageSize = 500
                sr.pageSizeSpecified = True
                If sr.status.isSuccess = True Then
                    Dim recs As Record() = sr.recordList
                    ' An empty or missing record list gives an empty list, so only logged failures
                    ' return Nothing.
                    If Not IsNothing(recs) AndAlso recs.Length > 0 Then
                        Return recs.Select(Function(e) DirectCast(e, ItemReceipt)).ToList
                    Else
                        Return New List(Of ItemReceipt)
                    End If
                Else
                    ' Each status detail is logged separately; a failed status is returned as
                    ' Nothing without a retry.
                    Dim sd As StatusDetail() = sr.status.statusDetail
                    For Each s As StatusDetail In sd
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, s.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                ' Both sides of Or are evaluated, so the handler is consulted even at the limit;
                ' any answer but Fail reruns the search.
                If errorCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    errorCount += 1
                End If
            End Try
        Loop

    End Function

    ''' <summary>
    ''' Without a retry loop, any exception, including one thrown between pages, is logged once and
    ''' returns Nothing with no partial rows.
    ''' </summary>
    Public Function getReceiptsFromSavedSearch(ByVal nsSale As TransactionSearchAdvanced) As List(Of ReceiptResult)
        Try
            Dim results() As ReceiptResult = Nothing
            ' Ids are stored wrapped in bars so a lookup matches whole ids only. For example,
            ' after id 42 the string is " ||42|"; "|42|" is found and the row is skipped, while
            ' "|4|" is not found.
            Dim foundIDs As String = " |"
            _NetSuiteConnection.searchPreferences = New SearchPreferences
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
            Application.DoEvents()
            Dim sr As SearchResult = _NetSuiteConnection.RunSearch(nsSale)
            Do While True
                Application.DoEvents()
                If sr.status.isSuccess Then
                    For Each nsFulfillment As com.netsuite.webservices.TransactionSearchRow In sr.searchRowList
                        ' InStr returns 0 when the marker is absent, so only unseen ids pass. Rows
                        ' with no internalId array always pass and are never recorded, so such
                        ' rows are not deduplicated.
                        If IsNothing(nsFulfillment.basic.internalId) OrElse InStr(foundIDs, "|" & nsFulfillment.basic.internalId(0).searchValue.internalId & "|") <= 0 Then
                            Dim SaleReceiptSet As New ReceiptResult

                            With SaleReceiptSet
                                Try
                                    If Not IsNothing(nsFulfillment.basic.internalId) Then
                                        .internalId = nsFulfillment.basic.internalId(0).searchValue.internalId
                                        ' The id is recorded only after it has been read without
                                        ' error. If reading throws, the row is kept with 0 and
                                        ' foundIDs is not changed.
                                        foundIDs &= "|" & .internalId & "|"
                                    Else
                                        .internalId = 0
                                    End If

                                Catch ex As Exception
                                    .internalId = 0
                                End Try
                                Try
                                    If Not IsNothing(nsFulfillment.basic.externalId) Then
                                        .externalId = nsFulfillment.basic.externalId(0).searchValue.externalId
                                    Else
                                        .externalId = ""
                                    End If

                                Catch ex As Exception
                                    .externalId = ""
                                End Try
                                Try
                                    ' A missing entity array throws here, and the Catch sets 0.
                                    If Not IsNothing(nsFulfillment.basic.entity(0).searchValue.internalId) Then
                                        .entity_internalid = nsFulfillment.basic.entity(0).searchValue.internalId
                                    Else
                                        .entity_internalid = 0
                                    End If

                                Catch ex As Exception
                                    .entity_internalid = 0
                                End Try
                                Try
                                    If Not IsNothing(nsFulfillment.basic.tranDate(0).searchValue) Then
                                        .tranDate = nsFulfillment.basic.tranDate(0).searchValue
                                    Else
                                        .tranDate = Date.MinValue
                                    End If

                                Catch ex As Exception
                                    .tranDate = Date.MinValue
                                End Try

                                Try
                                    ' This test is on the tranId array itself: a missing array
                                    ' takes the Else branch, and an empty array throws into the
                                    ' Catch; both give Nothing.
                                    If Not IsNothing(nsFulfillment.basic.tranId) Then
                                        .PurchaseNumber = nsFulfillment.basic.tranId(0).searchValue
                                    Else
                                        .PurchaseNumber = Nothing
                                    End If

                                Catch ex As Exception
                                    .PurchaseNumber = Nothing
                                End Try

                            End With
                            clCommon.AddToArray(Of ReceiptResult)(results, SaleReceiptSet)
                        End If
                        ' Running DoEvents after each row keeps the UI responsive while long pages
                        ' are processed.
                        Application.DoEvents()

                    Next
                    ' A page below totalPages leads to a request for the next page index.
                    ' The last page ends the loop.
                    If sr.pageIndex < sr.totalPages Then
                        sr = _NetSuiteConnection.RunSearchMoreWithId(sr.searchId, sr.pageIndex + 1)
                        Application.DoEvents()
                    Else
                        Exit Do
                    End If
                Else
                    ' A failed page logs its first status detail and returns Nothing, discarding
                    ' receipts gathered from earlier pages.
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to retrieve Item Fulfillments , " & sr.status.statusDetail(0).code & " " & sr.status.statusDetail(0).message, "")
                    Return Nothing
                End If

            Loop
            ' A search with no rows gives an empty list rather than Nothing.
            If IsNothing(results) Then Return New List(Of ReceiptResult)
            Return results.Select(Function(e) e).ToList
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' One deduplicated receipt row. isModified is not set here and keeps its default False.
    ''' </summary>
    Public Class ReceiptResult
        Public internalId As Integer
        Public externalId As String
        Public entity_internalid As Integer
        Public isModified As Boolean
        Public tranDate As Date
        Public PurchaseNumber As String
    End Class
End Class
End Namespace
