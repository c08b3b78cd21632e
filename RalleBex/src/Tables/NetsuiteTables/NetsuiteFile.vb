' Fetches NetSuite file records through the _NetSuiteConnection inherited from NetsuiteTable,
' either one file by internal ID or every file matching a basic file search. Both methods wrap
' their web-service calls in the same retry loop. An exception is passed to
' clNSErrorHandler.HandleNetsuiteError, and the work is repeated unless that returns Fail or three
' retries have already run. An unsuccessful status reply is not retried: each status detail
' message is logged and Nothing is returned. The search method gathers every result page, then
' fills a caller-supplied progress bar while copying the records out.
Namespace Tables.NetsuiteTables
Public Class NetsuiteFile
    Inherits NetsuiteTable


    Public Function getFileItem(ByVal sInternalID As String) As com.netsuite.webservices.File
        Dim iTries = 0
        Do
            Try
                Dim netsuiteFileRef As New com.netsuite.webservices.RecordRef

                netsuiteFileRef.internalId = sInternalID

                ' typeSpecified is set alongside type because generated web-service proxies use
                ' the Specified flag to decide whether the value is sent at all.
                netsuiteFileRef.type = com.netsuite.webservices.RecordType.file
                netsuiteFileRef.typeSpecified = True

                Dim response = _NetSuiteConnection.RunGet(netsuiteFileRef)

                If response.status.isSuccess = True Then
                    Return CType(response.record, com.netsuite.webservices.File)
                Else
                    ' A failed status is final here; only exceptions lead to another attempt.
                    For Each status In response.status.statusDetail
                        RalleBex.Common.DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, status.message, "")
                    Next
                    Return Nothing
                End If
            Catch ex As Exception
                ' The counter starts at 0 and is checked before it is incremented, so the fourth
                ' exception ends the loop: at most four attempts. Because Or does not
                ' short-circuit, the handler is still called on that last exception.
                If iTries > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    RalleBex.Common.DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                End If
                iTries += 1
            End Try
        Loop
    End Function

    Public Function getItems(ByVal esb As com.netsuite.webservices.FileSearchBasic, ByRef prgProgressBar As System.Windows.Forms.ProgressBar, Optional ByVal bBodyFieldsOnly As Boolean = True) As List(Of com.netsuite.webservices.File)
        Dim rec As com.netsuite.webservices.Record() = Nothing
        Dim iTries = 0
        Do
            Try
                ' Cleared on every attempt so that a retry after an exception during paging starts
                ' from an empty array rather than appending duplicates.
                rec = Nothing
                _NetSuiteConnection.searchPreferences = New com.netsuite.webservices.SearchPreferences()
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly

                ' DoEvents keeps the Windows Forms UI responsive around the blocking web-service
                ' calls.
                Application.DoEvents()
                Dim results = _NetSuiteConnection.RunSearch(esb)
                Application.DoEvents()

                results.pageSize = 1000
                results.pageSizeSpecified = True

                Do While results.status.isSuccess = True

                    ' The first page's array is adopted as is; later pages are appended record by
                    ' record.
                    If IsNothing(rec) Then
                        rec = results.recordList
                    Else
                        For Each trec In results.recordList
                            clCommon.AddToArray(rec, trec)
                            Application.DoEvents()
                        Next
                    End If

                    ' With pageIndex 1 and totalPages 3, pages 2 and 3 are fetched, then 3 < 3
                    ' ends the loop.
                    If results.pageIndex < results.totalPages Then
                        results = _NetSuiteConnection.RunSearchMoreWithId(results.searchId, results.pageIndex + 1)
                        Application.DoEvents()
                    Else
                        Exit Do
                    End If

                Loop

                ' Reached when any page fails, including a later one; records already gathered
                ' from earlier pages are dropped and Nothing is returned.
                If (results.status.isSuccess = False) Then
                    For Each status In results.status.statusDetail
                        RalleBex.Common.DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, status.message, "")
                    Next
                    Return Nothing
                End If

                ' An absent or empty result gives an empty list rather than Nothing, so Nothing
                ' from this method always means an error was logged.
                If Not IsNothing(rec) AndAlso rec.Length > 0 Then
                    Dim recFinal As com.netsuite.webservices.Record() = Nothing
                    With prgProgressBar
                        .Value = 0
                        .Maximum = rec.Count
                        Application.DoEvents()
                    End With
                    ' Records are copied one at a time so the progress bar advances one step per
                    ' record, up to its Maximum of rec.Count.
                    For Each r In rec
                        clCommon.AddToArray(recFinal, r)
                        With prgProgressBar
                            If .Value <= .Maximum Then
                                .Value += 1
                            End If
                        End With
                        Application.DoEvents()
                    Next

                    ' Each record is cast to File; a record of another type would throw inside the
                    ' Try and go through the retry logic below.
                    Return recFinal.Select(Function(e) CType(e, com.netsuite.webservices.File)).ToList
                Else
                    Return New List(Of com.netsuite.webservices.File)
                End If
            Catch ex As Exception
                If iTries > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    RalleBex.Common.DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                End If
                iTries += 1
            End Try
        Loop
    End Function

End Class
End Namespace
