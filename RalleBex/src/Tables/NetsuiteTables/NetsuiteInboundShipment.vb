' Runs inbound shipment searches against NetSuite through the inherited _NetSuiteConnection and
' returns a single record, a list of records, or the rows of every page of an advanced search.
' Each method first replaces the connection's searchPreferences, then searches, calling DoEvents
' around the blocking web calls. A failed status in the result is logged once per status detail
' through _LogErrors, and the method returns Nothing at once. Only thrown exceptions are retried,
' for at most four attempts, and only while ModTransfer.clNSErrorHandler does not answer Fail.
Imports RalleBex.Common

Imports RalleBex.com.netsuite.webservices

Namespace Tables.NetsuiteTables
Public Class NetsuiteInboundShipment
    Inherits RalleBex.Tables.NetsuiteTables.NetsuiteTable


    ''' <summary>
    ''' Returns the first record of a basic search cast to InboundShipment. It returns Nothing when
    ''' the search succeeds with no records, reports a failed status, or keeps throwing. Body fields
    ''' only defaults to False here, unlike the two list methods, so sublists come back unless the
    ''' caller asks otherwise.
    ''' </summary>
    Public Function getShipment(ByVal esb As InboundShipmentSearchBasic, Optional ByVal bBodyFieldsOnly As Boolean = False) As InboundShipment

        Dim nsr As SearchResult
        Dim nsrecord() As Record
        Dim retryCount As Integer
        retryCount = 0
        ' The loop repeats only through the Catch, because every path in the Try returns.
        ' retryCount runs 0, 1, 2, 3, so a fourth exception, seen with retryCount 3, fails
        ' whatever the handler says. Or evaluates both operands, so the handler is still called on
        ' that last exception.
        While True
            Try
                ' Set again on each attempt, so this call's body-fields choice is on the shared
                ' connection when the search runs.
                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = bBodyFieldsOnly

                ' DoEvents lets the Windows Forms UI process queued messages before and after the
                ' blocking web call.
                System.Windows.Forms.Application.DoEvents()
                nsr = _NetSuiteConnection.RunSearch(esb)
                nsr.pageSize = 500
                nsr.pageSizeSpecified = True
                System.Windows.Forms.Application.DoEvents()

                If nsr.status.isSuccess Then
                    nsrecord = nsr.recordList
                    If Not IsNothing(nsrecord) AndAlso nsrecord.Length > 0 Then
                        ' CType throws InvalidCastException if any returned record is not an
                        ' InboundShipment; the Catch below handles that like any other exception
                        ' and may retry.
                        Dim l As List(Of InboundShipment) = (From e In nsrecord Select CType(e, InboundShipment)).ToList
                        If l.Count > 0 Then
                            Return l.Item(0)
                        End If
                        Return Nothing
                    Else
                        Console.WriteLine("No search results returned")
                        Return Nothing
                    End If
                Else
                    ' A failed status is logged as a minor error for each detail, and the method
                    ' then returns Nothing without retrying.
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
    ''' Returns every record in the result's recordList cast to InboundShipment, and no further
    ''' pages are requested. A successful search with no records gives an empty list, while a failed
    ''' status or exhausted retries give Nothing, so callers can tell none found from failed.
    ''' </summary>
    Public Function getShipments(ByVal esb As InboundShipmentSearchBasic, Optional bodyFieldsOnly As Boolean = True) As List(Of InboundShipment)
        Dim nsr As SearchResult
        Dim nsrecord() As Record
        Dim retryCount As Integer
        retryCount = 0

        While True
            Try
                _NetSuiteConnection.searchPreferences = New SearchPreferences With {.bodyFieldsOnly = bodyFieldsOnly}
                System.Windows.Forms.Application.DoEvents()
                nsr = _NetSuiteConnection.RunSearch(esb)
                nsr.pageSize = 500
                nsr.pageSizeSpecified = True
                System.Windows.Forms.Application.DoEvents()

                If nsr.status.isSuccess Then
                    nsrecord = nsr.recordList
                    If Not IsNothing(nsrecord) AndAlso nsrecord.Length > 0 Then
                        Return (From e In nsrecord Select CType(e, InboundShipment)).ToList

                    Else
                        Return New List(Of InboundShipment)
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
    ''' Collects the rows of every page of an advanced search: page 1 comes from RunSearch, and
    ''' pages 2 through totalPages come from RunSearchMoreWithId using the first result's searchId.
    ''' With totalPages 3 the loop keeps page 1's result, then fetches pages 2 and 3. With
    ''' totalPages 0 the loop body never runs and an empty list is returned.
    ''' </summary>
    Public Function GetAllShipmentsFromSearch(esa As InboundShipmentSearchAdvanced, Optional bBodyFieldsOnly As Boolean = True) As List(Of InboundShipmentSearchRow)

        Dim nsr As SearchResult
        Dim retryCount As Integer
        retryCount = 0

        While True
            Try
                ' Get the first page
                _NetSuiteConnection.searchPreferences = New SearchPreferences With {
                    .bodyFieldsOnly = bBodyFieldsOnly
                }
                Application.DoEvents()
                nsr = _NetSuiteConnection.RunSearch(esa)
                Application.DoEvents()
                If nsr.status.isSuccess Then
                    ' Built inside the Try, so an exception on any page discards the rows already
                    ' gathered and the retry restarts from page 1.
                    Dim i As New List(Of InboundShipmentSearchRow)

                    For pIndex As Integer = 1 To nsr.totalPages
                        If pIndex > 1 Then
                            nsr = _NetSuiteConnection.RunSearchMoreWithId(nsr.searchId, pIndex)
                            ' A failed status on a later page also discards the collected rows and
                            ' returns Nothing, without retrying.
                            If Not nsr.status.isSuccess Then
                                For Each rStatus As StatusDetail In nsr.status.statusDetail
                                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, rStatus.message, "")
                                Next
                                Return Nothing
                            End If
                        End If
                        Dim srrl As SearchRow() = nsr.searchRowList
                        If Not IsNothing(srrl) AndAlso srrl.Length > 0 Then
                            ' The For Each casts each SearchRow to InboundShipmentSearchRow; a row
                            ' of another type throws and goes to the retry handling.
                            For Each rtsr As InboundShipmentSearchRow In srrl
                                i.Add(rtsr)
                            Next
                        End If
                    Next
                    Return i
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


End Class

End Namespace
