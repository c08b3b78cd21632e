' Queries NetSuite for inventory adjustment transactions through the shared _NetSuiteConnection in
' two ways. One is a basic search whose type filter is forced to inventory adjustments and which
' returns full records. The other is a saved search whose paged rows are flattened into
' AdjustmentResult objects. Both methods replace the connection's search preferences before
' searching and pump the UI message loop around the blocking calls. Both rerun the whole search
' after a thrown exception until the error handler reports Fail or the fourth attempt throws.
' Nothing means a failure was logged, while an empty list means no matches.
Imports System.Reflection
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common.DatabaseFunctions
Imports PrisaVel

Namespace Tables.NetsuiteTables
Public Class NetsuiteInventoryAdjustment
    Inherits NetsuiteTable

    ''' <summary>
    ''' Overwrites any type filter the caller put on esb, so the passed object is changed in place.
    ''' Records are cast to InventoryAdjustment, and a record of another type throws inside the Try
    ''' and takes the retry path.
    ''' </summary>
    Public Function getItems(ByVal esb As TransactionSearchBasic, Optional ByVal bodyFieldsOnly As Boolean = True) As List(Of InventoryAdjustment)
        ' Counts caught exceptions: counts 0, 1 and 2 still retry, so the fourth exception (count
        ' 3) passes the errorCount > 2 test, is logged, and ends the method with Nothing.
        Dim errorCount As Integer = 0
        Do While True
            Try
                esb.type = New SearchEnumMultiSelectField
                esb.type.operator = SearchEnumMultiSelectFieldOperator.anyOf
                esb.type.operatorSpecified = True
                esb.type.searchValue = {"_inventoryAdjustment"}

                ' A fresh SearchPreferences replaces the one on the shared connection, so settings
                ' left by an earlier search on that connection do not carry into this one.
                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bodyFieldsOnly
                ' DoEvents lets pending Windows Forms messages run before and after the blocking
                ' web call, keeping the UI responsive.
                Application.DoEvents()
                Dim sr As SearchResult = _NetSuiteConnection.RunSearch(esb)
                Application.DoEvents()
                sr.pageSize = 500
                sr.pageSizeSpecified = True
                If sr.status.isSuccess = True Then
                    Dim recs As Record() = sr.recordList
                    ' A successful search with a missing or empty record list yields an empty list
                    ' rather than Nothing, so callers can tell no matches from failure.
                    If Not IsNothing(recs) AndAlso recs.Length > 0 Then
                        Return recs.Select(Function(e) DirectCast(e, InventoryAdjustment)).ToList
                    Else
                        Return New List(Of InventoryAdjustment)
                    End If
                Else
                    ' Each status detail is logged as its own minor error; a failed status returns
                    ' Nothing at once and does not retry.
                    Dim sd As StatusDetail() = sr.status.statusDetail
                    For Each s As StatusDetail In sd
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, s.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                ' Or evaluates both sides, so HandleNetsuiteError sees the message even after the
                ' limit is reached. Any answer other than Fail is treated as retryable.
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
    ''' Walks every page of the saved search and builds one AdjustmentResult per row from its basic
    ''' columns, in page order.
    ''' </summary>
    Public Function getAdjustmentsFromSavedSearch(ByVal nsSale As TransactionSearchAdvanced) As List(Of AdjustmentResult)
        Dim errorCount As Integer = 0
        Dim results() As AdjustmentResult = Nothing
        Do While True
            Try
                ' Cleared at the start of each attempt so that a retry after an exception
                ' mid-paging starts from an empty array and does not repeat rows already added.
                results = Nothing
                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
                Application.DoEvents()
                Dim sr As SearchResult = _NetSuiteConnection.RunSearch(nsSale)
                Do While True
                    Application.DoEvents()
                    If sr.status.isSuccess Then
                        For Each nsFulfillment As com.netsuite.webservices.TransactionSearchRow In sr.searchRowList

                            Dim result As New AdjustmentResult

                            With result
                                Try
                                    ' Each column is read in its own Try, so a missing or
                                    ' malformed column falls back to a default (0, empty string,
                                    ' Date.MinValue or Nothing) without losing the rest of the
                                    ' row.
                                    If Not IsNothing(nsFulfillment.basic.internalId) Then
                                        .internalId = nsFulfillment.basic.internalId(0).searchValue.internalId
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
                                    ' The null test is on the value inside the first element, so a
                                    ' missing entity array throws and the Catch supplies 0.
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
                                    If Not IsNothing(nsFulfillment.basic.tranId(0).searchValue) Then
                                        .TransactionNumber = nsFulfillment.basic.tranId(0).searchValue
                                    Else
                                        .TransactionNumber = Nothing
                                    End If

                                Catch ex As Exception
                                    .TransactionNumber = Nothing
                                End Try

                            End With
                            clCommon.AddToArray(Of AdjustmentResult)(results, result)

                        Next
                        ' The next page is requested only when this page is below totalPages. The
                        ' last page ends the loop.
                        If sr.pageIndex < sr.totalPages Then
                            sr = _NetSuiteConnection.RunSearchMoreWithId(sr.searchId, sr.pageIndex + 1)
                            Application.DoEvents()
                        Else
                            Exit Do
                        End If
                    Else
                        ' A failed page logs only the first status detail and returns Nothing,
                        ' discarding rows gathered from earlier pages; a failed status is not
                        ' retried.
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to retrieve Item Fulfillments , " & sr.status.statusDetail(0).code & " " & sr.status.statusDetail(0).message, "")
                        Return Nothing
                    End If
                Loop
                ' No rows at all gives an empty list, keeping Nothing reserved for logged
                ' failures.
                If IsNothing(results) Then Return New List(Of AdjustmentResult)
                Return results.Select(Function(e) e).ToList


            Catch ex As Exception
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
    ''' Flat holder for one saved-search row. isModified is never set by this class, so it stays
    ''' False unless a caller changes it.
    ''' </summary>
    Public Class AdjustmentResult
        Public internalId As Integer
        Public externalId As String
        Public entity_internalid As Integer
        Public isModified As Boolean
        Public tranDate As Date
        Public TransactionNumber As String
    End Class
End Class
End Namespace
