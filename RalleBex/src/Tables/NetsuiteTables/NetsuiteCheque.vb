' Retrieves cheque (Check) transactions from NetSuite through the _NetSuiteConnection inherited
' from NetsuiteTable, in four shapes: one Check, a list of Checks, GECheque objects mapped from
' saved-search rows, and raw search rows. Each method replaces the connection's searchPreferences
' before it searches, so preferences set by one call never carry into the next. All four share one
' retry loop. An exception is passed to clNSErrorHandler, and unless it answers Fail the whole
' search restarts, up to three times, before the error is logged and Nothing is returned.
' Unsuccessful search statuses are logged through _LogErrors rather than thrown.
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common.DatabaseFunctions
Imports RalleBex.Tables.GenericEntites
Namespace Tables.NetsuiteTables
Public Class NetsuiteCheque
    Inherits NetsuiteTable

    ''' <summary>
    ''' Runs a basic transaction search with 500-row pages and returns only the first record, cast
    ''' to Check. Later pages are never fetched. Returns Nothing when the search fails, finds no
    ''' records, or keeps throwing. bBodyFieldsOnly defaults to False here, unlike the other
    ''' methods, so sublist data is included unless the caller asks otherwise.
    ''' </summary>
    Public Function getCheque(esb As TransactionSearchBasic, Optional bBodyFieldsOnly As Boolean = False) As Check
        Dim iRetryCount As Integer = 0
        Do
            Try
                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
                _NetSuiteConnection.searchPreferences.pageSize = 500
                _NetSuiteConnection.searchPreferences.pageSizeSpecified = True
                ' DoEvents processes pending window messages around the blocking web call, so a
                ' hosting form keeps repainting while the search runs.
                Application.DoEvents()
                Dim srch As SearchResult = _NetSuiteConnection.RunSearch(esb)

                Application.DoEvents()
                If srch.status.isSuccess = True Then
                    Dim ras() As Record = srch.recordList
                    Dim lr As List(Of Check)
                    If IsNothing(ras) = False AndAlso ras.Length > 0 Then

                        ' CType throws InvalidCastException for any record that is not a Check.
                        ' That exception lands in the Catch below and is handled like any other
                        ' failure, counting toward the retries.
                        lr = (From e In ras Select CType(e, Check)).ToList()

                        If lr.Count > 0 Then
                            Return lr(0)
                        Else
                            Return Nothing

                        End If

                    Else
                        Console.WriteLine("No search results returned")
                        Return Nothing
                    End If
                Else
                    ' Every status detail is logged as a separate minor error before Nothing is
                    ' returned.
                    For Each status In srch.status.statusDetail

                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                ' Or does not short-circuit, so HandleNetsuiteError runs on every exception, even
                ' after the limit is reached. Trace: exceptions seen with counts 0, 1 and 2
                ' restart the loop, raising the count to 3. The fourth exception sees 3 > 2 and
                ' gives up.
                If iRetryCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iRetryCount += 1
                End If
            End Try
        Loop
    End Function

    ''' <summary>
    ''' Forces the search type to anyOf "_check", overwriting any type filter already set on the
    ''' caller's esb object. It then walks every page and collects all records as Check. Returns an
    ''' empty list when totalPages is 0. If any page request fails, it returns Nothing and discards
    ''' the pages already gathered.
    ''' </summary>
    Public Function getCheques(esb As TransactionSearchBasic, Optional bodyFieldsOnly As Boolean = True) As List(Of Check)
        Dim iRetryCount As Integer = 0
        Do
            Try
                esb.type = New SearchEnumMultiSelectField
                esb.type.operator = SearchEnumMultiSelectFieldOperator.anyOf
                esb.type.operatorSpecified = True
                esb.type.searchValue = New String() {"_check"}
                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bodyFieldsOnly
                Application.DoEvents()
                Dim srch As SearchResult = _NetSuiteConnection.RunSearch(esb)
                srch.pageSize = 500
                srch.pageSizeSpecified = True

                Application.DoEvents()
                If srch.status.isSuccess = True Then
                    Dim lr As New List(Of Check)
                    ' Page 1 is the initial result. Pages 2 to totalPages are fetched by searchId,
                    ' and srch is replaced on each pass. For example, totalPages = 3 makes two
                    ' RunSearchMoreWithId calls, for pages 2 and 3.
                    For i As Integer = 1 To srch.totalPages
                        If i > 1 Then
                            srch = _NetSuiteConnection.RunSearchMoreWithId(srch.searchId, i)
                            If srch.status.isSuccess = False Then
                                For Each status In srch.status.statusDetail
                                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                                Next
                                Return Nothing
                            End If
                        End If
                        Dim ras() As Record = srch.recordList
                        If IsNothing(ras) = False AndAlso ras.Length > 0 Then
                            lr.AddRange(From e In ras Select CType(e, Check))
                        End If
                    Next
                    Return lr
                Else
                    For Each status In srch.status.statusDetail

                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                ' Uses the same retry rule as getCheque: at most three restarts, with the error
                ' handler able to stop retries sooner by answering Fail.
                If iRetryCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iRetryCount += 1
                End If
            End Try
        Loop
    End Function

    ''' <summary>
    ''' Runs an advanced (saved) search and maps each TransactionSearchRow to a GECheque. Each
    ''' GECheque holds internal and external ids, transaction date, last-modified date and a
    ''' supplier entity reference. Body fields are always requested in full. Paging is driven by the
    ''' LoopThrough label and row counts, not by totalPages.
    ''' </summary>
    Public Function getChequesFromSavedSearch(nsChequeOptions As TransactionSearchAdvanced) As List(Of GECheque)
        Dim iRetryCount As Integer = 0
        Dim lCheques As New List(Of GECheque)

        Do
            Try
                ' Cleared at the start of every attempt, so a retry after a partial run starts
                ' over instead of appending duplicate cheques.
                lCheques.Clear()

                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
                Application.DoEvents()
                Dim srch As SearchResult = _NetSuiteConnection.RunSearch(nsChequeOptions)

LoopThrough:
                Application.DoEvents()
                If srch.status.isSuccess = True Then
                    For Each sr As TransactionSearchRow In srch.searchRowList

                        Dim c As New GECheque
                        With c
                            If IsNothing(sr.basic.internalId) = False Then
                                ' Search columns arrive as arrays, and only the first value of
                                ' each is used. A column the saved search does not return stays
                                ' Nothing and leaves the GECheque field unset.
                                .internal_id = sr.basic.internalId(0).searchValue.internalId
                            End If


                            If IsNothing(sr.basic.externalId) = False Then
                                .external_id = sr.basic.externalId(0).searchValue.externalId
                            End If

                            If IsNothing(sr.basic.tranDate) = False Then
                                ' created_date is filled from tranDate, the transaction date, not
                                ' from a record creation timestamp.
                                .created_date = sr.basic.tranDate(0).searchValue
                            End If

                            If IsNothing(sr.basic.lastModifiedDate) = False Then
                                .modified_date = sr.basic.lastModifiedDate(0).searchValue
                            End If

                            If IsNothing(sr.basic.entity) = False Then
                                ' The entity column holds a record reference. Its internal id,
                                ' external id and name are copied into a new GESupplierEntity,
                                ' each only when present.
                                .entity = New GESupplierEntity
                                With sr.basic.entity(0).searchValue

                                    If IsNothing(.internalId) = False Then

                                        c.entity.internal_id = .internalId
                                    End If
                                    If IsNothing(.externalId) = False Then

                                        c.entity.external_id = .externalId
                                    End If
                                    If IsNothing(.name) = False Then
                                        c.entity.company_name = .name

                                    End If

                                End With

                            End If

                        End With

                        lCheques.Add(c)
                    Next

                    ' A page with at least 1000 rows is treated as full. The next page (pageIndex
                    ' + 1) is then requested and mapped by jumping back to LoopThrough, and a
                    ' shorter page ends paging. With 1000-row pages, 2,350 rows arrive as 1000,
                    ' 1000 and 350, using three requests in total.
                    If srch.searchRowList.Count >= 1000 Then
                        srch = _NetSuiteConnection.RunSearchMoreWithId(srch.searchId, srch.pageIndex + 1)
                        Application.DoEvents()
                        GoTo LoopThrough
                    Else
                        If IsNothing(lCheques) = False Then
                            Return lCheques
                        Else
                            Return New List(Of GECheque)
                        End If
                    End If
                Else
                    ' Only the first status detail is examined. INVALID_SEARCH_PAGE_INDEX on a
                    ' follow-up page is treated as the end of the data, and the cheques mapped so
                    ' far are returned.
                    If srch.status.statusDetail(0).code = StatusDetailCodeType.INVALID_SEARCH_PAGE_INDEX Then
                        If IsNothing(lCheques) = False Then
                            Return lCheques
                        Else
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to retreive stock levels, " & srch.status.statusDetail(0).code & " " & srch.status.statusDetail(0).message, "")
                            Return Nothing
                        End If

                    Else
                        ' Any other failure logs the first detail's code and message and returns
                        ' Nothing, discarding rows already mapped.
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to retrieve stock levels, " & srch.status.statusDetail(0).code & " " & srch.status.statusDetail(0).message, "")
                        Return Nothing
                    End If
                End If

            Catch ex As Exception
                If iRetryCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iRetryCount += 1
                End If
            End Try
        Loop
    End Function

    ''' <summary>
    ''' Returns raw SearchRow objects from every page of an advanced search, leaving the caller to
    ''' cast them to the concrete row type. The result is Nothing, not an empty array, when no page
    ''' holds rows. This is because objCheques starts as Nothing and is only passed to
    ''' clCommon.AddToArray when a row exists.
    ''' </summary>
    Public Function GetAllChequesFromSearch(esa As TransactionSearchAdvanced, Optional bBodyFieldsOnly As Boolean = True) As SearchRow()
        Dim iRetryCount As Integer = 0
        Do
            Try
                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly
                Application.DoEvents()
                Dim srch As SearchResult = _NetSuiteConnection.RunSearch(esa)

                Application.DoEvents()
                If srch.status.isSuccess = True Then


                    Dim objCheques() As SearchRow = Nothing

                    For i As Integer = 1 To srch.totalPages

                        If i > 1 Then
                            ' Paging is by searchId and page number, as in getCheques. A failed
                            ' follow-up page logs each detail and returns Nothing, dropping the
                            ' rows collected from earlier pages.
                            srch = _NetSuiteConnection.RunSearchMoreWithId(srch.searchId, i)
                            If Not srch.status.isSuccess Then
                                For Each status As StatusDetail In srch.status.statusDetail
                                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                                Next
                                Return Nothing
                            End If

                        End If


                        Dim ras() As SearchRow = srch.searchRowList
                        If IsNothing(ras) = False AndAlso ras.Length > 0 Then
                            For Each sr In ras

                                clCommon.AddToArray(objCheques, sr)


                            Next

                        End If
                    Next
                    Return objCheques
                Else

                    For Each status In srch.status.statusDetail

                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, status.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                If iRetryCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iRetryCount += 1
                End If
            End Try
        Loop

    End Function
End Class
End Namespace
