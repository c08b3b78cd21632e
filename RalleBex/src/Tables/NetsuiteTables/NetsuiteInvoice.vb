' Runs NetSuite web-service transaction searches for invoices and bin transfers, and returns
' either the raw records or flattened invoice rows. Each search method writes fresh search
' preferences onto the shared _NetSuiteConnection before it calls RunSearch, so bodyFieldsOnly
' stays as set until the next search call. Every method retries through a GoTo label when an
' exception is thrown, and gives up after the retry limit or when the NetSuite error handler
' reports Fail. On failure the methods log through DatabaseFunctions._LogErrors and return
' Nothing. An empty list means the search succeeded but matched no records.
Imports RalleBex.Common

Namespace Tables.NetsuiteTables
Public Class NetsuiteInvoice
    Inherits NetsuiteTable

    Sub New()


    End Sub

    ''' <summary>
    ''' Flattened view of one invoice search row. The nullable fields are filled with 0 rather than
    ''' Nothing when the column is absent in the saved-search path, and isModified is never assigned
    ''' there.
    ''' </summary>
    Public Class InvoiceResult
        Public internalId As Integer
        Public externalId As String
        Public entity_internalid As Integer?
        Public isModified As Boolean?
        Public tranDate As Date
        Public tranid As String
        Public amount As Double?
        Public amount_paid As Double?
        Public sale_internalid As Integer?
        Public sale_externalid As String
    End Class

    ''' <summary>
    ''' Forces the search to match invoices only, replacing any type filter the caller put on esb,
    ''' and returns the records in the single SearchResult from RunSearch. The DirectCast throws if
    ''' a returned record is not an Invoice, and that exception enters the retry path.
    ''' </summary>
    Overloads Function getItems(esb As com.netsuite.webservices.TransactionSearchBasic, Optional bodyFieldsOnly As Boolean = True) As List(Of com.netsuite.webservices.Invoice)

        Dim intRetries As Integer = 0
' The retry target sits below the intRetries declaration so the counter is kept across GoTo jumps
' rather than reset.
StartProcedure:

        Try

            esb.type = New com.netsuite.webservices.SearchEnumMultiSelectField()
            esb.type.operator = com.netsuite.webservices.SearchEnumMultiSelectFieldOperator.anyOf
            esb.type.operatorSpecified = True
            esb.type.searchValue = {"_invoice"}

            ' A new SearchPreferences object is assigned on each attempt, so preferences from an
            ' earlier search on the shared connection do not carry over.
            _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences()
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bodyFieldsOnly
            ' DoEvents pumps the Windows Forms message queue around the blocking web call so the
            ' UI keeps responding, which also lets UI events run in the middle of this method.
            Application.DoEvents()

            Dim srResults As com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(esb)
            Application.DoEvents()
            srResults.pageSize = 500
            srResults.pageSizeSpecified = True

            If srResults.status.isSuccess = True Then
                Dim itemArray As com.netsuite.webservices.Record() = srResults.recordList

                If Not IsNothing(itemArray) AndAlso itemArray.Length > 0 Then

                    Return itemArray.Select(Function(e) DirectCast(e, com.netsuite.webservices.Invoice)).ToList
                Else
                    Return New List(Of com.netsuite.webservices.Invoice)
                End If

            Else

                ' When the search is unsuccessful, each status detail message is logged
                ' separately, and the caller gets Nothing instead of an empty list.
                For Each ns As com.netsuite.webservices.StatusDetail In srResults.status.statusDetail

                    Call DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, ns.message, "")
                Next
                Return Nothing
            End If
        Catch ex As Exception
            ' Select Case True takes the first Case whose expression is True. Because VB's Or does
            ' not short-circuit, HandleNetsuiteError is called even once the retry limit is
            ' reached. Example: failures at intRetries 0, 1 and 2 each retry, and a fourth failure
            ' at intRetries 3 logs and returns Nothing, so there are at most four attempts.
            Select Case True
                Case intRetries > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                    Call DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Case Else
                    intRetries += 1
                    GoTo StartProcedure
            End Select
        End Try
    End Function


    ''' <summary>
    ''' Runs a saved or advanced transaction search with all columns and follows its pages through
    ''' searchId. Each row is turned into an InvoiceResult, and every column is read inside its own
    ''' Try so a missing column gives a default instead of losing the row.
    ''' </summary>
    Function getInvoicesFromSavedSearch(nsSale As com.netsuite.webservices.TransactionSearchAdvanced) As List(Of InvoiceResult)

        ' These are declared above the label so the retry count survives the GoTo. The collected
        ' rows are cleared at the start of each attempt.
        Dim intRetries As Integer = 0
        Dim nsResults As InvoiceResult() = Nothing
StartProcedure:
        nsResults = Nothing

        Dim _NSResultList As List(Of InvoiceResult)

        Try

            _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences()
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
            Application.DoEvents()
            Dim srResults As com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(nsSale)

            Do
                Application.DoEvents()
                ' The seen-ID collection is created fresh for every page, so a repeated internalId
                ' is skipped only when it repeats within the same page.
                Dim nvcIDColl As Collections.Specialized.NameValueCollection = New Collections.Specialized.NameValueCollection

                If srResults.status.isSuccess = True Then
                    For Each nsTX As com.netsuite.webservices.TransactionSearchRow In srResults.searchRowList
                        ' The key is prefixed with "I:". A NameValueCollection lookup returns
                        ' Nothing for an absent key, so only IDs not yet seen are processed.
                        If IsNothing(nvcIDColl("I:" & nsTX.basic.internalId(0).searchValue.internalId)) Then
                            Dim nsResult As New InvoiceResult
                            With nsResult
                                Try
                                    ' Indexing (0) on an empty or null column array throws, and
                                    ' the surrounding Catch turns that into the default value.
                                    If Not IsNothing(nsTX.basic.internalId) Then .internalId = nsTX.basic.internalId(0).searchValue.internalId Else .internalId = 0
                                Catch ex As Exception
                                    .internalId = 0
                                End Try
                                Try
                                    If Not IsNothing(nsTX.basic.externalId) Then .externalId = nsTX.basic.externalId(0).searchValue.externalId Else .externalId = ""
                                Catch ex As Exception
                                    .externalId = ""
                                End Try
                                Try
                                    If Not IsNothing(nsTX.basic.entity) Then
                                        If Not IsNothing(nsTX.basic.entity(0).searchValue.internalId) Then .entity_internalid = nsTX.basic.entity(0).searchValue.internalId Else .entity_internalid = 0
                                    Else
                                        .entity_internalid = 0
                                    End If
                                Catch ex As Exception
                                    .entity_internalid = 0
                                End Try
                                Try
                                    If Not IsNothing(nsTX.basic.tranDate) Then
                                        ' Date is a value type, so assigning Nothing stores
                                        ' Date.MinValue rather than a null.
                                        If Not IsNothing(nsTX.basic.tranDate(0).searchValue) Then .tranDate = nsTX.basic.tranDate(0).searchValue Else .tranDate = Nothing
                                    Else
                                        .tranDate = Nothing
                                    End If
                                Catch ex As Exception
                                    .tranDate = Nothing
                                End Try
                                Try
                                    ' tranId has no outer null check, so a missing column reaches
                                    ' the Catch and leaves tranid as Nothing.
                                    If Not IsNothing(nsTX.basic.tranId(0).searchValue) Then .tranid = nsTX.basic.tranId(0).searchValue Else .tranid = Nothing
                                Catch ex As Exception
                                    .tranid = Nothing
                                End Try

                                Try
                                    ' createdFrom is the transaction the invoice was created from,
                                    ' and its internal ID is stored as sale_internalid.
                                    If Not IsNothing(nsTX.basic.createdFrom) Then .sale_internalid = nsTX.basic.createdFrom(0).searchValue.internalId Else .sale_internalid = 0
                                Catch ex As Exception
                                    .sale_internalid = 0
                                End Try

                                Try
                                    ' The external ID of the source transaction comes from the
                                    ' createdFrom join, so it is present only when the saved
                                    ' search includes that join.
                                    If Not IsNothing(nsTX.createdFromJoin) Then .sale_externalid = nsTX.createdFromJoin.externalId(0).searchValue.externalId Else .sale_externalid = ""
                                Catch ex As Exception
                                    .sale_externalid = ""
                                End Try

                                Try
                                    If Not IsNothing(nsTX.basic.amount) Then .amount = nsTX.basic.amount(0).searchValue Else .amount = 0
                                Catch ex As Exception
                                    .amount = 0
                                End Try

                                Try
                                    If Not IsNothing(nsTX.basic.amountPaid) Then .amount_paid = nsTX.basic.amountPaid(0).searchValue Else .amount_paid = 0
                                Catch ex As Exception
                                    .amount_paid = 0
                                End Try

                            End With
                            Call ModTransfer.clCommon.AddToArray(nsResults, nsResult)
                            ' The ID is recorded only after the row has been stored, so a later
                            ' duplicate in this page is skipped.
                            nvcIDColl.Add("I:" & nsTX.basic.internalId(0).searchValue.internalId, "OK")
                        End If
                    Next
                    ' A page with fewer than 1000 rows, or the last page reported by totalPages, is
                    ' treated as the last one. Otherwise the next pageIndex of the same searchId is
                    ' requested.
                    If srResults.searchRowList.Count < 1000 OrElse srResults.pageIndex >= srResults.totalPages Then Exit Do
                    ' Example: if page 1 of 3 returns 1000 rows, the next call requests pageIndex
                    ' 2 under the same searchId, and the loop handles it with a new seen-ID
                    ' collection.
                    srResults = _NetSuiteConnection.RunSearchMoreWithId(srResults.searchId, srResults.pageIndex + 1)
                    Application.DoEvents()
                Else
                    ' Only the first status detail is logged. Returning Nothing here discards any
                    ' rows already gathered from earlier pages.
                    Call DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to retrieve Invoices , " & srResults.status.statusDetail(0).code & " " & srResults.status.statusDetail(0).message, "")
                    Return Nothing
                End If
            Loop
            ' totalRecords is read from the last page fetched, so it reflects the whole search.
            ' When it is zero, an empty list is returned.
            If srResults.totalRecords > 0 Then
                _NSResultList = nsResults.Select(Function(e) e).ToList
                Return _NSResultList
            Else
                Return New List(Of InvoiceResult)
            End If
        Catch ex As Exception
            Select Case True
                ' Same retry rule as in getItems. The jump back clears the rows collected so far,
                ' so each retry starts again from the first page.
                Case intRetries > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                    Call DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Case Else
                    intRetries += 1
                    GoTo StartProcedure
            End Select
        End Try

    End Function

End Class

''' <summary>
''' Same search pattern as the invoice getItems, restricted to bin transfer transactions.
''' </summary>
Public Class NetsuiteBinTransfer
    Inherits NetsuiteTable

    ''' <summary>
    ''' Holds bin transfer fields as non-nullable values. Nothing in this class fills it.
    ''' </summary>
    Public Class BinTransferResult
        Public internalId As Integer
        Public externalId As String
        Public frombin_internalid As Integer
        Public tobin_internalid As Integer
        Public isModified As Boolean
        Public tranDate As Date
        Public TransactionID As String
    End Class

    Sub New()


    End Sub

    ''' <summary>
    ''' Replaces any type filter on esb with bin transfers and returns the records from the single
    ''' SearchResult. Failure statuses are logged and give Nothing, and an empty result gives an
    ''' empty list.
    ''' </summary>
    Overloads Function getItems(esb As com.netsuite.webservices.TransactionSearchBasic, Optional bodyFieldsOnly As Boolean = True) As List(Of com.netsuite.webservices.BinTransfer)

        Dim intRetries As Integer = 0
StartProcedure:

        Try

            esb.type = New com.netsuite.webservices.SearchEnumMultiSelectField()
            esb.type.operator = com.netsuite.webservices.SearchEnumMultiSelectFieldOperator.anyOf
            esb.type.operatorSpecified = True
            esb.type.searchValue = {"_binTransfer"}

            _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences()
            _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bodyFieldsOnly
            ' As in the invoice search, DoEvents keeps the UI responsive around the blocking
            ' request.
            Application.DoEvents()

            Dim srResults As com.netsuite.webservices.SearchResult = _NetSuiteConnection.RunSearch(esb)
            Application.DoEvents()
            srResults.pageSize = 500
            srResults.pageSizeSpecified = True

            If srResults.status.isSuccess = True Then
                Dim itemArray As com.netsuite.webservices.Record() = srResults.recordList

                If Not IsNothing(itemArray) AndAlso itemArray.Length > 0 Then

                    Return itemArray.Select(Function(e) DirectCast(e, com.netsuite.webservices.BinTransfer)).ToList
                Else
                    Return New List(Of com.netsuite.webservices.BinTransfer)
                End If

            Else

                ' Each failure detail is logged one at a time before returning Nothing.
                For Each ns As com.netsuite.webservices.StatusDetail In srResults.status.statusDetail

                    Call DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, ns.message, "")
                Next
                Return Nothing
            End If
        Catch ex As Exception
            ' Same retry rule: at most four attempts, with HandleNetsuiteError consulted on every
            ' failure.
            Select Case True
                Case intRetries > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail
                    Call DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Case Else
                    intRetries += 1
                    GoTo StartProcedure
            End Select
        End Try
    End Function

End Class

End Namespace
