' Runs a NetSuite advanced transaction search and turns each result row into a GEPayment, page by
' page. Each payment gets its internal id, plus the external id, transaction date, document number
' and linked sales order when the row has them. Paging continues while pages come back full.
' Exceptions lead to a limited number of retries of the whole search.
Imports System.Reflection
Imports RalleBex.clsLogFile
Imports RalleBex.Common
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Tables.GenericEntites


Namespace Tables.NetsuiteTables
    Public Class NetsuiteCustomerDeposit
        Inherits NetsuiteTable

        Public Sub New()
            MyBase.New()
        End Sub

        Public Function getDepositsFromSavedSearch(nsPayments As TransactionSearchAdvanced) As List(Of GEPayment)
            Dim iRetry As Integer = 0
            Dim oPayments As List(Of GEPayment) = Nothing
' The label restarts the whole search from page one after an exception.
Retry:
            Try
                ' New preferences replace any left on the shared connection, with bodyFieldsOnly
                ' off so results are not limited to body fields.
                _NetSuiteConnection.searchPreferences = New SearchPreferences
                _NetSuiteConnection.searchPreferences.bodyFieldsOnly = False
                Dim rs As SearchResult = _NetSuiteConnection.RunSearch(nsPayments)
                Do
                    If rs.status.isSuccess Then
                        ' The list is recreated on page one, so a retry after a failed attempt
                        ' does not keep rows from that attempt.
                        If rs.pageIndex <= 1 OrElse IsNothing(oPayments) Then oPayments = New List(Of GEPayment)
                        'Add the recordset to the table

                        For Each row As TransactionSearchRow In rs.searchRowList
                            ' Every row needs an internal id in its first entry; external id,
                            ' date, document number and sales order are optional.
                            Dim oPayment As New GEPayment With {.internal_id = row.basic.internalId(0).searchValue.internalId, .sale_list = New List(Of GESale)}
                            If Not IsNothing(row.basic.externalId) Then
                                oPayment.external_id = row.basic.externalId(0).searchValue.externalId
                            End If
                            If Not IsNothing(row.basic.tranDate) Then
                                oPayment.created_date = row.basic.tranDate(0).searchValue
                            End If
                            If Not IsNothing(row.basic.tranId) Then
                                oPayment.document_number = row.basic.tranId(0).searchValue
                            End If
                            If Not IsNothing(row.basic.salesOrder) Then
                                ' Only the first sales order reference of the row is recorded in
                                ' sale_list.
                                oPayment.sale_list.Add(New GESale With {.internal_id = row.basic.salesOrder(0).searchValue.internalId, .external_id = row.basic.salesOrder(0).searchValue.externalId})
                            End If
                            oPayments.Add(oPayment)
                        Next

                        ' A page with fewer than 1000 rows is treated as the last one; otherwise
                        ' the next page is requested by search id.
                        If rs.searchRowList.Count < 1000 Then Exit Do
                        rs = _NetSuiteConnection.RunSearchMoreWithId(rs.searchId, rs.pageIndex + 1)
                        System.Windows.Forms.Application.DoEvents()
                    Else
                        'Cannot complete Search -- report it in the error.log file
                        If rs.status.statusDetail(0).code = StatusDetailCodeType.INVALID_SEARCH_PAGE_INDEX Then
                            'Bug Fix for cases where we are deleting records but there is no index that can be found
                            If Not IsNothing(oPayments) Then
                                ' When the next page index is rejected, the payments already
                                ' collected are returned as a complete result.
                                Return oPayments
                            Else
                                DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to get Customer Payments, " & rs.status.statusDetail(0).code & " " & rs.status.statusDetail(0).message, "")
                                Return Nothing
                            End If
                        Else
                            ' Any other failed status is logged with its first code and message,
                            ' and the pages already collected are discarded.
                            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to get Customer Payments, " & rs.status.statusDetail(0).code & " " & rs.status.statusDetail(0).message, "")
                            Return Nothing
                        End If
                    End If
                Loop

                Return oPayments
            Catch ex As Exception
                ' Or evaluates both sides, so the NetSuite error handler sees every exception;
                ' iRetry goes 0 to 3, allowing four attempts before the error is logged and
                ' Nothing returned.
                If iRetry > 2 Or ModTransfer.clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.Fail Then
                    DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                    Return Nothing
                Else
                    iRetry += 1
                    GoTo Retry
                End If
            End Try

        End Function


    End Class
End Namespace
