' Wraps the NetSuite web-service searches for vendor bills and returns one of three things: a
' single bill, every matching bill across all result pages, or the basic columns of
' advanced-search rows. Each method installs new SearchPreferences on the inherited
' _NetSuiteConnection before RunSearch. Further pages are fetched through RunSearchMoreWithId
' using the searchId of the latest response. Each method runs inside a loop that retries thrown
' exceptions up to three times unless clNSErrorHandler returns Fail. Status failures are logged
' per detail and returned as Nothing, while getOrders returns an empty list when the search
' succeeds with no records.
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
Public Class NetsuiteVendorBill
    Inherits NetsuiteTable
    ''' <summary>
    ''' Retrieves a single bill using the provided search query. 
    ''' </summary>
    ''' <param name="esb">The search query to match the bill. The internal Id of the bill can be used.</param>
    ''' <returns>The matching bill, or Nothing</returns>
    Public Function getBill(ByVal esb As TransactionSearchBasic, Optional ByVal bBodyFieldsOnly As Boolean = False) As VendorBill
        Dim iAttempts As Integer = 0
        While True
            Try
                ' Replacing the preferences drops any pageSize that getOrders left on the shared
                ' connection, so this search applies only bBodyFieldsOnly.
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
                        ' Records are cast to VendorBill, and a record of another type throws and
                        ' goes through the retry logic below. Only the first bill is returned,
                        ' even when the query matches more.
                        Dim listResults As List(Of VendorBill) = records.Select(Function(e) CType(e, VendorBill)).ToList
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
                    For Each statusdetail As StatusDetail In sr.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, statusdetail.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                ' Exceptions at attempts 0, 1 and 2 are retried and the fourth one gives up. Or
                ' evaluates the handler call every time, and a Fail verdict stops retrying
                ' immediately.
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

    Public Function getOrders(ByVal esb As TransactionSearchBasic, Optional bodyFieldsOnly As Boolean = True) As List(Of VendorBill)
        Dim iAttempts As Integer = 0

        While True
            Try
                ' The type filter on the caller's object is overwritten to vendor bills only, and
                ' the change stays on esb after the call.
                esb.type = New SearchEnumMultiSelectField
                esb.type.operator = SearchEnumMultiSelectFieldOperator.anyOf
                esb.type.operatorSpecified = True
                esb.type.searchValue = {"_vendorBill"}

                ' The page size is set in the preferences before the search, so the request itself
                ' asks for 500 records per page. For example, 1,230 matching bills give totalPages
                ' 3, with pages of 500, 500 and 230.
                _NetSuiteConnection.searchPreferences = New SearchPreferences With {.bodyFieldsOnly = bodyFieldsOnly, .pageSize = 500, .pageSizeSpecified = True}
                Application.DoEvents()
                Dim sr As SearchResult = _NetSuiteConnection.RunSearch(esb)
                Application.DoEvents()
                If sr.status.isSuccess = True Then
                    Dim listResults As New List(Of VendorBill)()
                    Dim iMaxPages As Integer = sr.totalPages
                    ' Page 1 is already in sr, and pages 2 onward are fetched with the searchId of
                    ' the latest response. A failed page throws away everything gathered so far
                    ' and returns Nothing.
                    For p As Integer = 1 To iMaxPages
                        If p > 1 Then
                            sr = _NetSuiteConnection.RunSearchMoreWithId(sr.searchId, p)
                            If Not sr.status.isSuccess Then
                                For Each statusdetail As StatusDetail In sr.status.statusDetail
                                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, statusdetail.message, "")
                                Next
                                Return Nothing
                            End If
                        End If
                        Dim records() As Record = sr.recordList
                        ' A page without records adds nothing. If every page is empty, or
                        ' totalPages is 0, the result is an empty list rather than Nothing.
                        If IsNothing(records) = False AndAlso records.Length > 0 Then
                            listResults.AddRange(records.Select(Function(e) CType(e, VendorBill)))
                        End If
                    Next
                    Return listResults
                Else
                    For Each statusdetail As StatusDetail In sr.status.statusDetail
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, statusdetail.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                ' A retry reruns the search from page 1 with a fresh list, so records from pages
                ' read before the exception are not duplicated.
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


    Public Function GetAllPurchasesFromSearch(ByVal esa As TransactionSearchAdvanced, Optional bBodyFieldsOnly As Boolean = True) As TransactionSearchRowBasic()
        Dim iAttempts As Integer = 0
        While True
            Try
                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
                Application.DoEvents()
                Dim sr As SearchResult = _NetSuiteConnection.RunSearch(esa)
                Application.DoEvents()
                If sr.status.isSuccess = True Then
                    Dim lstTSRBasic() As TransactionSearchRowBasic = Nothing
                    Dim iMaxPages As Integer
                    ' Uses the same paging as getOrders but collects only the basic column set of
                    ' each row, and no page size is set here. With totalPages 0, lstTSRBasic stays
                    ' Nothing, the same value returned on failure.
                    iMaxPages = sr.totalPages
                    For p As Integer = 1 To iMaxPages
                        If p > 1 Then
                            sr = _NetSuiteConnection.RunSearchMoreWithId(sr.searchId, p)
                            If Not sr.status.isSuccess Then
                                For Each statusdetail As StatusDetail In sr.status.statusDetail
                                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, statusdetail.message, "")
                                Next
                                Return Nothing
                            End If
                        End If
                        Dim rows() As SearchRow = sr.searchRowList
                        If IsNothing(rows) = False AndAlso rows.Length > 0 Then
                            ' Each SearchRow must be a TransactionSearchRow. The implicit cast in
                            ' For Each throws otherwise, and that exception is retried like a
                            ' web-service error.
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

End Class
End Namespace
