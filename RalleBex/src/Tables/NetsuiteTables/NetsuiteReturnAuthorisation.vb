' Runs NetSuite transaction searches through the inherited _NetSuiteConnection. It returns return
' authorisations as one record or a list from a basic search, flattened ReturnAuthorizationResult
' rows from an advanced search, or the basic columns of every row of an advanced search. The two
' basic-search methods write a return-authorisation type filter into the caller's
' TransactionSearchBasic, so that object is changed after the call. Every method replaces the
' connection's searchPreferences first and calls DoEvents around its web calls. A failed status is
' logged through _LogErrors and gives Nothing. Thrown exceptions are retried for up to four
' attempts under ModTransfer.clNSErrorHandler, except in getReturnAuthorisationsFromSavedSearch,
' which makes one attempt.
Imports RalleBex.Common
Imports System.Web.Services.Protocols
Imports RalleBex.com.netsuite.webservices

Namespace Tables.NetsuiteTables
Public Class NetsuiteReturnAuthorisation
    Inherits RalleBex.Tables.NetsuiteTables.NetsuiteTable

    ''' <summary>
    ''' Flat result row filled by getReturnAuthorisationsFromSavedSearch, which sets internalId,
    ''' externalId and tranDate and leaves entity_internalid and isModified at 0 and False.
    ''' </summary>
    Public Class ReturnAuthorizationResult

        Public internalId As Integer
        Public externalId As String
        Public entity_internalid As Integer
        Public isModified As Boolean
        Public tranDate As DateTime
    End Class

    ''' <summary>
    ''' Returns the first record of the search cast to ReturnAuthorization, or Nothing on no
    ''' records, a failed status, or exceptions that exhaust the retries. Body fields only defaults
    ''' to False here.
    ''' </summary>
    Public Function getReturnAuthorisation(ByVal esb As TransactionSearchBasic, Optional ByVal bBodyFieldsOnly As Boolean = False) As ReturnAuthorization

        Dim nsr As SearchResult
        Dim nsrecord() As Record
        Dim retryCount As Integer
        retryCount = 0
        ' Only exceptions loop back: with retryCount 0 to 3 there are at most four attempts, and
        ' the fourth exception fails whatever the handler returns.
        While True
            Try
                ' Writes only the search value and keeps whatever operator esb.type already has.
                ' esb.type must therefore be set beforehand: if it is Nothing this line throws on
                ' every attempt, and the call ends with Nothing through the retry handling.
                esb.type.searchValue = {"_returnAuthorization"}
                _NetSuiteConnection.searchPreferences = New SearchPreferences() With {.bodyFieldsOnly = bBodyFieldsOnly}
                System.Windows.Forms.Application.DoEvents()
                nsr = _NetSuiteConnection.RunSearch(esb)
                nsr.pageSize = 500
                nsr.pageSizeSpecified = True
                System.Windows.Forms.Application.DoEvents()

                If nsr.status.isSuccess Then
                    nsrecord = nsr.recordList
                    If Not IsNothing(nsrecord) AndAlso nsrecord.Length > 0 Then
                        ' A record that is not a ReturnAuthorization makes CType throw, which goes
                        ' to the Catch and may be retried.
                        Dim l As List(Of ReturnAuthorization) = (From e In nsrecord Select CType(e, ReturnAuthorization)).ToList
                        If l.Count > 0 Then
                            Return l.Item(0)
                        End If
                        Return Nothing
                    Else
                        Console.WriteLine("No search results returned")
                        Return Nothing
                    End If
                Else
                    For Each rStatus As StatusDetail In nsr.status.statusDetail
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, rStatus.message, "")
                    Next
                End If
                Return Nothing
            Catch ex As Exception
                If retryCount > 2 Or ModTransfer.clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                End If
            End Try
            retryCount = retryCount + 1
        End While
    End Function

    ''' <summary>
    ''' Replaces esb.type with a new anyOf filter for return authorisations on each attempt. This
    ''' works when esb.type is Nothing but discards any type filter the caller set. Returns all
    ''' records in the result's recordList, an empty list when there are none, and Nothing on a
    ''' failed status or exhausted retries.
    ''' </summary>
    Public Function getReturnAuthorisations(ByVal esb As TransactionSearchBasic, Optional bodyFieldsOnly As Boolean = True) As List(Of ReturnAuthorization)
        Dim nsr As SearchResult
        Dim nsrecord() As Record
        Dim retryCount As Integer
        retryCount = 0

        While True
            Try

                Dim t As SearchEnumMultiSelectField = New SearchEnumMultiSelectField()
                t.operatorSpecified = True
                t.operator = SearchEnumMultiSelectFieldOperator.anyOf
                t.searchValue = {"_returnAuthorization"}
                esb.type = t

                _NetSuiteConnection.searchPreferences = New SearchPreferences() With {.bodyFieldsOnly = bodyFieldsOnly}
                System.Windows.Forms.Application.DoEvents()
                nsr = _NetSuiteConnection.RunSearch(esb)
                nsr.pageSize = 500
                nsr.pageSizeSpecified = True
                System.Windows.Forms.Application.DoEvents()

                If nsr.status.isSuccess Then
                    nsrecord = nsr.recordList
                    If Not IsNothing(nsrecord) AndAlso nsrecord.Length > 0 Then
                        Return (From e In nsrecord Select CType(e, ReturnAuthorization)).ToList

                    Else
                        Return New List(Of ReturnAuthorization)
                    End If
                Else
                    For Each rStatus As StatusDetail In nsr.status.statusDetail
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, rStatus.message, "")
                    Next
                End If
                Return Nothing
            Catch ex As Exception
                If retryCount > 2 Or ModTransfer.clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                End If
            End Try
            retryCount = retryCount + 1
        End While
    End Function

    ''' <summary>
    ''' Pages through an advanced transaction search and flattens each row into a
    ''' ReturnAuthorizationResult. There is no retry. Any exception outside the per-field guards is
    ''' logged and returns Nothing. So does a failed status on any page, and in both cases the rows
    ''' already gathered are dropped.
    ''' </summary>
    Public Function getReturnAuthorisationsFromSavedSearch(ByVal nsRA As TransactionSearchAdvanced) As List(Of ReturnAuthorizationResult)
        Dim nsr As SearchResult
        Dim ra As ReturnAuthorizationResult() = Nothing

        Try
            _NetSuiteConnection.searchPreferences = New SearchPreferences With {
                    .bodyFieldsOnly = False
                }
            Windows.Forms.Application.DoEvents()
            nsr = _NetSuiteConnection.RunSearch(nsRA)
            ' Each pass handles the page held in nsr and then fetches pageIndex + 1. With
            ' totalPages 2 it handles page 1, fetches page 2, handles it, and stops.
            Do
                Windows.Forms.Application.DoEvents()
                If nsr.status.isSuccess Then
                    ' searchRowList must be an array here, because For Each over Nothing throws
                    ' and the outer Catch returns Nothing. Each row is cast to
                    ' TransactionSearchRow.
                    For Each srw As TransactionSearchRow In nsr.searchRowList
                        Dim nra As New ReturnAuthorizationResult
                        With nra
                            ' Each field is read in its own Try, so a missing or unreadable column
                            ' sets only that field to its default and the row is still kept.
                            Try
                                If Not IsNothing(srw.basic.internalId) Then
                                    ' The RecordRef internalId is a string and is converted
                                    ' implicitly to Integer. A value of 1234 in text becomes 1234,
                                    ' while a non-numeric value throws and the Catch sets 0.
                                    .internalId = CType(srw.basic.internalId(0).searchValue, RecordRef).internalId
                                Else
                                    .internalId = 0
                                End If

                            Catch ex As Exception
                                .internalId = 0
                            End Try
                            Try
                                If Not IsNothing(srw.basic.externalId) Then
                                    .externalId = CType(srw.basic.externalId(0).searchValue, RecordRef).externalId
                                Else
                                    .externalId = ""
                                End If

                            Catch ex As Exception
                                .externalId = ""
                            End Try

                            Try
                                ' tranDate is indexed before the Nothing test, so a missing
                                ' tranDate column throws and lands in the Catch. Both fallbacks
                                ' assign Nothing, which for a DateTime field means
                                ' DateTime.MinValue.
                                If Not IsNothing(srw.basic.tranDate(0).searchValue) Then
                                    .tranDate = CType(srw.basic.tranDate(0).searchValue, Date)
                                Else
                                    .tranDate = Nothing
                                End If

                            Catch ex As Exception
                                .tranDate = Nothing
                            End Try

                        End With
                        clCommon.AddToArray(Of ReturnAuthorizationResult)(ra, nra)

                    Next
                    ' Paging stops once the current page index reaches the total page count.
                    If nsr.pageIndex >= nsr.totalPages Then
                        Exit Do
                    End If
                    ' Get the next page
                    nsr = _NetSuiteConnection.RunSearchMoreWithId(nsr.searchId, nsr.pageIndex + 1)
                    Windows.Forms.Application.DoEvents()
                Else
                    ' Only the first status detail is logged, and the rows gathered so far are
                    ' dropped.
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, String.Concat("Unable to retrieve stock levels, ", CStr(nsr.status.statusDetail(0).code), " ", nsr.status.statusDetail(0).message), "")
                    Return Nothing
                End If
            Loop

            ' If ra is still Nothing, an empty array is used instead, so the caller gets an empty
            ' list rather than Nothing.
            Return (From e In If(ra, New ReturnAuthorizationResult() {}) Select e).ToList
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Pages the same way as GetAllShipmentsFromSearch, keeps only the basic columns of each
    ''' TransactionSearchRow, and adds no type filter of its own. t starts as Nothing and reaches
    ''' clCommon.AddToArray only when a row exists. So a search with no rows, including one with
    ''' totalPages 0, returns Nothing, the same value as a failure.
    ''' </summary>
    Public Function GetAllTransactionsFromSearch(esa As TransactionSearchAdvanced, Optional bBodyFieldsOnly As Boolean = True) As TransactionSearchRowBasic()

        Dim nsr As SearchResult
        Dim retryCount As Integer
        retryCount = 0

        While True
            Try
                ' Get the first page
                _NetSuiteConnection.searchPreferences = New SearchPreferences With {
                    .bodyFieldsOnly = bBodyFieldsOnly
                }
                Windows.Forms.Application.DoEvents()
                nsr = _NetSuiteConnection.RunSearch(esa)
                Windows.Forms.Application.DoEvents()
                If nsr.status.isSuccess Then
                    ' Declared inside the Try, so a retry after an exception starts again from
                    ' page 1 with t back to Nothing.
                    Dim t As TransactionSearchRowBasic() = Nothing
                    For pIndex As Integer = 1 To nsr.totalPages
                        If pIndex > 1 Then
                            ' Pages 2 onward reuse the first result's searchId. A failed status
                            ' here logs each detail and returns Nothing, dropping t.
                            nsr = _NetSuiteConnection.RunSearchMoreWithId(nsr.searchId, pIndex)
                            If Not nsr.status.isSuccess Then
                                For Each rStatus As StatusDetail In nsr.status.statusDetail
                                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, rStatus.message, "")
                                Next
                                Return Nothing
                            End If
                        End If
                        Dim srrl As SearchRow() = nsr.searchRowList
                        If Not IsNothing(srrl) AndAlso srrl.Length > 0 Then
                            ' Each row is cast to TransactionSearchRow, and only rtsr.basic is
                            ' kept; the other parts of the row are dropped.
                            For Each rtsr As TransactionSearchRow In srrl
                                clCommon.AddToArray(Of TransactionSearchRowBasic)(t, rtsr.basic)
                            Next

                        End If
                    Next
                    Return t
                Else
                    For Each rStatus As StatusDetail In nsr.status.statusDetail
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, rStatus.message, "")
                    Next
                End If
                Return Nothing

            Catch ex As Exception
                ' As in the other retrying methods, retryCount above 2 or a Fail from the handler
                ' ends the loop. Otherwise the counter rises and the whole search runs again from
                ' the first page.
                If retryCount > 2 Or ModTransfer.clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                End If
            End Try
            retryCount = retryCount + 1
        End While
    End Function


End Class

End Namespace
