''' <summary>
''' Copies payment amounts from NetSuite invoices into the matching website orders (vm_order in the
''' MySQL database) in two passes, each driven by a saved search whose id comes from the NetSuite
''' sales options. RunFunction runs the fully-paid pass first and the partially-paid pass second,
''' and both record each invoice's result in the shared progress window's Succeeded, Failed and
''' Skipped counters. A fully-paid invoice that is stored on the website is then flagged in NetSuite
''' as transferred. When its order is missing from the website, the NetSuite sales order is flagged
''' as modified instead. The partial pass skips invoices whose paid amount already matches the
''' website, using a dictionary it loads from the website on first use.
''' </summary>
Public Class clsVM_to_NS_TransferPayments
    Inherits IxraVel.clsUSTransfer

    ''' <summary>
    ''' Maps each website order_number to its order_payment, for orders with a positive payment that
    ''' differs from order_total by more than .02. It stays Nothing until LoadPartiallyPaidSales
    ''' succeeds, and UpdatePartialInvoicePayment triggers that load.
    ''' </summary>
    Protected _PartiallyPaidSales As Dictionary(Of String, Double)

    Public Sub New()
        MyBase.New()
        _Description = "Payment Info"
    End Sub

    ''' <summary>
    ''' Only the fully-paid search id enables the transfer; a positive
    ''' partially_paid_invoice_search_id on its own does not.
    ''' </summary>
    Public Overrides ReadOnly Property IsEnabled As Boolean
        Get
            Return VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.paid_invoice_search_id > 0
        End Get
    End Property

    Public Overrides Function RunFunction(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
        Try
            Dim intTransferStatus As IxraVel.TransferStatus = IxraVel.TransferStatus.Succeeded

            ' Reset ProgressBar Timer and Label
            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = "Transferring Payment Info to Website"
            pwProgressWindow.TransferDirectionImage.Image = My.Resources.Resources.transfer_direction_left
            Application.DoEvents()
            '************************TRANSFER PAYMENT INFO FOR FULLY PAID ORDERS************************

            intTransferStatus = TransferFullyPaidInvoicesToWebsite(pwProgressWindow, FormProgressBar, lblStatusLabel)

            '************************END TRANSFER PAYMENT INFO FOR FULLY PAID ORDERS************************
            '************************TRANSFER PAYMENT INFO FOR PARTIALLY PAID ORDERS************************

            If intTransferStatus <> IxraVel.TransferStatus.Failed Then
                ' Only a Failed result stops the partial pass, so it also runs after
                ' FailedSkipTransfers from a cancel. Its status replaces the fully-paid result: a
                ' fully-paid Succeeded followed by a partial Failed returns Failed, and a
                ' fully-paid FailedSkipTransfers followed by a partial Succeeded returns
                ' Succeeded.
                intTransferStatus = TransferPartiallPaidInvoicesToWebsite(pwProgressWindow, FormProgressBar, lblStatusLabel)
            End If

            '************************END TRANSFER PAYMENT INFO FOR PARTIALLY PAID ORDERS************************

            Return intTransferStatus
        Catch Ex As Exception
            ' Each pass catches its own exceptions, so what lands here comes from the progress
            ' window setup; it is logged and mapped to Failed.
            _LogErrors.AddGenericError(Ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Failure, "Unhandled Error")
            Return IxraVel.TransferStatus.Failed
        End Try
    End Function

    ''' <summary>
    ''' Fetches the invoices from the fully-paid saved search and runs UpdateInvoicePayment on each
    ''' one, counting the results in the progress window. A failing invoice marks the pass Failed
    ''' but does not stop the loop; only a cancel ends it early, with FailedSkipTransfers. A Nothing
    ''' list leaves the status Succeeded with nothing counted.
    ''' </summary>
    Protected Function TransferFullyPaidInvoicesToWebsite(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
        Try
            Dim intTransferStatus As IxraVel.TransferStatus = IxraVel.TransferStatus.Succeeded
            ' Calling .Value on an unset id throws, and the Catch turns that into Failed; an id of
            ' 0 is handled separately just below.
            Dim intFullyPaidSearchID As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.paid_invoice_search_id.Value
            If intFullyPaidSearchID = 0 Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Failure, "No Search ID set for Payment Transfer")
                Return IxraVel.TransferStatus.Failed
            End If
            Dim clVMOrder As New UnifiedShoppingCarts.Virtuemart.V2.vm_order(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix)
            clVMOrder._ConnectedDatabase = MYSQLDB
            pwProgressWindow.ProcessTask.Text = "Loading Paid Invoice list from Netsuite, please wait"
            Application.DoEvents()
            Dim clNSInvoice As New RalleBex.Tables.NetsuiteTables.NetsuiteInvoice
            clNSInvoice._NetSuiteConnection = NETSUITE_CONNECTION
            Dim clSearch As New RalleBex.com.netsuite.webservices.TransactionSearchAdvanced
            clSearch.savedSearchId = intFullyPaidSearchID
            ' The saved search alone decides which invoices come back; no further filter is
            ' applied before the loop.
            Dim arpInvoicePayments As List(Of RalleBex.Tables.NetsuiteTables.NetsuiteInvoice.InvoiceResult) = clNSInvoice.getInvoicesFromSavedSearch(clSearch)
            If Not IsNothing(arpInvoicePayments) Then
                pwProgressWindow.ProcessTask.Text = pwProgressWindow.ProcessName.Text
                With pwProgressWindow.ProcessTaskProgressBar
                    .Value = 0
                    ' The label first reads "(0/N)", where N is the number of returned invoices.
                    .Maximum = arpInvoicePayments.Count
                    pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & .Value & "/" & .Maximum & ")"
                    Application.DoEvents()
                End With
                For Each clInvoice As RalleBex.Tables.NetsuiteTables.NetsuiteInvoice.InvoiceResult In arpInvoicePayments
                    If UpdateInvoicePayment(clInvoice) = IxraVel.TransferStatus.Succeeded Then
                        pwProgressWindow.Succeeded += 1
                    Else
                        pwProgressWindow.Failed += 1
                        intTransferStatus = IxraVel.TransferStatus.Failed
                    End If
                    Application.DoEvents()
                    ' The flag is read right after DoEvents, which lets the UI process a cancel.
                    ' Returning here leaves the remaining invoices unprocessed.
                    If bolGlobalCancel Then
                        Return IxraVel.TransferStatus.FailedSkipTransfers
                    End If
                Next
            End If
            pwProgressWindow.ProcessTaskProgress.Text = "Done"
            Application.DoEvents()
            Return intTransferStatus
        Catch Ex As Exception
            _LogErrors.AddGenericError(Ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Failure, "Unhandled Error")
            Return IxraVel.TransferStatus.Failed
        End Try
    End Function

    ''' <summary>
    ''' Follows the same flow as the fully-paid pass, but uses partially_paid_invoice_search_id and
    ''' UpdatePartialInvoicePayment. That method can also return SucceededSkippedTransfer for
    ''' invoices that already match the website; these are counted as Skipped and leave the pass
    ''' status unchanged.
    ''' </summary>
    Protected Function TransferPartiallPaidInvoicesToWebsite(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
        Try
            Dim intTransferStatus As IxraVel.TransferStatus = IxraVel.TransferStatus.Succeeded
            Dim intFullyPaidSearchID As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.partially_paid_invoice_search_id.Value
            If intFullyPaidSearchID = 0 Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Failure, "No Search ID set for Partial Payment Transfer")
                Return IxraVel.TransferStatus.Failed
            End If
            Dim clVMOrder As New UnifiedShoppingCarts.Virtuemart.V2.vm_order(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix)
            clVMOrder._ConnectedDatabase = MYSQLDB
            pwProgressWindow.ProcessTask.Text = "Loading Partially Paid Invoice list from Netsuite, please wait"
            Application.DoEvents()
            Dim clNSInvoice As New RalleBex.Tables.NetsuiteTables.NetsuiteInvoice
            clNSInvoice._NetSuiteConnection = NETSUITE_CONNECTION
            Dim clSearch As New RalleBex.com.netsuite.webservices.TransactionSearchAdvanced
            clSearch.savedSearchId = intFullyPaidSearchID
            Dim arpPartialPayments As List(Of RalleBex.Tables.NetsuiteTables.NetsuiteInvoice.InvoiceResult) = clNSInvoice.getInvoicesFromSavedSearch(clSearch)
            If Not IsNothing(arpPartialPayments) Then
                With pwProgressWindow.ProcessTaskProgressBar
                    .Value = 0
                    .Maximum = arpPartialPayments.Count
                    pwProgressWindow.ProcessTaskProgress.Text = "Transferring Partial Payment Info to Website (" & .Value & "/" & .Maximum & ")"
                    Application.DoEvents()
                End With
                For Each clInvoice As RalleBex.Tables.NetsuiteTables.NetsuiteInvoice.InvoiceResult In arpPartialPayments
                    Select Case UpdatePartialInvoicePayment(clInvoice)
                        Case IxraVel.TransferStatus.Succeeded
                            pwProgressWindow.Succeeded += 1
                        Case IxraVel.TransferStatus.SucceededSkippedTransfer
                            pwProgressWindow.Skipped += 1
                        Case Else
                            pwProgressWindow.Failed += 1
                            intTransferStatus = IxraVel.TransferStatus.Failed
                    End Select
                    Application.DoEvents()
                    If bolGlobalCancel Then
                        Return IxraVel.TransferStatus.FailedSkipTransfers
                    End If
                Next
            End If
            ' Succeeded and Failed are the window's running totals, and the fully-paid pass has
            ' added to them too, because RunFunction resets the window only once. The pass reports
            ' SucceededSkippedTransfer only when both are 0, for example when the fully-paid list
            ' was empty and every partial invoice was skipped.
            If pwProgressWindow.Failed + pwProgressWindow.Succeeded = 0 Then
                intTransferStatus = IxraVel.TransferStatus.SucceededSkippedTransfer
            End If
            pwProgressWindow.ProcessTaskProgress.Text = "Done"
            Application.DoEvents()
            Return intTransferStatus
        Catch Ex As Exception
            _LogErrors.AddGenericError(Ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Failure, "Unhandled Error")
            Return IxraVel.TransferStatus.Failed
        End Try
    End Function

    ''' <summary>
    ''' Copies one fully-paid invoice's amount into the website order whose external_id equals the
    ''' invoice's sales order internal id, then sets custbody_payment_transferred on the invoice in
    ''' NetSuite. Only a successful final NetSuite update returns Succeeded. If the website payment
    ''' was stored but the flag update fails, the result is still Failed.
    ''' </summary>
    Protected Function UpdateInvoicePayment(clInvoice As RalleBex.Tables.NetsuiteTables.NetsuiteInvoice.InvoiceResult) As IxraVel.TransferStatus
        Try
            ' With a sale_internalid of 0 there is no sales order id to find the website order by,
            ' so the invoice is logged and fails.
            If clInvoice.sale_internalid = 0 Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Can't get Sale ID from Invoice in Netsuite", "InternalID: " & clInvoice.internalId & ", TranID: " & clInvoice.tranid & " ")
                Return IxraVel.TransferStatus.Failed
            End If
            Dim clVMOrder As New UnifiedShoppingCarts.Virtuemart.V2.vm_order(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix)
            clVMOrder._ConnectedDatabase = MYSQLDB
            ' GetIDByField looks up the sales order internal id in the external_id column, and any
            ' result above 0 is treated as the website order id.
            clVMOrder.virtuemart_order_id = clVMOrder.GetIDByField(clInvoice.sale_internalid.Value, "external_id")
            If clVMOrder.virtuemart_order_id > 0 Then
                ' The full invoice amount becomes the order's payment, but nothing reaches the
                ' database until Store below.
                clVMOrder.order_payment = clInvoice.amount
            Else
                'Reset the Modified box so it can be re-synced later
                Dim nsOrder As New RalleBex.com.netsuite.webservices.SalesOrder
                ' The record sent to RunUpdate has only the internal id and this one custom field
                ' filled in.
                nsOrder.internalId = clInvoice.sale_internalid.Value
                Dim clsModified = New RalleBex.com.netsuite.webservices.BooleanCustomFieldRef
                clsModified.scriptId = "custbody_modified"
                clsModified.value = True
                clCommon.AddToArray(nsOrder.customFieldList, clsModified)
                Application.DoEvents()

                Dim result As RalleBex.com.netsuite.webservices.WriteResponse = Nothing

                ' Each exception retries RunUpdate until intAttempt exceeds 2 or the error handler
                ' returns ExitRoutine. Attempts 0, 1 and 2 fail and retry; the fourth failure sees
                ' intAttempt = 3 and returns Failed, so RunUpdate is called at most four times.
                ' VB's Or evaluates both sides, so HandleNetsuiteError runs on every failure,
                ' including the last.
                Dim intAttempt As Integer = 0
                Do
                    Try
                        result = NETSUITE_CONNECTION.RunUpdate(nsOrder)
                        Exit Do
                    Catch Ex As Exception
                        If intAttempt > 2 Or clNSErrorHandler.HandleNetsuiteError(Ex.Message) = RalleBex.clsNSErrorHandler.NetsuiteErrorHandling.ExitRoutine Then
                            _LogErrors.AddGenericError(Ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Unhandled Error")
                            Return IxraVel.TransferStatus.Failed
                        End If
                        intAttempt += 1
                    End Try
                Loop

                ' This line is reached only through Exit Do, so result holds the RunUpdate
                ' response. Both branches still end in Failed, because no payment was stored on
                ' the website.
                If result.status.isSuccess Then
                    'We found the order in Netsuite, but not in the Website
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Unable to find order in website to update payment, I have reset the modified flag on the sales order and will try again next sync", "NS Inv Int ID: " & clInvoice.internalId)
                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Unable to find order in website to update payment and I was unable to set the modified flag", "NS Inv Int ID: " & clInvoice.internalId)
                End If
                Return IxraVel.TransferStatus.Failed
            End If
            ' Store writes order_payment to the website. If it returns False, the NetSuite flag
            ' update is skipped entirely.
            If clVMOrder.Store Then
                ' Marks the invoice in NetSuite with custbody_payment_transferred = True, again
                ' sending only the internal id and that field.
                Dim nsInvoice As New RalleBex.com.netsuite.webservices.Invoice
                nsInvoice.internalId = clInvoice.internalId
                Dim clsPaymentTransferred = New RalleBex.com.netsuite.webservices.BooleanCustomFieldRef
                clsPaymentTransferred.scriptId = "custbody_payment_transferred"
                clsPaymentTransferred.value = True
                clCommon.AddToArray(nsInvoice.customFieldList, clsPaymentTransferred)
                Application.DoEvents()
                Dim result As RalleBex.com.netsuite.webservices.WriteResponse = Nothing
                ' Uses the same retry rule as the sales order update, so RunUpdate is called at
                ' most four times.
                Dim intAttempt As Integer = 0
                Do
                    Try
                        result = NETSUITE_CONNECTION.RunUpdate(nsInvoice)
                        Exit Do
                    Catch Ex As Exception
                        If intAttempt > 2 Or clNSErrorHandler.HandleNetsuiteError(Ex.Message) = RalleBex.clsNSErrorHandler.NetsuiteErrorHandling.ExitRoutine Then
                            _LogErrors.AddGenericError(Ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Unhandled Error")
                            Return IxraVel.TransferStatus.Failed
                        End If
                        intAttempt += 1
                    End Try
                Loop
                Application.DoEvents()
                If result.status.isSuccess = False Then
                    Dim strErrors As String = ""
                    ' strErrors is empty only before the first detail, so only the first status
                    ' detail is added, in the form " ,(code)message".
                    For Each objStatus As RalleBex.com.netsuite.webservices.StatusDetail In result.status.statusDetail
                        If strErrors = "" Then
                            strErrors &= " ,(" & objStatus.code & ")" & objStatus.message.Trim
                        End If
                    Next
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Payment Amount was set in the website, but I couldn't update the flag in Netsuite for Invoice", "InternalID: " & clInvoice.internalId & ", TranID: " & clInvoice.tranid & " " & strErrors)
                    Return IxraVel.TransferStatus.Failed
                Else
                    Return IxraVel.TransferStatus.Succeeded

                End If
            Else
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Unable to update payment amount on website order", "Web ID: " & clVMOrder.virtuemart_order_id & ", External ID: " & clInvoice.internalId)
                Return IxraVel.TransferStatus.Failed
            End If
        Catch Ex As Exception
            _LogErrors.AddGenericError(Ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Unhandled Error")
            Return IxraVel.TransferStatus.Failed
        End Try
    End Function

    ''' <summary>
    ''' Writes amount_paid from a partially paid invoice into the matching website order, skipping
    ''' invoices whose amount_paid already equals the stored payment. Unlike the fully-paid path,
    ''' nothing is written back to NetSuite, and a missing website order is only logged.
    ''' </summary>
    Protected Function UpdatePartialInvoicePayment(clInvoice As RalleBex.Tables.NetsuiteTables.NetsuiteInvoice.InvoiceResult) As IxraVel.TransferStatus
        Try
            ' The dictionary is loaded by the first invoice that reaches this point and reused for
            ' later ones. A failed load returns Failed for this invoice and leaves the field
            ' Nothing, so the next invoice tries again.
            If IsNothing(_PartiallyPaidSales) Then
                If Not LoadPartiallyPaidSales() Then
                    Return IxraVel.TransferStatus.Failed
                End If
            End If
            ' The skip check matches sale_externalid against the website order_number, while the
            ' lookup below matches sale_internalid against external_id. The amounts compare as
            ' Doubles with =: 40.0 against 40.0 is skipped, but 40.0 against 39.99 is updated. An
            ' order missing from the dictionary, such as one with payment 0, always goes on to the
            ' update.
            If _PartiallyPaidSales.ContainsKey(clInvoice.sale_externalid) AndAlso _PartiallyPaidSales.Item(clInvoice.sale_externalid) = clInvoice.amount_paid Then
                'This order doesn't need to be updated, we already have the payment information
                Return IxraVel.TransferStatus.SucceededSkippedTransfer
            End If
            If clInvoice.sale_internalid = 0 Then

                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Can't get Sale ID from Invoice in Netsuite", "InternalID: " & clInvoice.internalId & ", TranID: " & clInvoice.tranid & " ")
                Return IxraVel.TransferStatus.Failed
            End If
            Dim clVMOrder As New UnifiedShoppingCarts.Virtuemart.V2.vm_order(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix)
            clVMOrder._ConnectedDatabase = MYSQLDB
            ' Uses the same external_id lookup as the fully-paid path, so a result of 0 means no
            ' website order carries this sales order id.
            clVMOrder.virtuemart_order_id = clVMOrder.GetIDByField(clInvoice.sale_internalid.Value, "external_id")
            If clVMOrder.virtuemart_order_id > 0 Then
                ' Only amount_paid is written here. The dictionary is not updated after a
                ' successful Store, so later invoices compare against the values loaded at the
                ' start.
                clVMOrder.order_payment = clInvoice.amount_paid
                If clVMOrder.Store Then
                    Return IxraVel.TransferStatus.Succeeded
                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Partial Payment Amount was not set in the website, update failed", "InternalID: " & clInvoice.internalId & ", TranID: " & clInvoice.tranid & " ")
                    Return IxraVel.TransferStatus.Failed
                End If
            Else
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Partial Payment Amount was not set in the website, couldn't find the invoice", "InternalID: " & clInvoice.internalId & ", TranID: " & clInvoice.tranid & " ")
                Return IxraVel.TransferStatus.Failed
            End If
        Catch Ex As Exception
            _LogErrors.AddGenericError(Ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Unhandled Error")
            Return IxraVel.TransferStatus.Failed
        End Try
    End Function

    ''' <summary>
    ''' Queries website orders whose payment is positive and differs from order_total by more than
    ''' .02, and keeps one order_payment per order_number. For example, a total of 100 with a
    ''' payment of 40 differs by 60 and is kept. A total of 100 with a payment of 99.99 differs by
    ''' only .01 and is left out, as is any order with a payment of 0.
    ''' </summary>
    Protected Function LoadPartiallyPaidSales() As Boolean
        Try
            ' The dictionary is assigned before the query runs. If the query throws, it is set back
            ' to Nothing, so the next partial invoice tries the load again.
            _PartiallyPaidSales = New Dictionary(Of String, Double)
            Dim rpSales As DataTable = (New UnifiedShoppingCarts.Virtuemart.V2.vm_order(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}).GetDataRecords("WHERE order_payment > 0 AND ABS(order_total  - order_payment ) > .02", "", True)
            For Each rowSale In rpSales.Rows
                ' When order_number rows repeat, the first row's payment is kept and Add is never
                ' given a duplicate key.
                If _PartiallyPaidSales.ContainsKey(rowSale("order_number")) = False Then
                    _PartiallyPaidSales.Add(rowSale("order_number"), rowSale("order_payment"))
                End If
            Next
            Return True
        Catch Ex As Exception
            _PartiallyPaidSales = Nothing
            _LogErrors.AddGenericError(Ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Unable to load partially paid orders from website")
            Return False
        End Try
    End Function

End Class
