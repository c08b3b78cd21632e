' Wraps contact searches against the NetSuite web services. It turns basic and saved (advanced)
' contact searches into one Contact, one row, a full record list, or row data gathered across
' result pages. Every method runs its search through the shared _NetSuiteConnection and pumps the
' Windows Forms message loop around the remote calls. Failed statuses and final exceptions are
' logged to _LogErrors, and the method then returns Nothing. On an exception, clNSErrorHandler
' decides whether to give up; otherwise the method jumps back to its Retry label and repeats the
' search. The paged methods keep requesting pages by search id until a page comes back short or a
' page request fails.
Imports System.Data.SqlClient
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
Public Class NetsuiteContact

    Inherits NetsuiteTable

    ''' <summary>
    ''' Pairs a contact's internal id with the internal id of its joined customer.
    ''' getContactIDsFromSavedSearch creates an entry only when both ids are present, so it never
    ''' leaves either field empty.
    ''' </summary>
    Public Class ContactIDs
        Public contact_internal_id As Integer?
        Public customer_internal_id As Integer?
    End Class

#Region "Contact"
    ''' <summary>
    ''' Runs a basic contact search and returns only the first Contact. It returns Nothing when
    ''' there are no records, when the status fails (each detail message is logged), or when retries
    ''' run out. Each Record is DirectCast to Contact, so a record of another type throws and enters
    ''' the retry path.
    ''' </summary>
    Public Function getContactItem(esb As ContactSearchBasic) As Contact

        Dim irCount As Integer = 0

Retry:
        Try
            ' A fresh SearchPreferences with bodyFieldsOnly set to False asks for full records
            ' rather than body fields only. The preferences are set on the shared connection, so
            ' they stay in force for later searches made through it.
            _NetSuiteConnection.searchPreferences = New SearchPreferences()
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
            ' DoEvents processes queued Windows Forms messages before and after the blocking web
            ' service call, which runs on the calling thread.
            Windows.Forms.Application.DoEvents()
            Dim response As SearchResult = _NetSuiteConnection.RunSearch(esb)
            Windows.Forms.Application.DoEvents()
            response.pageSize = 500
            response.pageSizeSpecified = True


            If (response.status.isSuccess) Then

                Dim records() As Record = response.recordList
                If Not IsNothing(records) AndAlso records.Length > 0 Then
                    Dim list As List(Of Contact) = (From e As Record In records Select DirectCast(e, Contact)).ToList()
                    If list.Count > 0 Then
                        Return list(0) ' We only wanted one!
                    Else
                        Return Nothing
                    End If
                Else
                    Console.WriteLine("No search results returned")
                    Return Nothing
                End If
            Else

                ' Each status detail is logged separately, with no exception object, so every
                ' message the service sent is kept.
                For Each status In response.status.statusDetail

                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, status.message)
                Next
                Return Nothing
            End If
        Catch ex As Exception

            ' Or evaluates both operands, so the handler sees every exception message, even after
            ' the count passes 2. For example, failures with irCount at 0, 1 and 2 are retried,
            ' and a failure with irCount at 3 is logged and returns Nothing. That allows at most
            ' four attempts, fewer if the handler returns Fail.
            If irCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError)
                Return Nothing
            Else
                irCount += 1
                GoTo Retry
            End If
        End Try

    End Function

    ''' <summary>
    ''' Follows the same flow as getContactItem but for a saved search. It reads searchRowList and
    ''' returns the first SearchRow without casting it.
    ''' </summary>
    Public Function getContactFromSavedSearch(esa As ContactSearchAdvanced) As SearchRow
        Dim irCount As Integer = 0

Retry:
        Try
            _NetSuiteConnection.searchPreferences = New SearchPreferences()
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
            Windows.Forms.Application.DoEvents()
            Dim response As SearchResult = _NetSuiteConnection.RunSearch(esa)
            Windows.Forms.Application.DoEvents()
            response.pageSize = 500
            response.pageSizeSpecified = True


            If (response.status.isSuccess) Then

                Dim records() As SearchRow = response.searchRowList
                If Not IsNothing(records) AndAlso records.Length > 0 Then
                    Dim list As List(Of SearchRow) = (From e In records Select e).ToList()
                    If list.Count > 0 Then
                        Return list(0) ' We only wanted one!
                    Else
                        Return Nothing
                    End If
                Else
                    Console.WriteLine("No search results returned")
                    Return Nothing
                End If
            Else

                For Each status In response.status.statusDetail

                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, status.message)
                Next
                Return Nothing
            End If
        Catch ex As Exception

            If irCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError)
                Return Nothing
            Else
                irCount += 1
                GoTo Retry
            End If
        End Try
    End Function

    ''' <summary>
    ''' Collects the basic part of each contact row across every page of a saved search. It returns
    ''' the rows gathered so far when a page has no row list or the next page index is rejected. It
    ''' returns Nothing on any other failed status or after retries run out.
    ''' </summary>
    Public Function getContactsFromSavedSearch(esa As ContactSearchAdvanced) As List(Of ContactSearchRowBasic)
        Dim irCount As Integer = 0
        Dim records As New List(Of ContactSearchRowBasic)

' A retry runs the whole search again from the first page, into an emptied records list.
Retry:
        Try
            records.Clear()
            _NetSuiteConnection.searchPreferences = New SearchPreferences()
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
            Windows.Forms.Application.DoEvents()
            Dim results As SearchResult = _NetSuiteConnection.RunSearch(esa)
            Windows.Forms.Application.DoEvents()

            results.pageSize = 500 'Max in one Page!
            results.pageSizeSpecified = True

            Dim moreResults As Boolean = False
            Do While results.status.isSuccess
                Dim rows() As SearchRow = results.searchRowList
                If IsNothing(rows) Then Return records
                ' For Each casts each SearchRow to ContactSearchRow, so a row of another type
                ' throws and the whole search is retried. Rows without a basic part are skipped.
                For Each row As ContactSearchRow In rows
                    If Not IsNothing(row.basic) Then
                        records.Add(row.basic)
                    End If
                Next

                Windows.Forms.Application.DoEvents()


                ' A page with 1000 or more rows counts as full, and the next page is fetched by
                ' searchId and pageIndex + 1; a shorter page ends the search. For example, pages
                ' of 1000 and 250 rows give 1250 records after two requests. The loop condition
                ' then checks the status of each new page.
                If Not results.searchRowList.Count < 1000 Then
                    results = _NetSuiteConnection.RunSearchMoreWithId(results.searchId, results.pageIndex + 1)
                    Windows.Forms.Application.DoEvents()
                Else
                    Return records
                End If

            Loop

            ' This point is reached only when a page's status is not successful, and only the
            ' first detail's code decides the outcome. An empty statusDetail array makes this
            ' index throw, which sends control to the catch block.
            Dim statusdet As StatusDetail = results.status.statusDetail(0)

            ' INVALID_SEARCH_PAGE_INDEX means the request went past the last page, so the rows
            ' collected from earlier pages are returned as the result.
            If statusdet.code = StatusDetailCodeType.INVALID_SEARCH_PAGE_INDEX Then
                If Not IsNothing(records) Then
                    Return records
                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to retreive stock levels, " & statusdet.code & " " & statusdet.message)
                    Return Nothing
                End If
            Else
                For Each status In results.status.statusDetail

                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, status.message)
                Next
                Return Nothing
            End If

        Catch ex As Exception
            If irCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError)
                Return Nothing
            Else

                irCount += 1
                GoTo Retry

            End If
        End Try


    End Function

    ''' <summary>
    ''' Pages through a saved search the same way as getContactsFromSavedSearch, but builds
    ''' ContactIDs pairs instead. The search must return both the contact internal id and the
    ''' customer join internal id as columns, or no rows are added.
    ''' </summary>
    Public Function getContactIDsFromSavedSearch(esa As ContactSearchAdvanced) As List(Of ContactIDs)
        Dim irCount As Integer = 0
        Dim records As New List(Of ContactIDs)
        Dim cNSContact As ContactIDs

Retry:
        Try
            records.Clear()
            _NetSuiteConnection.searchPreferences = New SearchPreferences()
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
            Windows.Forms.Application.DoEvents()
            Dim results As SearchResult = _NetSuiteConnection.RunSearch(esa)
            Windows.Forms.Application.DoEvents()

            results.pageSize = 500 'Max in one Page!
            results.pageSizeSpecified = True

            Dim moreResults As Boolean = False
            Do While results.status.isSuccess
                Dim rows() As SearchRow = results.searchRowList
                If IsNothing(rows) Then Return records
                For Each row As ContactSearchRow In rows
                    ' A row is kept only when both its basic and customerJoin parts and both
                    ' internalId arrays exist. Only the first value of each array is used.
                    If Not IsNothing(row.basic) And Not IsNothing(row.customerJoin) Then
                        If Not IsNothing(row.basic.internalId) And Not IsNothing(row.customerJoin.internalId) Then
                            ' CInt converts the internalId search value. A value that cannot be
                            ' converted throws and restarts the whole search from the first page.
                            cNSContact = New ContactIDs With {.contact_internal_id = CInt(row.basic.internalId(0).searchValue.internalId), .customer_internal_id = CInt(row.customerJoin.internalId(0).searchValue.internalId)}
                            records.Add(cNSContact)
                        End If
                    End If
                Next

                Windows.Forms.Application.DoEvents()


                ' Uses the same full-page test as the other paged search: 1000 or more rows
                ' fetches the next page, and fewer ends the search with the pairs collected.
                If Not results.searchRowList.Count < 1000 Then
                    results = _NetSuiteConnection.RunSearchMoreWithId(results.searchId, results.pageIndex + 1)
                    Windows.Forms.Application.DoEvents()
                Else
                    Return records
                End If

            Loop

            Dim statusdet As StatusDetail = results.status.statusDetail(0)

            ' Running past the last page is treated as normal completion, so the pairs from
            ' earlier pages are returned.
            If statusdet.code = StatusDetailCodeType.INVALID_SEARCH_PAGE_INDEX Then
                If Not IsNothing(records) Then
                    Return records
                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to retreive stock levels, " & statusdet.code & " " & statusdet.message)
                    Return Nothing
                End If
            Else
                For Each status In results.status.statusDetail

                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, status.message)
                Next
                Return Nothing
            End If

        Catch ex As Exception
            If irCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError)
                Return Nothing
            Else

                irCount += 1
                GoTo Retry

            End If
        End Try


    End Function


    ''' <summary>
    ''' Returns every Contact from the first response of a basic search, with no further pages
    ''' requested. Unlike the other methods, it does not reset searchPreferences, so it runs with
    ''' whatever preferences the shared connection last had. It returns Nothing when there are no
    ''' records.
    ''' </summary>
    Public Function getItems(esb As ContactSearchBasic) As List(Of Contact)

        Dim irCount As Integer = 0

Retry:
        Try

            Windows.Forms.Application.DoEvents()
            Dim response As SearchResult = _NetSuiteConnection.RunSearch(esb)
            Windows.Forms.Application.DoEvents()
            response.pageSize = 500
            response.pageSizeSpecified = True

            If (response.status.isSuccess) Then

                Dim records() As Record = response.recordList
                If Not IsNothing(records) AndAlso records.Length > 0 Then
                    ' DirectCast requires every record to be a Contact; any other record type
                    ' throws and enters the retry path.
                    Dim list As List(Of Contact) = (From e As Record In records Select DirectCast(e, Contact)).ToList()
                    Return list
                Else
                    Console.WriteLine("No search results returned")
                    Return Nothing
                End If
            Else

                For Each status In response.status.statusDetail

                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, status.message)
                Next
                Return Nothing
            End If
        Catch ex As Exception

            ' Uses the same retry rule as the other searches: at most four attempts unless the
            ' handler returns Fail first, after which the exception is logged and Nothing is
            ' returned.
            If irCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError)
                Return Nothing
            Else
                irCount += 1
                GoTo Retry
            End If
        End Try

    End Function


#End Region

End Class
End Namespace
