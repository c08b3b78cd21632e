' Wraps the NetSuite web-service searches for purchase orders and returns one of three things:
' full PurchaseOrder records, lightweight PurchaseResult rows, or the basic columns of
' advanced-search rows. Every method first replaces searchPreferences on the inherited
' _NetSuiteConnection and only then calls RunSearch, so those preferences must be in place before
' the search and remain on the shared connection afterwards. Failures reported in a result status
' are logged through DatabaseFunctions._LogErrors and turned into Nothing. Thrown exceptions are
' retried by three of the methods, with clNSErrorHandler deciding whether a retry is made. The
' Application.DoEvents calls around each web call keep the Windows Forms message loop pumping
' while the blocking request runs.
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
Public Class NetsuitePurchaseOrder
    Inherits NetsuiteTable


    ''' <summary>
    ''' Retrieves a single purchase order using the provided search query. 
    ''' </summary>
    ''' <param name="esb">The search query to match the purchase order. The internal Id of the order can be used.</param>
    ''' <returns>The matching purchase order, or Nothing</returns>
    Public Function getPurchase(ByVal esb As TransactionSearchBasic, Optional bBodyFieldsOnly As Boolean = False) As PurchaseOrder
        ' Counts retries after exceptions. With the iAttempts > 2 check below, exceptions at
        ' counts 0, 1 and 2 lead to a retry and an exception at count 3 gives up, so RunSearch is
        ' tried at most four times.
        Dim iAttempts As Integer = 0
        While True
            Try
                ' A fresh SearchPreferences replaces whatever an earlier call left on the shared
                ' connection, so the bodyFieldsOnly setting from a previous search cannot carry
                ' into this one.
                _NetSuiteConnection.searchPreferences = New SearchPreferences()
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
                Application.DoEvents()
                Dim sr As SearchResult = _NetSuiteConnection.RunSearch(esb)
                sr.pageSize = 500
                sr.pageSizeSpecified = True
                Application.DoEvents()
                If sr.status.isSuccess = True Then
                    Dim records() As Record = sr.recordList
                    If IsNothing(records) = False AndAlso records.Length > 0 Then
                        ' Each record is cast to PurchaseOrder, and a record of another type
                        ' throws here and goes to the Catch below like any other exception. Only
                        ' the first match is returned, so a query matching several orders yields
                        ' just one.
                        Dim listResults As List(Of PurchaseOrder) = records.Select(Function(e) CType(e, PurchaseOrder)).ToList
                        If listResults.Count > 0 Then
                            Return listResults(0)
                        Else
                            Return Nothing
                        End If
                    Else
                        Console.WriteLine("No search results returned")
                        Return Nothing
                    End If
                Else
                    ' An unsuccessful status is not retried. Each status detail is logged
                    ' separately and the caller gets Nothing, which is the same value returned
                    ' when nothing matches.
                    For Each statusdetail As StatusDetail In sr.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, statusdetail.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                ' Or does not short-circuit, so clNSErrorHandler.HandleNetsuiteError sees every
                ' exception message even after the attempt limit is reached. A Fail verdict ends
                ' retrying at once, whatever the count.
                If iAttempts > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iAttempts += 1
                    ' The retry repeats the whole block, including the preference reset, against
                    ' the same search object.
                    Continue While
                End If
            End Try
            Exit While
        End While
        Return Nothing
    End Function


    Public Function getOrders(ByVal esb As TransactionSearchBasic, Optional bodyFieldsOnly As Boolean = True) As List(Of PurchaseOrder)
        Dim iAttempts As Integer = 0
        While True
            Try
                ' The caller's search object is changed: its type filter is overwritten to
                ' purchase orders only. Any type criterion the caller set is replaced, and the
                ' change stays on esb after the call.
                esb.type = New SearchEnumMultiSelectField With {.operator = SearchEnumMultiSelectFieldOperator.anyOf, .operatorSpecified = True, .searchValue = {"_purchaseOrder"}}
                _NetSuiteConnection.searchPreferences = New SearchPreferences With {.bodyFieldsOnly = bodyFieldsOnly}
                Application.DoEvents()
                Dim sr As SearchResult = _NetSuiteConnection.RunSearch(esb)
                sr.pageSize = 500
                sr.pageSizeSpecified = True
                Application.DoEvents()
                If sr.status.isSuccess = True Then
                    Dim records() As Record = sr.recordList
                    ' Only the records of the first result page are read. No records gives an
                    ' empty list, while a failed status or exhausted retries gives Nothing, so
                    ' callers can tell "none found" from "search failed".
                    If IsNothing(records) = False AndAlso records.Length > 0 Then
                        Dim listResults As List(Of PurchaseOrder) = records.Select(Function(e) CType(e, PurchaseOrder)).ToList
                        Return listResults
                    Else
                        Return New List(Of PurchaseOrder)
                    End If
                Else
                    For Each statusdetail As StatusDetail In sr.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, statusdetail.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                If iAttempts > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iAttempts += 1
                    Continue While
                End If
            End Try
            Exit While
        End While
        Return Nothing
    End Function


    ''' <summary>
    ''' There is no retry loop here: any exception, on any page, is logged once and the method
    ''' returns Nothing.
    ''' </summary>
    Public Function getPurchasesFromSavedSearch(ByVal nsSale As TransactionSearchAdvanced) As List(Of PurchaseResult)
        Try
            Dim aSaleResults() As PurchaseResult = Nothing
            _NetSuiteConnection.searchPreferences = New SearchPreferences With {.bodyFieldsOnly = False}
            Application.DoEvents()
            Dim searchResult As SearchResult = _NetSuiteConnection.RunSearch(nsSale)
            Do
                Application.DoEvents()
                If searchResult.status.isSuccess = True Then
                    For Each rowBasic As TransactionSearchRow In searchResult.searchRowList
                        Dim addRes As New PurchaseResult
                        With addRes
                            Try
                                ' Each column is read in its own Try, so one missing or malformed
                                ' column only defaults that field. internalId is an Integer, so
                                ' assigning Nothing stores 0. The string search value is converted
                                ' implicitly, and a non-numeric value throws and also leaves 0.
                                If IsNothing(rowBasic.basic.internalId) = False Then
                                    .internalId = rowBasic.basic.internalId(0).searchValue.internalId
                                Else
                                    .internalId = Nothing
                                End If
                            Catch ex As Exception
                                .internalId = Nothing
                            End Try
                            Try
                                If IsNothing(rowBasic.basic.externalId) = False Then
                                    .externalId = rowBasic.basic.externalId(0).searchValue.externalId
                                Else
                                    .externalId = ""
                                End If
                            Catch ex As Exception
                                .externalId = ""
                            End Try
                            Try
                                ' Indexing tranDate(0) throws when the column is absent. The Catch
                                ' then sets New DateTime, which is DateTime.MinValue, the same
                                ' value used for an empty search value.
                                If IsNothing(rowBasic.basic.tranDate(0).searchValue) = False Then
                                    .tranDate = rowBasic.basic.tranDate(0).searchValue
                                Else
                                    .tranDate = New DateTime
                                End If
                            Catch ex As Exception
                                .tranDate = New DateTime
                            End Try
                        End With
                        clCommon.AddToArray(aSaleResults, addRes)
                    Next
                    ' Another page is requested only when the current one held at least 1000 rows.
                    ' For example, pages of 1000, 1000 and 400 rows fetch three pages, and the
                    ' 400-row page ends the loop. pageIndex + 1 asks for the page after the one
                    ' just read.
                    If searchResult.searchRowList.Count >= 1000 Then
                        searchResult = _NetSuiteConnection.RunSearchMoreWithId(searchResult.searchId, searchResult.pageIndex + 1)
                        Application.DoEvents()
                    Else
                        Exit Do
                    End If
                Else
                    ' Only the first status detail is logged. Rows gathered from earlier pages are
                    ' dropped and Nothing is returned.
                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError,
                                         "Unable to retrieve stock levels, " & searchResult.status.statusDetail(0).code & " " & searchResult.status.statusDetail(0).message, "")
                    Return Nothing
                End If
            Loop
            ' aSaleResults starts as Nothing and is filled only by AddToArray. When no row was
            ' added, Select throws and the Catch below returns Nothing instead of an empty list.
            Return aSaleResults.Select(Function(e) e).ToList
        Catch ex As Exception
            DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

    Public Function GetAllPurchasesFromSearch(ByVal esa As TransactionSearchAdvanced, Optional bBodyFieldsOnly As Boolean = True) As TransactionSearchRowBasic()
        Dim iAttempts As Integer = 0
        While True
            Try
                _NetSuiteConnection.searchPreferences = New SearchPreferences With {.bodyFieldsOnly = bBodyFieldsOnly}
                Application.DoEvents()
                Dim sr As SearchResult = _NetSuiteConnection.RunSearch(esa)
                Application.DoEvents()
                If sr.status.isSuccess = True Then
                    Dim lstTSRBasic() As TransactionSearchRowBasic = Nothing
                    Dim iMaxPages As Integer
                    ' totalPages comes from the first response, and page 1 is already in sr. Only
                    ' pages 2 to iMaxPages are fetched with RunSearchMoreWithId. With totalPages 0
                    ' the loop never runs and lstTSRBasic is returned as Nothing.
                    iMaxPages = sr.totalPages
                    For p As Integer = 1 To iMaxPages
                        If p > 1 Then
                            sr = _NetSuiteConnection.RunSearchMoreWithId(sr.searchId, p)
                            ' A failed later page discards all rows gathered so far. An exception
                            ' during paging restarts the search from page 1 on retry.
                            If Not sr.status.isSuccess Then
                                For Each statusdetail As StatusDetail In sr.status.statusDetail
                                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, statusdetail.message, "")
                                Next
                                Return Nothing
                            End If
                        End If
                        Dim rows() As SearchRow = sr.searchRowList
                        If IsNothing(rows) = False AndAlso rows.Length > 0 Then
                            ' Each row is cast to TransactionSearchRow and only its basic column
                            ' set is kept, so any joined columns in the row are not returned.
                            For Each row As TransactionSearchRow In rows
                                clCommon.AddToArray(lstTSRBasic, row.basic)
                            Next
                        End If
                    Next
                    Return lstTSRBasic
                Else
                    For Each statusdetail As StatusDetail In sr.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, statusdetail.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                If iAttempts > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iAttempts += 1
                    Continue While
                End If
            End Try
            Exit While
        End While
        Return Nothing
    End Function

    ''' <summary>
    ''' A plain holder filled by getPurchasesFromSavedSearch, which sets only internalId, externalId
    ''' and tranDate. entity_internalid and isModified keep their default values there.
    ''' </summary>
    Public Class PurchaseResult
        Public internalId As Integer
        Public externalId As String
        Public entity_internalid As Integer
        Public isModified As Boolean
        Public tranDate As Date
    End Class
End Class
End Namespace
