' Reads note records from NetSuite through the inherited _NetSuiteConnection, either one at a time
' by record reference or by running searches and collecting their results. Each method first
' replaces the connection's shared searchPreferences and then sends its request. The search
' methods follow the result's searchId page by page until pageIndex reaches totalPages. A failed
' status is written to DatabaseFunctions._LogErrors and yields Nothing, while an exception jumps
' back to a label and retries until the retry count passes two or clNSErrorHandler reports Fail.
' Application.DoEvents runs around the remote calls so the Windows Forms message loop keeps going
' during them.
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
Public Class NetsuiteNote
    Inherits NetsuiteTable

    ''' <summary>
    ''' Returns the raw SearchRow array of an advanced note search, joining every page it fetches; a
    ''' MaxPages of 0 sets no page limit. A failed status or exhausted retries gives Nothing rather
    ''' than an empty array, so callers must check for Nothing.
    ''' </summary>
    Public Function getNoteSearchResults(nsSearch As RalleBex.com.netsuite.webservices.NoteSearchAdvanced, Optional MaxPages As Integer = 0) As SearchRow()
        Dim iRetryCount As Integer = 0
        ' An exception jumps back here, so the whole search runs again from the first page, and
        ' rows gathered earlier are dropped when arrSearchRows is declared again.
        DoItAgain:

        Try
            Dim arrSearchRows() As SearchRow = Nothing

            ' searchPreferences lives on the shared connection, so it is replaced on every call;
            ' otherwise another method's bodyFieldsOnly setting would carry over.
            _NetSuiteConnection.searchPreferences = New SearchPreferences
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
            System.Windows.Forms.Application.DoEvents()

            Dim _response As SearchResult = _NetSuiteConnection.RunSearch(nsSearch)
            ' Each fetched page comes back here with arrSearchRows still holding the earlier
            ' pages, because the jump stays inside the Try block and skips the declaration.
            DO_IT_AGAIN:
            System.Windows.Forms.Application.DoEvents()

            If _response.status.isSuccess Then

                If Not IsNothing(arrSearchRows) Then
                    ' Builds a new array large enough for both sets of rows; for example, 1000
                    ' collected rows plus a 1000-row page gives indexes 0 to 1999, and the new
                    ' page is copied in starting at index 1000.
                    Dim tmp(arrSearchRows.Length + _response.searchRowList.ToArray.Length - 1) As SearchRow

                    Array.Copy(arrSearchRows, tmp, arrSearchRows.Length)
                    Array.Copy(_response.searchRowList.ToArray, 0, tmp, arrSearchRows.Length, _response.searchRowList.ToArray.Length)

                    arrSearchRows = tmp
                Else
                    arrSearchRows = _response.searchRowList.ToArray
                End If

                ' With a nonzero MaxPages, paging stops once the current page index is no
                ' longer below it.
                If MaxPages = 0 Or MaxPages > _response.pageIndex Then
                    ' Only a page below totalPages asks for the next page; the last page ends
                    ' the loop.
                    If _response.pageIndex < _response.totalPages Then
                        ' Example with MaxPages = 2 and five pages: page 1 passes both tests and
                        ' fetches page 2; at page 2 the test 2 > 2 fails, so exactly two pages are
                        ' returned.
                        _response = _NetSuiteConnection.RunSearchMoreWithId(_response.searchId, _response.pageIndex + 1)
                        System.Windows.Forms.Application.DoEvents()
                        GoTo DO_IT_AGAIN
                    End If
                End If

                Return arrSearchRows
            Else
                ' A failed page, including a later one, logs each status detail and discards every
                ' row gathered so far.
                For Each detail As StatusDetail In _response.status.statusDetail
                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, detail.message, "")
                Next

                Return Nothing
            End If

        Catch ex As Exception

            ' Retries happen with iRetryCount at 0, 1 and 2, giving at most four attempts; because
            ' Or does not short-circuit, HandleNetsuiteError is still called with the message on
            ' the final failure.
            If iRetryCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            Else
                iRetryCount += 1
                GoTo DoItAgain
            End If

        End Try

    End Function

    ''' <summary>
    ''' Runs a basic note search and returns only the first record as a Note. It returns Nothing
    ''' when nothing matches, the status fails or the retries run out; bBodyFieldsOnly goes into the
    ''' search preferences.
    ''' </summary>
    Public Function getNoteBySearch(esb As RalleBex.com.netsuite.webservices.NoteSearchBasic, Optional bBodyFieldsOnly As Boolean = False) As Note

        Dim iRetryCount As Integer = 0
        Dim ObjRecords() As RalleBex.com.netsuite.webservices.Record = Nothing

        DoItAgain:

        Try

            _NetSuiteConnection.searchPreferences = New SearchPreferences
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly

            System.Windows.Forms.Application.DoEvents()
            Dim _response As SearchResult = _NetSuiteConnection.RunSearch(esb)
            System.Windows.Forms.Application.DoEvents()

            _response.pageSize = 1000
            _response.pageSizeSpecified = True

            If _response.status.isSuccess Then

                ' Only the first page's recordList is read, and no further pages are requested.
                ObjRecords = _response.recordList

                If Not IsNothing(ObjRecords) AndAlso ObjRecords.Length > 0 Then

                    ' Every record is cast to Note, so a record of any other type throws and the
                    ' search fails.
                    Dim ObjNotes As List(Of Note) = ObjRecords.Select(Function(e) CType(e, Note)).ToList

                    If ObjNotes.Count > 0 Then
                        Return ObjNotes(0)
                    Else
                        Return Nothing
                    End If
                Else
                    ' An empty search and a failed one both return Nothing, so the result alone
                    ' does not tell them apart.
                    Console.WriteLine("No search results returned")
                    Return Nothing
                End If
            Else
                For Each detail As StatusDetail In _response.status.statusDetail
                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, detail.message, "")
                Next

                Return Nothing
            End If

        Catch ex As Exception

            ' Same retry rule as getNoteSearchResults: up to three retries unless the handler
            ' reports Fail.
            If iRetryCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            Else
                iRetryCount += 1
                GoTo DoItAgain
            End If

        End Try

    End Function

    ''' <summary>
    ''' Fetches one note by its RecordRef with a single request and no retry. The returned record is
    ''' handed back as a Note, and any failure is logged and returns Nothing.
    ''' </summary>
    Public Overridable Function getNote(ByVal nsNote As RalleBex.com.netsuite.webservices.RecordRef) As Note

        Try

            _NetSuiteConnection.searchPreferences = New SearchPreferences
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
            Dim response As ReadResponse = _NetSuiteConnection.RunGet(nsNote)

            If response.status.isSuccess Then
                Return response.record
            Else
                ' Only the first status detail goes into the logged message.
                DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Can't get item " & response.status.statusDetail(0).message, "")
                Return Nothing
            End If

        Catch ex As Exception            'ver 1.7
            DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs a basic note search over all pages and returns the records as Notes; bodyFieldsOnly
    ''' defaults to True here, unlike the other search methods. It returns an empty list when
    ''' nothing matches and Nothing on failure.
    ''' </summary>
    Public Function getNotes(esb As RalleBex.com.netsuite.webservices.NoteSearchBasic, Optional bodyFieldsOnly As Boolean = True) As List(Of Note)

        Dim ObjRecords() As RalleBex.com.netsuite.webservices.Record = Nothing
        Dim iRetryCount As Integer = 0

        DoItAgain:

        Try

            ' Cleared at the start of each attempt so that a retry after an exception does not
            ' collect the same pages twice.
            ObjRecords = Nothing
            _NetSuiteConnection.searchPreferences = New SearchPreferences
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bodyFieldsOnly

            System.Windows.Forms.Application.DoEvents()
            Dim _response As SearchResult = _NetSuiteConnection.RunSearch(esb)
            System.Windows.Forms.Application.DoEvents()

            _response.pageSize = 1000
            _response.pageSizeSpecified = True
            'The maximum number of records you can get at any one time is 1000
            Do While _response.status.isSuccess

                If IsNothing(ObjRecords) Then
                    ' The first successful page supplies the array itself; records from later
                    ' pages are passed one at a time to clCommon.AddToArray along with ObjRecords.
                    ObjRecords = _response.recordList
                Else
                    For Each objRec As RalleBex.com.netsuite.webservices.Record In _response.recordList
                        clCommon.AddToArray(ObjRecords, objRec)
                        System.Windows.Forms.Application.DoEvents()
                    Next
                End If

                ' The page at totalPages is treated as the last one.
                If _response.pageIndex < _response.totalPages Then

                    ' A failed follow-up page ends the loop through its While test and falls into
                    ' the failure check below.
                    _response = _NetSuiteConnection.RunSearchMoreWithId(_response.searchId, _response.pageIndex + 1)
                    System.Windows.Forms.Application.DoEvents()
                Else
                    Exit Do
                End If

            Loop

            ' A failed status reaches this point from the first search or from any later page;
            ' records from earlier pages are then discarded and Nothing is returned.
            If Not _response.status.isSuccess Then
                For Each detail As StatusDetail In _response.status.statusDetail
                    DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, detail.message, "")

                Next

                Return Nothing
            End If

            If Not IsNothing(ObjRecords) AndAlso ObjRecords.Length > 0 Then

                ' Every record is cast to Note, so a record of another type throws and goes
                ' through the retry path.
                Return ObjRecords.Select(Function(e) CType(e, Note)).ToList

            Else
                Return New List(Of Note)
            End If

        Catch ex As Exception
            If iRetryCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            Else
                iRetryCount += 1
                GoTo DoItAgain
            End If

        End Try
    End Function

End Class
End Namespace
