' Synchronises sales between the website's order tables and NetSuite in both directions and emails
' NetSuite invoices and credit memos to customers. RunFunction drives a fixed sequence: it emails
' invoices, emails credits, copies NetSuite orders into the website (RunReverseTransfer then
' AddNetsuiteOrderToWebsite), applies NetSuite cancellations (RunUpdateCancelledSales then
' ResetModifiedFlag), and finally pushes website orders into NetSuite (AddWebsiteOrderToNetsuite
' with getCustomerRecord, SplitOrderItemByAttributes and ImportPaymentToNetsuite). Any step that
' returns FAILED ends the run at once. All methods share the global NETSUITE_CONNECTION, MYSQLDB,
' VALRALIA_OPTIONS and bolGlobalCancel, plus the inherited DatabaseOrderRecord and _LogErrors.
' Each side keeps the other's key: the website order stores the NetSuite internal id in
' external_id, and the NetSuite order stores the website order number as its externalId and in
' custbody_website_id.
Imports UnifiedShoppingCarts.Virtuemart.V2
Imports RalleBex
Imports UnifiedShoppingCarts
Imports RalleBex.Common
Imports RalleBex.RegOptions
Imports RalleBex.Tables.GenericEntites
Imports UnifiedShoppingCarts.RegOptions.ShoppingCartOptions
Imports IxraVel
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Tables.NetsuiteTables

''' <summary>
''' Overrides IsEnabled, RunFunction, AddOrder and GenerateCashCustomer from clsTransferOrders. The
''' public helper functions can also be called on their own, but each one resets the shared progress
''' window first.
''' </summary>
Public Class clsVM_to_NS_TransferOrders
    Inherits clsTransferOrders

    ''' <summary>
    ''' Created with the instance and bound to the shared NetSuite connection in the constructor. No
    ''' method in this class reads it.
    ''' </summary>
    Protected _ShippingMethod As New NetsuiteShippingMethod


    ''' <summary>
    ''' DatabaseOrderRecord becomes a vm_order built with the configured table prefix. RunFunction
    ''' and RunReverseTransfer cast it back to vm_order or bind it to MYSQLDB, so it must stay a
    ''' vm_order.
    ''' </summary>
    Sub New()
        MyBase.New()
        DatabaseOrderRecord = New vm_order(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix)
        _ShippingMethod._NetSuiteConnection = NETSUITE_CONNECTION

    End Sub

    ''' <summary>
    ''' The whole sales transfer, in both directions, is switched on or off by the single
    ''' enable_sales transfer option.
    ''' </summary>
    Public Overrides ReadOnly Property IsEnabled() As Boolean
        Get
            Return VALRALIA_OPTIONS.Transfers.enable_sales
        End Get
    End Property

    ''' <summary>
    ''' Order matters here. Emailing and the reverse and cancellation passes run before the
    ''' website-to-NetSuite push. A HALTED or -1 result from any of them lets the run continue,
    ''' while FAILED returns immediately. The returned status is -1 unless some order failed, in
    ''' which case it is FAILED. A cancel returns HALTED, and any unexpected exception is logged and
    ''' returns FAILED.
    ''' </summary>
    Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus

        Try

            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = _Description
            pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_both
            Dim trResults As TransferStatus = -1

            ' Both email passes get the full pwProgressWindow and reset it, so the window's
            ' counters and text at the end show only the last pass.
            If EmailInvoicesToCustomers(pwProgressWindow, _LogErrors) = TransferStatus.FAILED Then Return TransferStatus.FAILED
            If EmailCreditsToCustomers(pwProgressWindow, _LogErrors) = TransferStatus.FAILED Then Return TransferStatus.FAILED

            ' Runs before the push so orders that came from NetSuite (ip_address 'Netsuite') are
            ' stored in the website before the website order list is read below.
            If RunReverseTransfer(pwProgressWindow, _LogErrors) = TransferStatus.FAILED Then Return TransferStatus.FAILED

            ' Cancellations are written to the website before the forward search, so an order
            ' cancelled in NetSuite already carries its new status when the status list below is
            ' queried.
            If RunUpdateCancelledSales(pwProgressWindow, _LogErrors) = TransferStatus.FAILED Then Return TransferStatus.FAILED


            pwProgressWindow.ProcessName.Text = _Description
            pwProgressWindow.ProcessTask.Text = "Transferring orders from the website to " & ConnectedAccountingSystem.AccountingName
            pwProgressWindow.ProcessImage.Image = My.Resources.transfer_invoice

            Application.DoEvents()

            ' The incoming saved search lists the NetSuite orders that already exist. Their
            ' external ids decide whether a website order is pushed again or only has its status
            ' moved on.
            Dim SearchCreditCardFailuresOnID As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.incoming_saved_search_id

            Dim objDBNET As New clsMYSQLNetConnection
            objDBNET.BindDB(MYSQLDB)

            Dim objSale As New NetsuiteSale
            objSale._NetSuiteConnection = NETSUITE_CONNECTION

            ' Binds the order record to the same MySQL connection used by the rest of the
            ' transfer, so its reads and status updates share one database.
            DatabaseOrderRecord._ConnectedDatabase = MYSQLDB ' bind sales class to same databace as Transfer

            pwProgressWindow.ProcessTask.Text = "Loading order list from website"
            Application.DoEvents()

            Dim sOrderStatus As String = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status
            ' Turns the comma-separated status option into a quoted SQL list. For example, P,C
            ' becomes 'P','C', which the IN clause on the next line needs. Spaces around the
            ' commas are kept inside the quotes.
            sOrderStatus = "'" & Join(sOrderStatus.Split(","), "','") & "'"

            Dim objSearchParams As New GESaleParams
            ' objSearchParams is also passed to setStatus further down, so it is reused for both
            ' the read and the status update.
            objSearchParams.Criteria.Add("order_status IN (" & sOrderStatus & ")")
            Dim clWebsiteOrders As List(Of GESale) = DirectCast(DatabaseOrderRecord, vm_order).getItems(objSearchParams, _LogErrors)


            ' With nothing to push, the NetSuite saved search is never run and the step reports
            ' HALTED instead of success.
            If clWebsiteOrders.Count = 0 Then
                ' No orders in website to import
                Return TransferStatus.HALTED
            End If

            pwProgressWindow.ProcessTask.Text = "Loading order list from Netsuite"
            Application.DoEvents()

            ' Load sales from Netsuite
            Dim objSearch As New TransactionSearchAdvanced
            ' The saved search id option is numeric, so it is turned into text because
            ' savedSearchId is a string.
            objSearch.savedSearchId = CStr(SearchCreditCardFailuresOnID)
            Dim clNetsuiteOrders As List(Of GESale) = objSale.getSalesFromSavedSearch(objSearch)


            Dim sExistingOrders As New ArrayList
            ' Index 0 holds an empty string. Later lookups treat a match at index 0 the same as
            ' not found (IndexOf <= 0), so a blank document number never counts as already in
            ' NetSuite.
            sExistingOrders.Insert(0, "")

            Try

                If Not IsNothing(clNetsuiteOrders) Then
                    For Each tsSale As GESale In clNetsuiteOrders
                        If bolGlobalCancel Then Return TransferStatus.HALTED
                        ' Each external id is added only once. A Nothing list from the search
                        ' leaves only the placeholder, so every website order will be pushed.
                        If sExistingOrders.IndexOf(tsSale.external_id) < 0 Then sExistingOrders.Add(tsSale.external_id)
                    Next tsSale
                End If

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MAJOR, "Error loading existing orders", "")
                Return TransferStatus.FAILED
            End Try


            pwProgressWindow.ProcessTask.Text = "Transfering orders to " & ConnectedAccountingSystem.AccountingName

            ' The bar's maximum is the number of website orders. The Succeeded, Failed and Skipped
            ' counters on the window record each order's outcome.
            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                .Maximum = clWebsiteOrders.Count
                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & .Value & "/" & .Maximum & ")"
                Application.DoEvents()
            End With

            Application.DoEvents()

            ' Each website order takes exactly one path. With no document number or a number not
            ' found in NetSuite it is pushed. If NetSuite already has it, the website order is
            ' only given the transferred status.
            For Each clSale As GESale In clWebsiteOrders

                If bolGlobalCancel Then Return TransferStatus.HALTED

                ' An order with no document number cannot be matched against NetSuite external
                ' ids, so it is always sent to AddWebsiteOrderToNetsuite.
                If IsNothing(clSale.document_number) Then

                    If AddWebsiteOrderToNetsuite(clSale) = True Then
                        pwProgressWindow.Succeeded += 1
                    Else
                        pwProgressWindow.Failed += 1
                        trResults = TransferStatus.FAILED
                    End If


                ElseIf (sExistingOrders.IndexOf(clSale.document_number.ToString) <= 0) Then


                    ' Reached when the document number is not among the NetSuite external ids, or
                    ' matches the blank placeholder. A failure sets the overall result to FAILED
                    ' but the loop goes on with the next order.
                    If AddWebsiteOrderToNetsuite(clSale) = True Then
                        pwProgressWindow.Succeeded += 1
                    Else
                        pwProgressWindow.Failed += 1
                        trResults = TransferStatus.FAILED
                    End If


                Else
                    ' NetSuite already holds this order, so only the website status changes to the
                    ' configured transferred status. The counter records this as a skip, not a
                    ' success.
                    Dim clSaleStatus As New GEVMSale With {
                                        .internal_id = clSale.internal_id,
                                        .external_id = clSale.external_id,
                                        .sale_status = CType(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetSaleOpt, ShoppingCartOptionsSales).transferred_status
                                    }

                    ' A failed status write counts as a failed order and makes the whole run
                    ' return FAILED, even though nothing was sent to NetSuite.
                    If DirectCast(DatabaseOrderRecord, vm_order).setStatus(clSaleStatus, _LogErrors, objSearchParams) = False Then
                        pwProgressWindow.Failed += 1
                        trResults = TransferStatus.FAILED
                    Else
                        pwProgressWindow.Skipped += 1
                    End If

                End If

                Application.DoEvents()

            Next
            pwProgressWindow.ProcessTaskProgress.Text = "Done"
            Application.DoEvents()


            ' Returns -1 when every order was pushed or skipped cleanly, and FAILED when any order
            ' failed. Counts stay in the progress window.
            Return trResults

        Catch ex As Exception

            ' Catches anything not handled in the steps above, including a Nothing order list from
            ' getItems, whose Count access throws.
            _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MAJOR, "Unhandled Error", "")
            Return TransferStatus.FAILED

        End Try

    End Function


    ''' <summary>
    ''' Loads invoices from a saved search and, for each one, sends one update per valid CC address
    ''' and then a final update to the invoice's own email. The final update also clears the
    ''' custbody_email_invoice flag. Returns -1 when the search id is 0, HALTED when the search
    ''' returns Nothing, FAILED on any logged problem, and -1 otherwise. A retry that runs out, or a
    ''' missing email-flag field, ends the whole pass with FAILED.
    ''' </summary>
    Public Function EmailInvoicesToCustomers(ByRef pwProgressWindow As ProgressWindow, ByRef ptrLogErrors As clsErrorLogging) As TransferStatus

        pwProgressWindow.Reset()
        pwProgressWindow.ProcessName.Text = _Description

        Try

            Dim lFailedResends As Integer = 0

            Dim trResults As TransferStatus = -1

            ' GetValueOrDefault turns an unset option into 0, and 0 skips the pass on the line
            ' below.
            Dim SearchModifiedOnID As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.invoices_to_email_saved_search_id.GetValueOrDefault
            Dim objSale As New NetsuiteSale
            objSale._NetSuiteConnection = NETSUITE_CONNECTION

            Dim objNSSearch As New TransactionSearchAdvanced

            objNSSearch.savedSearchId = CStr(SearchModifiedOnID)
            ' This pass returns -1 when no search is configured, while EmailCreditsToCustomers
            ' returns HALTED in the same case. Both results let RunFunction carry on.
            If SearchModifiedOnID = 0 Then Return CType(-1, TransferStatus)


            pwProgressWindow.ProcessTask.Text = "Loading Invoices from Netsuite"
            Application.DoEvents()
            ' The True argument is passed through to GetAllSalesFromSearch unchanged. The rows
            ' come back as SearchRow and are treated as TransactionSearchRow in the loop.
            Dim clNSSales() As SearchRow = objSale.GetAllSalesFromSearch(objNSSearch, True)

            Dim intEmailField As Integer = 0


            ' A Nothing result ends the pass here, before the progress bar is touched.
            If IsNothing(clNSSales) Then Return TransferStatus.HALTED

            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                .Maximum = clNSSales.Count

                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & .Value & "/" & .Maximum & ")"

            End With
            Application.DoEvents()


            If Not IsNothing(clNSSales) Then

                ' Each row is one invoice. The basic columns give its id, document number, email
                ' and body custom fields, and customerJoin gives the customer's custom fields.
                For Each clSale As TransactionSearchRow In clNSSales

                    ' Only the first email column value is checked. A row with no email column, or
                    ' a blank first value, is logged as a failure and never sent.
                    If Not IsNothing(clSale.basic.email) Then

                        If clSale.basic.email(0).searchValue.Trim.Length > 0 Then

                            Dim bolSuccess As Boolean = True

                            Dim sEmails() As String = Nothing

                            ' Collects extra recipients from the customer's custentity_cc_invoices
                            ' field. When the field is missing or blank, sEmails stays Nothing and
                            ' only the main address is used.
                            If Not IsNothing(clSale.customerJoin) Then
                                If Not IsNothing(clSale.customerJoin.customFieldList) Then
                                    For Each cfField As com.netsuite.webservices.SearchColumnCustomField In clSale.customerJoin.customFieldList

                                        Select Case cfField.scriptId
                                            Case "custentity_cc_invoices"
                                                If Not IsNothing(CType(cfField, SearchColumnStringCustomField).searchValue) Then
                                                    Dim sEmailString As String = CType(cfField, SearchColumnStringCustomField).searchValue
                                                    If sEmailString.Trim.Length > 0 Then
                                                        sEmails = sEmailString.Replace(";", ",").Split(",")
                                                    End If
                                                End If
                                        End Select
                                        Application.DoEvents()
                                    Next
                                End If
                            End If

                            ' Finds the internal id of the custbody_email_invoice column. The
                            ' final update needs this id to clear the flag on the record.
                            If Not IsNothing(clSale.basic.customFieldList) Then
                                For Each cfItem As com.netsuite.webservices.SearchColumnCustomField In clSale.basic.customFieldList
                                    Select Case cfItem.scriptId
                                        Case "custbody_email_invoice"
                                            ' get emailinvoice field
                                            intEmailField = CType(cfItem.internalId, Integer)
                                            Exit For
                                    End Select
                                Next
                            End If

                            ' intEmailField is declared outside the row loop, so once found on any
                            ' row it carries over to later rows. Only when no row so far has shown
                            ' it does the whole pass fail.
                            If intEmailField = 0 Then
                                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MAJOR, "Unable to identify the email invoice field", "")
                                Return TransferStatus.FAILED
                            End If

                            Dim clUpdateSale As Invoice = New Invoice


                            ' Each CC address gets its own update with toBeEmailed set, because
                            ' the invoice record carries only one email field per write.
                            If Not IsNothing(sEmails) Then
                                If sEmails.Count > 0 Then
                                    For Each sEmail As String In sEmails
                                        If sEmail.Trim.Length > 0 Then
                                            ' An address must contain "@" after its first
                                            ' character. For example, "@x.com" and "bob" are
                                            ' logged as invalid and set the pass to FAILED without
                                            ' touching bolSuccess.
                                            If sEmail.IndexOf("@") > 0 Then

                                                clUpdateSale = New Invoice()
                                                clUpdateSale.internalId = clSale.basic.internalId(0).searchValue.internalId
                                                clUpdateSale.email = sEmail.Trim
                                                clUpdateSale.toBeEmailed = True
                                                clUpdateSale.toBeEmailedSpecified = True
                                                Dim lRetry As Integer = 0
                                                Dim objResult As WriteResponse
                                                ' Retries the update after an exception. lRetry
                                                ' reaches 3 only after four attempts, and
                                                ' clNSErrorHandler must judge each error as handled
                                                ' for another attempt. A run of failures returns
                                                ' FAILED for the whole pass, not just this invoice.
                                                Do
                                                    Try
                                                        objResult = NETSUITE_CONNECTION.RunUpdate(clUpdateSale)
                                                        Exit Do
                                                    Catch ex2 As Exception
                                                        ' VB's Or evaluates both sides, so
                                                        ' HandleNetsuiteError is called on every exception,
                                                        ' even on the last attempt where lRetry > 2 already
                                                        ' decides the outcome.
                                                        If lRetry > 2 Or clNSErrorHandler.HandleNetsuiteError(ex2.Message) = clsNSErrorHandler.NetsuiteErrorHandling.NOT_HANDLED Then
                                                            _LogErrors.AddGenericError(ex2, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled Error", "")
                                                            Return TransferStatus.FAILED
                                                        End If
                                                        lRetry += 1
                                                    End Try
                                                Loop

                                                ' A rejected write logs every status detail and
                                                ' marks this invoice as failed. The loop still tries
                                                ' the remaining CC addresses and the final update.
                                                If objResult.status.isSuccess = False Then

                                                    For Each err As com.netsuite.webservices.StatusDetail In objResult.status.statusDetail
                                                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to send invoice to customer, " & err.message, "ID: " & clUpdateSale.internalId & ", Email: " & sEmail)
                                                        trResults = TransferStatus.FAILED
                                                        bolSuccess = False
                                                    Next


                                                Else
                                                    lFailedResends += 1
                                                End If
                                            Else

                                                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to send invoice to customer, invalid email address detected.", "ID: " & clUpdateSale.internalId & ", Email: " & sEmail)
                                                trResults = TransferStatus.FAILED
                                            End If
                                        End If
                                        Application.DoEvents()
                                    Next
                                End If
                            End If


                            ' The final write goes to the invoice's own address. It also carries
                            ' the boolean custom field, found above, set to False, so sending and
                            ' clearing the flag happen in one request.
                            clUpdateSale = New Invoice()
                            clUpdateSale.internalId = clSale.basic.internalId(0).searchValue.internalId
                            clUpdateSale.email = clSale.basic.email(0).searchValue
                            clUpdateSale.toBeEmailed = True
                            clUpdateSale.toBeEmailedSpecified = True
                            ' The field is referred to by internal id rather than script id, which
                            ' is why the id search above must succeed first.
                            Dim bCustom As New BooleanCustomFieldRef
                            bCustom.internalId = intEmailField
                            bCustom.value = False
                            clCommon.AddToArray(clUpdateSale.customFieldList, bCustom)


                            Dim lRetry2 As Integer = 0
                            Dim objResult2 As WriteResponse
                            Do
                                Try
                                    objResult2 = NETSUITE_CONNECTION.RunUpdate(clUpdateSale)
                                    Exit Do
                                Catch ex2 As Exception
                                    If lRetry2 > 2 Or clNSErrorHandler.HandleNetsuiteError(ex2.Message) = clsNSErrorHandler.NetsuiteErrorHandling.NOT_HANDLED Then
                                        _LogErrors.AddGenericError(ex2, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled Error", "")
                                        Return TransferStatus.FAILED
                                    End If
                                    lRetry2 += 1
                                End Try
                            Loop

                            ' Same handling as the CC writes: each status detail is logged and the
                            ' invoice counts as failed.
                            If objResult2.status.isSuccess = False Then

                                For Each err As com.netsuite.webservices.StatusDetail In objResult2.status.statusDetail
                                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to send invoice to customer, " & err.message, "ID: " & clUpdateSale.internalId & ", Email: " & clUpdateSale.email)
                                    trResults = TransferStatus.FAILED
                                    bolSuccess = False
                                Next


                            Else
                                lFailedResends += 1
                            End If


                            ' bolSuccess turns False only on a rejected write, so an invalid CC
                            ' address alone still counts this invoice as succeeded, although the
                            ' pass result becomes FAILED.
                            If bolSuccess = True Then
                                pwProgressWindow.Succeeded += 1
                            Else
                                pwProgressWindow.Failed += 1
                            End If

                        Else
                            ' A blank first email on the invoice is an error, not a skip. It
                            ' counts as failed and makes the pass return FAILED.
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "This invoice has no email address specified, can't be emailed.", "ID: " & clSale.basic.internalId(0).searchValue.internalId & ", Document Number: " & clSale.basic.tranId(0).searchValue)

                            trResults = TransferStatus.FAILED
                            pwProgressWindow.Failed += 1

                        End If

                    Else
                        ' Same outcome as a blank email when the row has no email column at all.
                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "This invoice has no email address specified, can't be emailed.", "ID: " & clSale.basic.internalId(0).searchValue.internalId & ", Document Number: " & clSale.basic.tranId(0).searchValue)

                        trResults = TransferStatus.FAILED
                        pwProgressWindow.Failed += 1

                    End If

                    Application.DoEvents()

                Next

            Else
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to load invoice list for emailing", "")
                trResults = TransferStatus.FAILED

            End If

            Return trResults

        Catch ex As Exception

            _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled Error", "")
            Return TransferStatus.FAILED

        End Try

    End Function

    ''' <summary>
    ''' Works like EmailInvoicesToCustomers, but on credit memos from
    ''' credits_to_email_saved_search_id, writing CreditMemo records. It reads the same customer CC
    ''' field and the same custbody_email_invoice body field. A failed credit also sets the pass
    ''' result to FAILED. An unset search id returns HALTED, and the process name reads "Done" at
    ''' the end.
    ''' </summary>
    Public Function EmailCreditsToCustomers(ByRef pwProgressWindow As ProgressWindow, ByRef ptrLogErrors As clsErrorLogging) As TransferStatus

        Try

            Dim lFailedResends As Integer = 0

            Dim trResults As TransferStatus = -1

            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = "Email Credits to Customers"
            Application.DoEvents()

            Dim SearchModifiedOnID As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.credits_to_email_saved_search_id.GetValueOrDefault
            Dim objCredit As New NetsuiteCredit
            objCredit._NetSuiteConnection = NETSUITE_CONNECTION

            Dim objNSSearch As New TransactionSearchAdvanced

            objNSSearch.savedSearchId = CStr(SearchModifiedOnID)
            ' HALTED here still lets RunFunction continue, because only FAILED stops the run.
            If SearchModifiedOnID = 0 Then Return TransferStatus.HALTED


            pwProgressWindow.ProcessTask.Text = "Loading Credits from Netsuite"
            Application.DoEvents()
            ' Loaded through NetsuiteCredit rather than NetsuiteSale. The rows are then used as
            ' TransactionSearchRow, just like the invoice rows.
            Dim clNSSales() As SearchRow = objCredit.GetAllCreditMemosFromSearch(objNSSearch, True)

            Dim intEmailField As Integer = 0

            If IsNothing(clNSSales) Then Return TransferStatus.HALTED

            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                .Maximum = clNSSales.Count

                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & .Value & "/" & .Maximum & ")"

            End With
            Application.DoEvents()


            If Not IsNothing(clNSSales) Then

                ' The loop body matches the invoice loop step for step, so a change to the address
                ' rules or the retry handling must be made in both methods.
                For Each clSale As TransactionSearchRow In clNSSales

                    If Not IsNothing(clSale.basic.email) Then

                        If clSale.basic.email(0).searchValue.Trim.Length > 0 Then

                            Dim bolSuccess As Boolean = True

                            Dim sEmails() As String = Nothing

                            If Not IsNothing(clSale.customerJoin) Then
                                If Not IsNothing(clSale.customerJoin.customFieldList) Then
                                    For Each cfField As com.netsuite.webservices.SearchColumnCustomField In clSale.customerJoin.customFieldList

                                        Select Case cfField.scriptId
                                            ' Credit memos use the same customer-level CC list as
                                            ' invoices. There is no separate CC field for credits.
                                            Case "custentity_cc_invoices"
                                                If Not IsNothing(CType(cfField, SearchColumnStringCustomField).searchValue) Then
                                                    Dim sEmailString As String = CType(cfField, SearchColumnStringCustomField).searchValue
                                                    If sEmailString.Trim.Length > 0 Then
                                                        sEmails = sEmailString.Replace(";", ",").Split(",")
                                                    End If
                                                End If
                                        End Select
                                        Application.DoEvents()
                                    Next
                                End If
                            End If

                            If Not IsNothing(clSale.basic.customFieldList) Then
                                For Each cfItem As com.netsuite.webservices.SearchColumnCustomField In clSale.basic.customFieldList
                                    Select Case cfItem.scriptId
                                        ' The credit memo's email flag is looked up under the same
                                        ' script id used for invoices.
                                        Case "custbody_email_invoice"
                                            ' get emailinvoice field
                                            intEmailField = CType(cfItem.internalId, Integer)
                                            Exit For
                                    End Select
                                Next
                            End If

                            If intEmailField = 0 Then
                                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MAJOR, "Unable to identify the email invoice field", "")
                                Return TransferStatus.FAILED
                            End If

                            ' The log messages in this method still say "invoice", so error
                            ' reports for credits read the same as invoice errors.
                            Dim clUpdateSale As CreditMemo = New CreditMemo


                            If Not IsNothing(sEmails) Then
                                If sEmails.Count > 0 Then
                                    For Each sEmail As String In sEmails
                                        If sEmail.Trim.Length > 0 Then
                                            If sEmail.IndexOf("@") > 0 Then

                                                clUpdateSale = New CreditMemo()
                                                clUpdateSale.internalId = clSale.basic.internalId(0).searchValue.internalId
                                                clUpdateSale.email = sEmail.Trim
                                                clUpdateSale.toBeEmailed = True
                                                clUpdateSale.toBeEmailedSpecified = True
                                                Dim lRetry As Integer = 0
                                                Dim objResult As WriteResponse
                                                Do
                                                    Try
                                                        objResult = NETSUITE_CONNECTION.RunUpdate(clUpdateSale)
                                                        Exit Do
                                                    Catch ex2 As Exception
                                                        If lRetry > 2 Or clNSErrorHandler.HandleNetsuiteError(ex2.Message) = clsNSErrorHandler.NetsuiteErrorHandling.NOT_HANDLED Then
                                                            _LogErrors.AddGenericError(ex2, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled Error", "")
                                                            Return TransferStatus.FAILED
                                                        End If
                                                        lRetry += 1
                                                    End Try
                                                Loop

                                                If objResult.status.isSuccess = False Then

                                                    For Each err As com.netsuite.webservices.StatusDetail In objResult.status.statusDetail
                                                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to send invoice to customer, " & err.message, "ID: " & clUpdateSale.internalId & ", Email: " & sEmail)
                                                        trResults = TransferStatus.FAILED
                                                        bolSuccess = False
                                                    Next


                                                Else
                                                    lFailedResends += 1
                                                End If
                                            Else

                                                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to send invoice to customer, invalid email address detected.", "ID: " & clUpdateSale.internalId & ", Email: " & sEmail)
                                                trResults = TransferStatus.FAILED
                                            End If
                                        End If
                                        Application.DoEvents()
                                    Next
                                End If
                            End If


                            ' The final update sends the memo to its own email and clears the
                            ' flag, the same way the invoice pass does.
                            clUpdateSale = New CreditMemo()
                            clUpdateSale.internalId = clSale.basic.internalId(0).searchValue.internalId
                            clUpdateSale.email = clSale.basic.email(0).searchValue
                            clUpdateSale.toBeEmailed = True
                            clUpdateSale.toBeEmailedSpecified = True
                            Dim bCustom As New BooleanCustomFieldRef
                            bCustom.internalId = intEmailField
                            bCustom.value = False
                            clCommon.AddToArray(clUpdateSale.customFieldList, bCustom)


                            Dim lRetry2 As Integer = 0
                            Dim objResult2 As WriteResponse
                            Do
                                Try
                                    objResult2 = NETSUITE_CONNECTION.RunUpdate(clUpdateSale)
                                    Exit Do
                                Catch ex2 As Exception
                                    If lRetry2 > 2 Or clNSErrorHandler.HandleNetsuiteError(ex2.Message) = clsNSErrorHandler.NetsuiteErrorHandling.NOT_HANDLED Then
                                        _LogErrors.AddGenericError(ex2, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled Error", "")
                                        Return TransferStatus.FAILED
                                    End If
                                    lRetry2 += 1
                                End Try
                            Loop

                            If objResult2.status.isSuccess = False Then

                                For Each err As com.netsuite.webservices.StatusDetail In objResult2.status.statusDetail
                                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to send invoice to customer, " & err.message, "ID: " & clUpdateSale.internalId & ", Email: " & clUpdateSale.email)
                                    trResults = TransferStatus.FAILED
                                    bolSuccess = False
                                Next


                            Else
                                lFailedResends += 1
                            End If


                            ' Unlike the invoice pass, a failed credit also sets trResults to
                            ' FAILED here, although a rejected write has already done so.
                            If bolSuccess = True Then
                                pwProgressWindow.Succeeded += 1
                            Else
                                pwProgressWindow.Failed += 1
                                trResults = TransferStatus.FAILED
                            End If

                        Else
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "This invoice has no email address specified, can't be emailed.", "ID: " & clSale.basic.internalId(0).searchValue.internalId & ", Document Number: " & clSale.basic.tranId(0).searchValue)

                            trResults = TransferStatus.FAILED
                            pwProgressWindow.Failed += 1

                        End If

                    Else
                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "This invoice has no email address specified, can't be emailed.", "ID: " & clSale.basic.internalId(0).searchValue.internalId & ", Document Number: " & clSale.basic.tranId(0).searchValue)

                        trResults = TransferStatus.FAILED
                        pwProgressWindow.Failed += 1

                    End If

                    Application.DoEvents()


                Next

            Else
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to load invoice list for emailing", "")
                trResults = TransferStatus.FAILED

            End If

            ' The process name, not the task label, is set to "Done", so the next pass's Reset and
            ' title replace it.
            pwProgressWindow.ProcessName.Text = "Done"
            Return trResults

        Catch ex As Exception

            _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled Error", "")
            Return TransferStatus.FAILED

        End Try

    End Function


    ''' <summary>
    ''' For each sale in the shipped-orders saved search, initialises a new Invoice from the sales
    ''' order and adds it to NetSuite. RunFunction does not call it. Per-sale failures are counted
    ''' and logged, but the method still returns -1. Only exceptions return FAILED, and those logs
    ''' carry no exception detail.
    ''' </summary>
    Public Function ReturnBinInfoToSalesOrder(ByRef pwProgressWindow As ProgressWindow, ByRef ptrLogErrors As clsErrorLogging) As TransferStatus

        Try

            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = "Transferring Serial Info to Sales Order"
            Application.DoEvents()

            Dim objSale As New NetsuiteSale
            objSale._NetSuiteConnection = NETSUITE_CONNECTION

            ' .Value on the nullable option throws when no search is configured. The catch block
            ' then reports that as FAILED.
            Dim objSearch As New TransactionSearchAdvanced With {
                .savedSearchId = CStr(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.shipped_orders_saved_search_id.Value)
            }

            pwProgressWindow.ProcessTask.Text = "Loading Orders from Netsuite"
            Application.DoEvents()
            Dim clNetsuiteSales As List(Of GESale) = objSale.getSalesFromSavedSearch(objSearch)

            ' From here ProcessTask refers to the ProcessName label, so the progress text below
            ' shows the process name.
            pwProgressWindow.ProcessTask = pwProgressWindow.ProcessName

            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                .Maximum = clNetsuiteSales.Count
                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & .Value & "/" & .Maximum & ")"
                Application.DoEvents()
            End With

            For Each lSale As GESale In clNetsuiteSales

                ' RunInitialize builds the new record from the sale's internal id. The enum values
                ' 12 and 18 choose the target and source record types and are passed through
                ' unchanged.
                Dim clImportInvoiceNumber As New InitializeRecord
                With clImportInvoiceNumber
                    .type = CType(12, InitializeType)
                    .reference = New InitializeRef()
                    With .reference
                        .internalId = lSale.internal_id
                        .type = CType(18, InitializeRefType)
                        .typeSpecified = True
                    End With
                End With

                ' A Nothing response or Nothing status throws and aborts the whole loop through
                ' the outer catch.
                Dim clRecord As ReadResponse = NETSUITE_CONNECTION.RunInitialize(clImportInvoiceNumber)

                If clRecord.status.isSuccess = False Then
                    pwProgressWindow.Failed += 1
                    For Each err2 As com.netsuite.webservices.StatusDetail In clRecord.status.statusDetail
                        ptrLogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to setup Invoice record, " & err2.message, "Sale ID: " & lSale.internal_id)
                    Next
                Else
                    ' DirectCast throws if the initialised record is not an Invoice, which ends
                    ' the whole method with FAILED.
                    Dim clInvoice As Invoice = DirectCast(clRecord.record, Invoice)
                    Dim objResults2 As WriteResponse

                    ' Setting these Specified flags to False makes the XML serializer leave the
                    ' computed totals and dates out of the add request.
                    clInvoice.subTotalSpecified = False
                    clInvoice.totalCostEstimateSpecified = False
                    clInvoice.estGrossProfitPercentSpecified = False
                    clInvoice.estGrossProfitSpecified = False
                    clInvoice.discountTotalSpecified = False
                    clInvoice.altShippingCostSpecified = False
                    clInvoice.giftCertAppliedSpecified = False
                    clInvoice.shippingTax1RateSpecified = False
                    clInvoice.shipIsResidentialSpecified = False
                    clInvoice.lastModifiedDateSpecified = False


                    ' The same is done for each item and ship group. A Nothing itemList or
                    ' shipGroupList throws here, and that failure ends the whole method.
                    For lCount As Integer = 0 To clInvoice.itemList.item.GetUpperBound(0)
                        clInvoice.itemList.item(lCount).quantityOnHandSpecified = False
                        clInvoice.itemList.item(lCount).quantityRemainingSpecified = False
                        clInvoice.itemList.item(lCount).costEstimateSpecified = False
                        clInvoice.itemList.item(lCount).costEstimateTypeSpecified = False
                    Next

                    For lCount As Integer = 0 To clInvoice.shipGroupList.shipGroup.GetUpperBound(0)
                        clInvoice.shipGroupList.shipGroup(lCount).handlingRateSpecified = False
                        clInvoice.shipGroupList.shipGroup(lCount).handlingTax2AmtSpecified = False
                        clInvoice.shipGroupList.shipGroup(lCount).isHandlingTaxableSpecified = False
                        clInvoice.shipGroupList.shipGroup(lCount).weightSpecified = False
                    Next


                    ' Casts the same record object again. The flag changes above remain on it
                    ' because it is the same object.
                    clInvoice = DirectCast(clRecord.record, Invoice)

                    objResults2 = New WriteResponse
                    ' The initialised invoice is sent with RunAdd and no retry loop, so a
                    ' transport exception ends the method.
                    objResults2 = NETSUITE_CONNECTION.RunAdd(clInvoice)

                    If objResults2.status.isSuccess = False Then
                        pwProgressWindow.Failed += 1
                        For Each err As com.netsuite.webservices.StatusDetail In objResults2.status.statusDetail
                            ptrLogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to save Invoice record, " & err.message, "Sale ID: " & lSale.internal_id)
                        Next

                    Else
                        pwProgressWindow.Succeeded += 1

                    End If

                End If

                ' Cancel is checked after each sale is handled, so the sale in progress always
                ' finishes before HALTED is returned.
                If bolGlobalCancel Then Return TransferStatus.HALTED

            Next

            pwProgressWindow.ProcessTaskProgress.Text = "Done"
            Application.DoEvents()


            ' -1 is returned even if some sales failed; the window counters and log are the only
            ' record of those failures.
            Return CType(-1, TransferStatus)

        Catch ex As Exception
            ptrLogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MAJOR, "Unhandled error converting sales orders to invoices", "")
            Return TransferStatus.FAILED
        End Try

    End Function

    ''' <summary>
    ''' Copies NetSuite orders from the outgoing saved search into the website through
    ''' AddNetsuiteOrderToWebsite. Returns FAILED if either list cannot be loaded, HALTED when the
    ''' search returns no orders or on cancel, FAILED when any order fails, and -1 otherwise.
    ''' </summary>
    Public Function RunReverseTransfer(ByRef pwProgressWindow As ProgressWindow, ByRef ptrLogErrors As clsErrorLogging) As TransferStatus

        Try

            Dim qrNetsuiteSales As List(Of GESale)

            pwProgressWindow.Reset()

            pwProgressWindow.ProcessName.Text = "Transfering Orders from Netsuite to Virtuemart"


            ' The outgoing search is separate from the incoming one used by RunFunction. It lists
            ' NetSuite orders to create or refresh on the website.
            Dim SearchCreditCardFailuresOnID As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.outgoing_saved_search_id

            Dim lRes As TransferStatus = -1

            Dim objDBNET As New clsMYSQLNetConnection
            objDBNET.BindDB(MYSQLDB)

            Dim objSale As New NetsuiteSale
            objSale._NetSuiteConnection = NETSUITE_CONNECTION

            DatabaseOrderRecord._ConnectedDatabase = MYSQLDB ' bind sales class to same databace as Transfer

            pwProgressWindow.ProcessTask.Text = "Loading order list from website, please wait"
            Application.DoEvents()
            ' Website orders that AddNetsuiteOrderToWebsite created are marked with ip_address
            ' 'Netsuite', and that is what this filter selects.
            Dim qrWebsiteSales As DataTable = DatabaseOrderRecord.GetDataRecords(" WHERE ip_address = 'Netsuite' ", "", True)

            If qrWebsiteSales Is Nothing Then
                ptrLogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MAJOR, "Unable to retrieve order list from website", "")
                Return TransferStatus.FAILED
            End If


            pwProgressWindow.ProcessTask.Text = "Loading order list from Netsuite, please wait"
            Application.DoEvents()

            ' Load sales from Netsuite
            Dim objSearch As New TransactionSearchAdvanced
            objSearch.savedSearchId = CStr(SearchCreditCardFailuresOnID)
            qrNetsuiteSales = objSale.getSalesFromSavedSearch(objSearch)

            ' A Nothing search result means the NetsuiteSale object logged errors. Each entry is
            ' copied into the caller's log before failing, and a copy that throws is skipped.
            If IsNothing(qrNetsuiteSales) Then

                For Each sErr As ErrorLogEntry In objSale.LogErrors.LogEntries
                    Try
                        clCommon.AddToArray(Of ErrorLogEntry)(ptrLogErrors.LogEntries, sErr)
                    Catch ex As Exception

                    End Try
                Next sErr

                Return TransferStatus.FAILED
            ElseIf qrNetsuiteSales.Count = 0 Then
                Return TransferStatus.HALTED
            End If


            Dim aryExists As New ArrayList


            ' A blank entry sits at index 0, as in RunFunction's list.
            aryExists.Insert(0, "")

            If Not IsNothing(qrNetsuiteSales) Then
                For Each sRow As DataRow In qrWebsiteSales.Rows
                    If bolGlobalCancel Then Return TransferStatus.FAILED
                    ' Builds a website order number for each row: the first letter of id_header in
                    ' upper case, then the row index padded to 7 digits. For example, header "web"
                    ' and index 42 give "W0000042". A cancel here returns FAILED rather than
                    ' HALTED.
                    aryExists.Add(UCase(Left(VALRALIA_OPTIONS.Accounting.Current.General.id_header, 1)) & Right("0000000" & sRow(DatabaseOrderRecord._INDEX_FIELD).ToString, 7))
                Next
            End If

            pwProgressWindow.ProcessTask.Text = pwProgressWindow.ProcessName.Text
            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                .Maximum = qrNetsuiteSales.Count
                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessName.Text & " (" & .Value & "/" & .Maximum & ")"
                Application.DoEvents()
            End With

            ' Every NetSuite order is sent. AddNetsuiteOrderToWebsite finds the website order by
            ' external_id, so both new and existing orders go through the same call.
            For Each clSale As GESale In qrNetsuiteSales

                ' The TransferStatus result is used as a Boolean, so any nonzero status counts as
                ' success, including the -1 that a clean transfer returns.
                If AddNetsuiteOrderToWebsite(clSale, ptrLogErrors) Then
                    pwProgressWindow.Succeeded += 1
                Else
                    pwProgressWindow.Failed += 1
                    lRes = TransferStatus.FAILED
                End If

                ' Cancel is checked after the current order is handled, so each order is either
                ' fully attempted or never started.
                If bolGlobalCancel Then Return TransferStatus.HALTED
                Application.DoEvents()

            Next

            pwProgressWindow.ProcessTaskProgress.Text = "Done"
            Application.DoEvents()


            Return lRes
        Catch ex As Exception

            ptrLogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MAJOR, "Unhandled Error", "")
            Return TransferStatus.FAILED

        End Try

    End Function

    ''' <summary>
    ''' Marks website orders cancelled in NetSuite with the cancelled status, then clears
    ''' custbody_modified on the NetSuite order. Returns HALTED when no search is configured, when
    ''' the search returns nothing, or on cancel. Returns FAILED when any order fails, and -1
    ''' otherwise.
    ''' </summary>
    Public Function RunUpdateCancelledSales(ByRef pwProgressWindow As ProgressWindow, ByRef ptrLogErrors As clsErrorLogging) As TransferStatus

        Try

            ' A saved-search id that Val reads as zero or less turns the step off before the
            ' progress window is touched.
            If Val(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.cancelled_orders_saved_search_id) <= 0 Then Return TransferStatus.HALTED

            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = "Updating Cancelled invoices in Website"
            Application.DoEvents()

            Dim lRes As TransferStatus = -1


            pwProgressWindow.ProcessTask.Text = "Loading Orders from Netsuite"
            Application.DoEvents()

            ' Load sales from Netsuite
            Dim objSalesOrderClass As New NetsuiteSale With {
                ._NetSuiteConnection = NETSUITE_CONNECTION
            }
            Dim objSearch As New TransactionSearchAdvanced With {
                .savedSearchId = CStr(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.cancelled_orders_saved_search_id.Value)
            }
            ' A Nothing result throws on Count below and is reported as FAILED by the catch block.
            Dim clCancelled As List(Of GESale) = objSalesOrderClass.getSalesFromSavedSearch(objSearch)
            Application.DoEvents()

            If clCancelled.Count = 0 Then
                Return TransferStatus.HALTED
            End If


            pwProgressWindow.ProcessTask.Text = pwProgressWindow.ProcessName.Text
            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                .Maximum = clCancelled.Count
                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessName.Text & " (" & .Value & "/" & .Maximum & ")"
                Application.DoEvents()
            End With


            ' A separate vm_order bound to MYSQLDB does the status writes, so the inherited
            ' DatabaseOrderRecord is left alone. clSearchParams is empty and is passed only
            ' because setStatus needs it.
            Dim clOrder As New vm_order(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}
            Dim clSearchParams As New GESaleParams

            For Each clSale As GESale In clCancelled

                ' Sales without an external id have no website order to update. They are skipped
                ' without touching any counter.
                If Not IsNothing(clSale.external_id) Then

                    ' The website id is the NetSuite external id with every occurrence of
                    ' id_header removed. For example, "WEB0000042" with header "WEB" gives
                    ' "0000042". The NetSuite internal id goes into external_id.
                    Dim clSaleStatus As New GEVMSale With {
                        .internal_id = clSale.external_id.Replace(CType(VALRALIA_OPTIONS.Accounting.Netsuite.GetGeneralOpts, clsApplicationOptions.AccountingOptions.AccountingOptionsGeneralOptions).id_header, ""),
                        .external_id = clSale.internal_id,
                        .sale_status = CType(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetSaleOpt, ShoppingCartOptionsSales).cancelled_status
                    }

                    ' The NetSuite flag is cleared only after the website write succeeds, so a
                    ' failed status write leaves the order modified in NetSuite. ResetModifiedFlag
                    ' also gets the document number so its log message can name the order.
                    If clOrder.setStatus(clSaleStatus, ptrLogErrors, clSearchParams) = False Then
                        lRes = TransferStatus.FAILED
                        pwProgressWindow.Failed += 1
                    ElseIf ResetModifiedFlag(clSale.internal_id, clSale.external_id, ptrLogErrors, clSale.document_number) = TransferStatus.FAILED Then
                        lRes = TransferStatus.FAILED
                        pwProgressWindow.Failed += 1
                    Else
                        pwProgressWindow.Succeeded += 1
                    End If
                End If

                ' Checked after each sale, so a cancel never interrupts the write pair for the
                ' sale in progress.
                If bolGlobalCancel Then Return (TransferStatus.HALTED)
                Application.DoEvents()
            Next

            Return lRes

        Catch ex As Exception
            ptrLogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MAJOR, "Unhandled error converting sales orders to invoices", "")
            Return TransferStatus.FAILED
        End Try

    End Function

    ''' <summary>
    ''' Sends a SalesOrder update carrying only the internal and external ids and custbody_modified
    ''' = False. Returns -1 on success and FAILED otherwise. sTransID is used only in the log
    ''' message.
    ''' </summary>
    Protected Function ResetModifiedFlag(sInternalID As String, sExternalID As String, ByRef ptrLogErrors As clsErrorLogging, sTransID As String) As TransferStatus

        Try

            Dim clSalesOrder As New SalesOrder()
            clSalesOrder.internalId = sInternalID
            clSalesOrder.externalId = sExternalID

            ' set up custom field 
            Dim clBooleanField As New BooleanCustomFieldRef()
            ' The field is referred to by script id, so no lookup of its internal id is needed
            ' first.
            clBooleanField.scriptId = "custbody_modified"
            clBooleanField.value = False
            clCommon.AddToArray(clSalesOrder.customFieldList, clBooleanField)

            System.Windows.Forms.Application.DoEvents()

            Dim objUpdateStatus As WriteResponse = Nothing
            Dim lretry As Integer = 0

            ' Up to four attempts, as in the email passes. When the retries run out, the error
            ' goes to the class's _LogErrors, while a rejected update further down goes to
            ' ptrLogErrors.
            Do
                Try
                    objUpdateStatus = NETSUITE_CONNECTION.RunUpdate(clSalesOrder)
                    Exit Do
                Catch ex2 As Exception
                    If lretry > 2 Or clNSErrorHandler.HandleNetsuiteError(ex2.Message) = clsNSErrorHandler.NetsuiteErrorHandling.NOT_HANDLED Then
                        _LogErrors.AddGenericError(ex2, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled Error", "")
                        Return TransferStatus.FAILED
                    End If
                    lretry += 1
                End Try
            Loop

            System.Windows.Forms.Application.DoEvents()


            ' Only the first status detail's message is logged, at CRITICAL level, because the
            ' website was already changed before this call.
            If objUpdateStatus.status.isSuccess = False Then
                ptrLogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.CRITICAL, "I transferred an order  (" & sTransID & ") to the website, but I wasn't able to update it's external id in Netsuite, " & objUpdateStatus.status.statusDetail(0).message, "Internal ID: " & sInternalID)
                Return TransferStatus.FAILED
            End If

            Return CType(-1, TransferStatus)


        Catch ex As Exception
            ' Unexpected exceptions return FAILED without any log entry, so the caller only sees
            ' the failure status.
            Return TransferStatus.FAILED
        End Try

    End Function


    ''' <summary>
    ''' Builds or refreshes the website order, its BT/ST addresses, lines and a history row from one
    ''' NetSuite sales order, then writes the website order number back to NetSuite. Address, line
    ''' or history failures set the result to FAILED but the method keeps going. A missing website
    ''' customer, an order id of 0, or a failed NetSuite write-back returns FAILED at once. A clean
    ''' run returns -1.
    ''' </summary>
    Protected Overridable Function AddNetsuiteOrderToWebsite(ByVal clOrder As GESale, ByRef ptrLogErrors As clsErrorLogging) As TransferStatus

        Try

            Dim bolReturnShipping As Boolean

            bolReturnShipping = False

            Dim RunCreditOnly As TransferStatus = -1

            Dim AccountID As Double = Val(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.income_account)
            Dim ShippingAsItem As Boolean = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.freight_as_item
            Dim ItemOrder As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.reorder_invoice_lines

            Dim DeliverInvoice As Integer = Val(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.invoice_invoice_delivery)
            Dim PaymentTerms As Integer = Val(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.payment_terms)
            Dim SalePerson As Integer = Val(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.salesperson)

            Dim TotalDiscount As Double = 0

            Dim PONumberField As String = CType(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetSaleOpt, ShoppingCartOptionsSales).po_field

            Dim CardHeader As String = CType(VALRALIA_OPTIONS.Accounting.Netsuite, clsApplicationOptions.AccountingOptions.AccountingOptionsBase).General.id_header


            Dim clWebsiteInvoice As New SalesOrder

            Dim objSale As New NetsuiteSale
            objSale._NetSuiteConnection = NETSUITE_CONNECTION

            ' Finds the full sales order by internal id. The enum value 0 is the operator for the
            ' multi-select match and is passed unchanged.
            Dim objSearch As New TransactionSearchBasic
            objSearch.internalId = New SearchMultiSelectField
            Dim clRef As New RecordRef
            clRef.internalId = clOrder.internal_id
            objSearch.internalId.searchValue = {clRef}
            objSearch.internalId.[operator] = CType(0, SearchMultiSelectFieldOperator)
            objSearch.internalId.operatorSpecified = True

            ' The full record is needed because the saved-search result does not hold line items,
            ' addresses or totals.
            Dim objsSale As SalesOrder = objSale.getOrder(objSearch, False)


            Dim objSaleCustomer As New NetsuiteCustomer
            objSaleCustomer._NetSuiteConnection = NETSUITE_CONNECTION

            Dim objCustomerSearch As New CustomerSearchBasic
            objCustomerSearch.internalId = New SearchMultiSelectField
            ' clRef is reused: after the order search has run, its internal id is switched to the
            ' order's customer for the customer search.
            clRef.internalId = objsSale.entity.internalId
            objCustomerSearch.internalId.searchValue = {clRef}
            objCustomerSearch.internalId.[operator] = CType(0, SearchMultiSelectFieldOperator)
            objCustomerSearch.internalId.operatorSpecified = True

            Dim objsSaleCustomer As Customer = objSaleCustomer.getCustomerBySearch(objCustomerSearch, False)

            ' The NetSuite customer's externalId is the only link to a website user. Without it,
            ' there is no user id to give the website order.
            If IsNothing(objsSaleCustomer.externalId) Then
                ptrLogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to transfer order, attached to a customer who isn't in the website yet.", "ID: " & clOrder.internal_id)
                Return TransferStatus.FAILED
            End If

            Dim objProduct As New vm_product(JOOMLA_TABLE_HEADER)
            objProduct._ConnectedDatabase = MYSQLDB

            Dim clVM2ShipmentMethod As New VM2_Shipment_Methods
            clVM2ShipmentMethod._ConnectedDatabase = MYSQLDB
            Dim clShippingMAP As New NetsuiteShippingMethod
            clShippingMAP._NetSuiteConnection = NETSUITE_CONNECTION


            Dim clNSPaymentMethod As New NetsuitePaymentMethod
            clNSPaymentMethod._NetSuiteConnection = NETSUITE_CONNECTION
            Dim clVM2PaymentMethod As New VM2_Payment_Methods
            clVM2PaymentMethod._ConnectedDatabase = MYSQLDB

            Dim clVM2Vendors As New VM2_Vendors
            clVM2Vendors._ConnectedDatabase = MYSQLDB


            Dim clVM2Order As New vm_order(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix)

            With clVM2Order
                ._ConnectedDatabase = MYSQLDB
                .external_id = clOrder.internal_id
                ' external_id holds the NetSuite internal id, so a nonzero result means this order
                ' was transferred before and will be updated, not created.
                .virtuemart_order_id = .GetIDByField(.external_id, "external_id")

                ' Only new orders take the user id from the customer. bolReturnShipping then marks
                ' the order as new, so the order number is set after it is first stored.
                If .virtuemart_order_id = 0 Then
                    ' The customer external id minus the id_header must be a number. For example,
                    ' "WEB0000123" with header "WEB" becomes 123. Text that CInt cannot convert
                    ' throws and fails the order.
                    .virtuemart_user_id = CInt(objsSaleCustomer.externalId.Replace(CType(VALRALIA_OPTIONS.Accounting.Netsuite.GetGeneralOpts, clsApplicationOptions.AccountingOptions.AccountingOptionsGeneralOptions).id_header, ""))
                    bolReturnShipping = True
                End If

                ' A user id of 0 becomes Nothing so that no user is linked.
                If .virtuemart_user_id = 0 Then .virtuemart_user_id = Nothing

                ' Timestamps are kept in GMT, which matches AddWebsiteOrderToNetsuite turning
                ' sale_date from GMT back to local time.
                .modified_on = ConvertToGMT(Now(), "GMT")
                .created_on = Nothing

                ' Creation data (date, source marker, vendor, language and currency) is set only
                ' for new orders. An existing order gets created_on Nothing instead.
                If .virtuemart_order_id = 0 Then
                    If IsDate(objsSale.createdDate) = True Then
                        .created_on = objsSale.createdDate
                    Else
                        .created_on = Now()
                    End If
                    .created_on = ConvertToGMT(.created_on, "GMT")
                    ' This marker is what RunReverseTransfer's website query filters on.
                    .ip_address = "Netsuite"
                    .virtuemart_vendor_id = 1
                    .order_language = "en-GB"
                    ' Order, payment and user currency all use the default vendor currency at rate
                    ' 1, so amounts are copied from NetSuite without conversion.
                    .order_currency = clVM2Vendors.getDefaultCurrencyID()
                    .payment_currency_id = CInt(.order_currency)
                    .payment_currency_rate = 1
                    .user_currency_id = CInt(.order_currency)
                    .user_currency_rate = 1
                Else
                    .created_on = Nothing
                End If

                ' The website status is set to transferred_status on every transfer, new or
                ' existing.
                .order_status = CType(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetSaleOpt, ShoppingCartOptionsSales).transferred_status
                .order_subtotal = objsSale.subTotal
                .order_total = objsSale.total
                .order_salesPrice = .order_total

                .order_pass = "p_" & clCommon.RandomString(8, True, True, True, False)
                .order_create_invoice_pass = clCommon.RandomString(8, True, True, True, False)

                .order_shipment = objsSale.shippingCost
                ' Shipping tax is the shipping cost times the NetSuite shipping tax rate, a
                ' percentage, rounded to 2 places. For example, 10.00 at 10 gives 1.00.
                .order_shipment_tax = FormatNumber(.order_shipment * (objsSale.shippingTax1Rate / 100), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

                ' Order tax leaves the shipping tax out. For example, a tax total of 5.50 with
                ' 1.00 shipping tax gives 4.50.
                .order_tax = objsSale.taxTotal - .order_shipment_tax

                .order_billTaxAmount = .order_tax
                .order_payment = 0
                .order_payment_tax = 0


                ' Lines whose rate contains "%" are percentage discounts. Their gross amounts are
                ' negative, so negating and adding them gives a positive total. For example, a
                ' line of -5.00 adds 5.00.
                For Each clItemLine As com.netsuite.webservices.SalesOrderItem In objsSale.itemList.item
                    If IsNothing(clItemLine.rate) = False Then
                        If clItemLine.rate.ToString.Contains("%") Then
                            TotalDiscount += (clItemLine.grossAmt * -1)
                            Dim strName As String = clItemLine.item.name
                        End If
                    End If
                Next

                ' When there is a discount, both branches store the same total as coupon_discount,
                ' whether the order is new or existing.
                If TotalDiscount > 0 Then
                    If bolReturnShipping = True Then
                        .coupon_discount = TotalDiscount
                    End If
                    .coupon_discount = TotalDiscount
                End If

                Try
                    ' The ship date becomes the delivery date when it is a valid date, and is
                    ' cleared otherwise. Any exception here is ignored.
                    If IsDate(objsSale.actualShipDate) = True Then
                        .delivery_date = objsSale.actualShipDate
                    Else
                        .delivery_date = Nothing
                    End If
                Catch ex As Exception

                End Try

                .customer_po_number = objsSale.otherRefNum

                ' The website shipment method is found by the NetSuite method's name, so the names
                ' must match on both sides.
                If IsNothing(objsSale.shipMethod) = False Then
                    'Get Virtuemart shipping method ID from Netsuite shipping method
                    .virtuemart_shipmentmethod_id = clVM2ShipmentMethod.getID(objsSale.shipMethod.name)
                End If

                ' The payment method is matched by name in the same way. The PaymentMethod record
                ' fetched first is not used in this method.
                If IsNothing(objsSale.paymentMethod) = False Then
                    ' need to identify payment method 
                    Dim objPaymentType As PaymentMethod = clNSPaymentMethod.getPaymentItem(objsSale.paymentMethod.internalId, "")
                    .virtuemart_paymentmethod_id = clVM2PaymentMethod.getID(CType(objsSale.paymentMethod, BaseRef).name)
                ElseIf InStr(objsSale.memo, "Website", CompareMethod.Binary) < 1 AndAlso IsNothing(objsSale.terms) = False AndAlso InStr(CType(objsSale.terms, BaseRef).name, "EOM", CompareMethod.Binary) > 0 Then
                    ' With no payment method, an order is set to "On Account" only when its memo
                    ' does not contain "Website" and its terms name contains "EOM". Both checks
                    ' are case-sensitive.
                    .virtuemart_paymentmethod_id = clVM2PaymentMethod.getID("On Account")

                End If

            End With


            With clVM2Order
                ' Store runs before the addresses and lines because they need virtuemart_order_id,
                ' which a new order gets only from this first store.
                If .Store(True, "", False) = True Then


                    ' A new order's number is the id_header followed by the order id padded to 7
                    ' digits. For example, header "W" and id 42 give "W0000042". It needs a second
                    ' Store because the id exists only after the first.
                    If bolReturnShipping = True Then
                        ' We need to set the ordernumber now!

                        .order_number = CType(VALRALIA_OPTIONS.Accounting.Netsuite.GetGeneralOpts, clsApplicationOptions.AccountingOptions.AccountingOptionsGeneralOptions).id_header & Right("000000" & .virtuemart_order_id, 7)


                        .Store(True, "", False)

                    End If


                    Dim clVM2UserInfo As New VM2_UserInfo
                    clVM2UserInfo._ConnectedDatabase = MYSQLDB

                    ' The user's billing record is loaded only when a user is linked. Its names
                    ' and company then take priority in the order's BT address.
                    If clVM2Order.virtuemart_user_id > 0 Then
                        Dim iID As Integer
                        iID = clVM2UserInfo.GetBillingAddressUserInfoID(CInt(clVM2Order.virtuemart_user_id))
                        If iID > 0 Then
                            clVM2UserInfo.Load(CStr(iID), "")
                        End If

                    End If

                    Dim clUserInfo As New VM2_OrderUserInfo
                    If IsNothing(objsSale.billingAddress) = False Then
                        ' We have a billing address

                        With clUserInfo
                            ._ConnectedDatabase = MYSQLDB
                            .virtuemart_order_id = clVM2Order.virtuemart_order_id
                            ' Looks up any existing BT row for this order, so a repeat transfer
                            ' updates that row rather than adding a second one.
                            .virtuemart_order_userinfo_id = .getID(.virtuemart_order_id, "BT")
                            If clVM2Order.virtuemart_user_id > 0 Then
                                .virtuemart_user_id = clVM2Order.virtuemart_user_id
                            End If
                            If .virtuemart_user_id = 0 Then .virtuemart_user_id = Nothing
                            .address_type = "BT"

                            ' For an existing BT row the company is the NetSuite customer name.
                            ' When the user's billing record was loaded, its company replaces this
                            ' a few lines down.
                            If .virtuemart_order_userinfo_id > 0 Then

                                .company = CType(objsSale.entity, BaseRef).name

                            End If

                            If clVM2UserInfo.virtuemart_userinfo_id > 0 Then
                                .address_type_name = clVM2UserInfo.address_type_name
                                .first_name = clVM2UserInfo.first_name
                                .last_name = clVM2UserInfo.last_name
                                .company = clVM2UserInfo.company
                                .user_info_id = clVM2UserInfo.virtuemart_userinfo_id

                            End If

                            .address_1 = objsSale.billingAddress.addr1
                            .address_2 = objsSale.billingAddress.addr2
                            .address_3 = objsSale.billingAddress.addr3
                            .city = objsSale.billingAddress.city
                            .zip = objsSale.billingAddress.zip
                            .phone_1 = objsSale.billingAddress.addrPhone
                            .email = objsSale.email

                            ' The address rows share the order's created_on. For an existing order
                            ' this is Nothing.
                            .created_on = clVM2Order.created_on

                            If .Store(True, "", False) = False Then
                                RunCreditOnly = TransferStatus.FAILED
                            End If
                        End With

                    Else
                        ' We don't have a billing address
                        ptrLogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "The user for order " & objsSale.tranId & " doesn't have a billing address.  User is incomplete", "")
                        ' A missing billing address is logged and marks the result FAILED. The
                        ' shipping address and lines are still written.
                        RunCreditOnly = TransferStatus.FAILED
                    End If

                    'shipping address
                    If IsNothing(objsSale.shippingAddress) = False Then
                        clUserInfo = New VM2_OrderUserInfo

                        With clUserInfo
                            ._ConnectedDatabase = MYSQLDB
                            .virtuemart_order_id = clVM2Order.virtuemart_order_id
                            ' The ST row is found the same way as BT, but always takes the company
                            ' from the NetSuite customer name and has no third address line.
                            .virtuemart_order_userinfo_id = .getID(.virtuemart_order_id, "ST")
                            .virtuemart_user_id = clVM2Order.virtuemart_user_id
                            .address_type = "ST"
                            .company = CType(objsSale.entity, BaseRef).name
                            .address_1 = objsSale.shippingAddress.addr1
                            .address_2 = objsSale.shippingAddress.addr2
                            .city = objsSale.shippingAddress.city
                            .zip = objsSale.shippingAddress.zip
                            .phone_1 = objsSale.shippingAddress.addrPhone
                            .email = objsSale.email

                            .created_on = clVM2Order.created_on

                            If .Store(True, "", False) = False Then
                                RunCreditOnly = TransferStatus.FAILED
                            End If
                        End With
                    End If

                    Dim clVM2OrderLine As New VM2_OrderLine
                    clVM2OrderLine._ConnectedDatabase = MYSQLDB
                    ' Runs on the order id before any line is stored. Every line is then written
                    ' from NetSuite, so this call must stay before the loop.
                    clVM2OrderLine.ResetLines(clVM2Order.virtuemart_order_id)


                    ' Process Order Line Items
                    For Each clOrderItem As com.netsuite.webservices.SalesOrderItem In objsSale.itemList.item


                        ' A line with no unit rate falls back to its amount. Only when both are
                        ' missing is the order marked FAILED, and that line is not written.
                        If IsNothing(clOrderItem.rate) Then
                            clOrderItem.rate = clOrderItem.amount
                        End If

                        If IsNothing(clOrderItem.rate) Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.CRITICAL, "This order had no Unit Price set on a line, and I couldn't work out the amount", "Order: " & clOrder.internal_id)
                            RunCreditOnly = TransferStatus.FAILED

                        ElseIf clOrderItem.rate.ToString.Contains("%") = False Then
                            ' Generic Item, probably shipping
                            Dim clVM2WebsiteOrder As New VM2_OrderLine
                            ' Only lines whose rate has no "%" are written. Percentage discount
                            ' lines were already added into coupon_discount above.
                            clVM2WebsiteOrder._ConnectedDatabase = MYSQLDB
                            clVM2WebsiteOrder.virtuemart_order_id = clVM2Order.virtuemart_order_id
                            clVM2WebsiteOrder.virtuemart_vendor_id = clVM2Order.virtuemart_vendor_id
                            clVM2WebsiteOrder.product_quantity = clOrderItem.quantity
                            clVM2WebsiteOrder.product_item_price = clOrderItem.rate

                            ' The price with tax is worked out per unit from the gross amount. For
                            ' example, a gross of 22.00 on 2 units gives 11.00.
                            clVM2WebsiteOrder.product_basePriceWithTax = clOrderItem.grossAmt / clVM2WebsiteOrder.product_quantity

                            clVM2WebsiteOrder.product_discountedPriceWithoutTax = clVM2WebsiteOrder.product_item_price
                            clVM2WebsiteOrder.product_priceWithoutTax = clVM2WebsiteOrder.product_item_price

                            clVM2WebsiteOrder.product_final_price = clVM2WebsiteOrder.product_basePriceWithTax
                            clVM2WebsiteOrder.product_subtotal_with_tax = clOrderItem.grossAmt


                            clVM2WebsiteOrder.order_status = clVM2Order.order_status
                            clVM2WebsiteOrder.order_item_currency = clVM2Order.order_currency
                            clVM2WebsiteOrder.created_on = clVM2Order.created_on
                            clVM2WebsiteOrder.modified_on = clVM2Order.modified_on

                            Try
                                clVM2WebsiteOrder.created_on = clVM2Order.created_on
                            Catch ex As Exception

                            End Try

                            clVM2WebsiteOrder.order_item_sku = clOrderItem.item.name
                            clVM2WebsiteOrder.order_item_name = clOrderItem.description

                            ' Per-unit tax is the gross unit price minus the net rate. For
                            ' example, 11.00 − 10.00 gives 1.00.
                            clVM2WebsiteOrder.product_tax = clVM2WebsiteOrder.product_basePriceWithTax - clVM2WebsiteOrder.product_priceWithoutTax

                            ' The website product is matched by the NetSuite item name used as the
                            ' SKU.
                            clVM2WebsiteOrder.virtuemart_product_id = objProduct.GetProductID(clVM2WebsiteOrder.order_item_sku, False)

                            If clVM2WebsiteOrder.Store(True, "", False) = False Then
                                RunCreditOnly = TransferStatus.FAILED
                            End If
                            clVM2WebsiteOrder = Nothing

                        End If
                    Next

                Else
                    ' When the first Store fails, no addresses or lines are written, but a history
                    ' row is still added below.
                    RunCreditOnly = TransferStatus.FAILED
                End If
            End With

            ' Each transfer adds one history row with the order's current status and the comment
            ' "Transfered from Netsuite".
            Dim clVM2OrderHistory As New VM2_OrderHistories
            clVM2OrderHistory._ConnectedDatabase = MYSQLDB
            clVM2OrderHistory.virtuemart_order_id = clVM2Order.virtuemart_order_id
            clVM2OrderHistory.order_status_code = clVM2Order.order_status
            clVM2OrderHistory.comments = "Transfered from Netsuite"
            clVM2OrderHistory.created_on = Now()
            clVM2OrderHistory.customer_notified = 0
            clVM2OrderHistory.published = 1

            If clVM2OrderHistory.Store(False, "", False) = False Then
                RunCreditOnly = TransferStatus.FAILED
            End If

            ' No website id means nothing can be written back to NetSuite, so the method stops
            ' here.
            If clVM2Order.virtuemart_order_id = 0 Then Return TransferStatus.FAILED

            Dim clWebsiteSale As New SalesOrder
            clWebsiteSale.internalId = objsSale.internalId
            ' An existing order was never loaded, so order_number is Nothing and is rebuilt in the
            ' same header-plus-7-digit form used for new orders.
            If IsNothing(clVM2Order.order_number) = True Then clVM2Order.order_number = CType(VALRALIA_OPTIONS.Accounting.Netsuite.GetGeneralOpts, clsApplicationOptions.AccountingOptions.AccountingOptionsGeneralOptions).id_header & Right("000000" & clVM2Order.virtuemart_order_id, 7)
            clWebsiteSale.externalId = clVM2Order.order_number

            Dim clField As New BooleanCustomFieldRef()
            clField.scriptId = "custbody_modified"
            clField.value = False
            ' Clearing custbody_modified in the same update as the external id lets NetSuite
            ' record, in one write, that this order was copied.
            clCommon.AddToArray(clWebsiteSale.customFieldList, clField)


            Dim clWebsiteSaleIdField As New StringCustomFieldRef()
            clWebsiteSaleIdField.scriptId = "custbody_website_id"
            clWebsiteSaleIdField.value = clWebsiteSale.externalId
            ' The website order number is stored both as externalId and in custbody_website_id.
            clCommon.AddToArray(clWebsiteSale.customFieldList, clWebsiteSaleIdField)

            System.Windows.Forms.Application.DoEvents()


            Dim objUpdateStatus As WriteResponse = Nothing
            Dim lretry As Integer = 0

            ' Up to four attempts through clNSErrorHandler, the same pattern used elsewhere in
            ' this class.
            Do
                Try
                    objUpdateStatus = NETSUITE_CONNECTION.RunUpdate(clWebsiteSale)
                    Exit Do
                Catch ex2 As Exception
                    If lretry > 2 Or clNSErrorHandler.HandleNetsuiteError(ex2.Message) = clsNSErrorHandler.NetsuiteErrorHandling.NOT_HANDLED Then
                        _LogErrors.AddGenericError(ex2, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled Error", "")
                        Return TransferStatus.FAILED
                    End If
                    lretry += 1
                End Try
            Loop

            System.Windows.Forms.Application.DoEvents()


            ' Logged as CRITICAL because the website already holds the order while NetSuite lacks
            ' the link back.
            If objUpdateStatus.status.isSuccess = False Then
                ptrLogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.CRITICAL, "I transferred an order  (" & objsSale.tranId & ") to the website, but I wasn't able to update it's external id in Netsuite, " & objUpdateStatus.status.statusDetail(0).message, "")
                Return TransferStatus.FAILED
            End If


            ' -1 when every website write succeeded, otherwise FAILED, even though the order
            ' itself was stored.
            Return RunCreditOnly


        Catch ex As Exception
            ptrLogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled Error", "")
            Return TransferStatus.FAILED
        End Try

    End Function


    ''' <summary>
    ''' Always returns False. Website orders reach NetSuite through AddWebsiteOrderToNetsuite, which
    ''' RunFunction calls directly.
    ''' </summary>
    Protected Overrides Function AddOrder(drDataRow As DataRow) As Boolean


        Return False

    End Function


    ''' <summary>
    ''' Builds a NetSuite SalesOrder from one website order and its lines, adding it, or updating it
    ''' when external_id already holds a NetSuite id. After a successful write it reads the order
    ''' back, stores its NetSuite id on the website order, and may add a customer deposit. Returns
    ''' True on success. Returns False after logging when the customer, lines, items, tax code,
    ''' order number, write or write-back fails.
    ''' </summary>
    Protected Function AddWebsiteOrderToNetsuite(clWebsiteSale As GESale) As Boolean

        Try
            Dim sGSTCODE As String = ""
            Dim PostToAccount1 As Boolean

            ' Item lookup, prices and tax codes are filled in only when income_account reads as 0.
            ' Otherwise each line gets just its description below.
            PostToAccount1 = (Val(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.income_account) = 0)

            Dim ShippingAsItem As Boolean = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.freight_as_item
            Dim ItemOrder As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.reorder_invoice_lines

            Dim DeliverInvoice As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.inv_delivery
            Dim PaymentTerms As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.payment_terms
            Dim SalePerson As Integer = Val(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.salesperson)
            Dim SalesType As Integer = Val(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.salestype)

            Dim iDepartmentId As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetGeneralOpts.ns_department
            Dim iClassId As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetGeneralOpts.ns_class


            Dim PONumberField As String = CType(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetSaleOpt, ShoppingCartOptionsSales).po_field
            Dim sShippingTaxCode As String = ""
            Dim sHeader As String = CType(VALRALIA_OPTIONS.Accounting.Netsuite, clsApplicationOptions.AccountingOptions.AccountingOptionsBase).General.id_header

            Dim bolNewItem As Boolean

            bolNewItem = False
            Dim clWebsiteInvoice As New SalesOrder


            Dim order_status As String = ""
            Dim clOrderLines As Object = New VM2_OrderLine

            Dim clVM2Order As New vm_order(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix)
            clVM2Order._ConnectedDatabase = MYSQLDB

            ' History comments are scanned oldest to newest. The result is used as the NetSuite
            ' source field later on.
            Dim qrOrderStatuses As DataTable = clVM2Order.getOrderHistory(clWebsiteSale.internal_id)

            If Not IsNothing(qrOrderStatuses) Then
                For Each objRow As DataRow In qrOrderStatuses.Rows
                    If objRow("comments").ToString.Trim.Length > 0 Then

                        ' IndexOf must be 0 or more, so a keyword anywhere in the comment,
                        ' including at the very start, matches. "Paid by PayPal" and "PAYPAL
                        ' payment" both become "Paypal". Each non-empty
                        ' comment overwrites the one before, so the last history row with a
                        ' comment decides the value.
                        If objRow("comments").ToString.ToUpper.Trim.IndexOf("PAYPAL") >= 0 Then
                            order_status = "Paypal"
                        ElseIf objRow("comments").ToString.ToUpper.Trim.IndexOf("ON ACCOUNT") >= 0 Then
                            order_status = "On Account"
                        ElseIf objRow("comments").ToString.ToUpper.Trim.IndexOf("DEPOSIT") >= 0 Then
                            order_status = "Bank Deposit"
                        Else
                            order_status = objRow("comments").ToString.Trim
                        End If

                    End If
                Next

            End If

            Dim qrTaxes As New DataTable
            ' A customer id of 0 is passed as a guest order, which lets getCustomerRecord use the
            ' cash customer under the cash options.
            Dim clWebsiteCustomer As Customer = getCustomerRecord(clWebsiteSale.customer_entity.internal_id, sHeader, clWebsiteSale.internal_id, (clWebsiteSale.customer_entity.internal_id = 0), "")

            If IsNothing(clWebsiteCustomer) = True Then
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to transfer invoice (" & sHeader & Right("0000000" & clWebsiteSale.internal_id.ToString, 7) & "), can't find card for customer " & clWebsiteSale.customer_entity.internal_id, ", Order ID: " & sHeader & Right("0000000" & clWebsiteSale.internal_id.ToString, 7) & ", VM User ID: " & clWebsiteSale.customer_entity.internal_id)
                Return False
            ElseIf IsNothing(clWebsiteCustomer.internalId) Then
                ' A customer object with no internalId is the empty placeholder that
                ' getCustomerRecord returns when a cash customer cannot be found. Hence this
                ' message names the cash customer id.
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to transfer invoice (" & sHeader & Right("0000000" & clWebsiteSale.internal_id.ToString, 7) & "), can't find card for cash customer (ID: " & CType(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts, clsApplicationOptions.AccountingOptions.AccountingOptionsSaleOptions).cash_customer_id & ")", "Order ID: " & sHeader & Right("0000000" & clWebsiteSale.internal_id.ToString, 7) & ", Customer ID: " & CType(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts, clsApplicationOptions.AccountingOptions.AccountingOptionsSaleOptions).cash_customer_id)
                Return False
            End If

            clOrderLines._ConnectedDatabase = MYSQLDB
            Dim sOrderBy As String = ""

            ' reorder_invoice_lines sorts lines by SKU (1), by price high to low (2) or low to
            ' high (3), or by name (4). Any other value leaves the database order.
            Select Case ItemOrder
                Case 1
                    sOrderBy = " ORDER BY order_item_sku "
                Case 2
                    sOrderBy = " ORDER BY product_final_price DESC "
                Case 3
                    sOrderBy = " ORDER BY product_final_price ASC "
                Case 4
                    sOrderBy = " ORDER BY order_item_name "
            End Select

            ' Only lines whose status is in getOrderStatuses are sent, so lines in other statuses
            ' never reach NetSuite.
            qrTaxes = DirectCast(clOrderLines.GetDataRecords("WHERE virtuemart_order_id = " & clWebsiteSale.internal_id & " AND order_status IN (" & clOrderLines.getOrderStatuses() & ") ", sOrderBy), DataTable)

            Dim sTaxes() As String = New String(5) {}

            ' An order with no qualifying lines is not sent at all.
            If qrTaxes.Rows.Count = 0 Then
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to retrieve any rows for order " & clWebsiteSale.internal_id.ToString, "")
                Return False
            End If

            Dim objNSSale As SalesOrder = clWebsiteInvoice


            ' A positive external_id is the NetSuite internal id from an earlier push, so setting
            ' it makes the write further down an update instead of an add.
            If Val(clWebsiteSale.external_id) > 0 Then
                objNSSale.internalId = clWebsiteSale.external_id
            End If

            ' Unless invoice_numbers is "C", the website number goes only into otherRefNum, no
            ' externalId is set, and the read-back below searches by internal id.
            If VALRALIA_OPTIONS.Accounting.Current.Sales.invoice_numbers <> "C" Then
                objNSSale.otherRefNum = sHeader & Right("0000000" & clWebsiteSale.internal_id, 7)
            Else


                If Not IsNothing(clWebsiteSale.document_number) Then
                    objNSSale.externalId = clWebsiteSale.document_number
                Else
                    objNSSale.externalId = sHeader & Right("0000000" & clWebsiteSale.internal_id.ToString, 7)
                End If

                ' The external id must be exactly 8 characters. Header "W" with id 123 gives
                ' "W0000123", which passes. Header "WEB" gives "WEB0000123", 10 characters, which
                ' goes to CorrectOrderNumber.
                If objNSSale.externalId.Length <> 8 Then

                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.CRITICAL, "An Invalid Invoice Number was detected and was corrected.", "Order Number:" & objNSSale.externalId & ", Order ID: " & clWebsiteSale.internal_id.ToString)

                    clVM2Order = New vm_order(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix)
                    clVM2Order._ConnectedDatabase = MYSQLDB

                    ' A new vm_order asks for a corrected number. If that still isn't 8
                    ' characters, the order is not sent.
                    objNSSale.externalId = clVM2Order.CorrectOrderNumber(clWebsiteSale.internal_id, New GESaleParams With {.Header = CType(VALRALIA_OPTIONS.Accounting.Netsuite.GetGeneralOpts, clsApplicationOptions.AccountingOptions.AccountingOptionsGeneralOptions).id_header})
                    If objNSSale.externalId.Trim.Length <> 8 Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Couldn't get new order number, aborting", "Order ID: " & clWebsiteSale.internal_id.ToString)
                        Return False
                    End If
                End If

                Dim clWebsiteSaleIdField As New StringCustomFieldRef()
                clWebsiteSaleIdField.scriptId = "custbody_website_id"
                clWebsiteSaleIdField.value = objNSSale.externalId
                clCommon.AddToArray(clWebsiteInvoice.customFieldList, clWebsiteSaleIdField)


                If Not IsNothing(clWebsiteSale.Coupon) Then

                    If Not IsNothing(clWebsiteSale.Coupon.Code) Then

                        If clWebsiteSale.Coupon.Code.Trim().Length > 0 Then
                            ' Only the text before the first "#" of the coupon code is kept. For
                            ' example, "ABC#12" becomes "ABC".
                            clCommon.AddToArray(clWebsiteInvoice.customFieldList, New com.netsuite.webservices.StringCustomFieldRef With {
                                .scriptId = "custbody_landera_claim_id",
                                .value = clWebsiteSale.Coupon.Code.Split("#")(0).Trim()
                                })
                        End If

                        If clWebsiteSale.Coupon.RebateAmount > 0 Then
                            clCommon.AddToArray(clWebsiteInvoice.customFieldList, New com.netsuite.webservices.StringCustomFieldRef With {
                                .scriptId = "custbody_landera_claim_amount",
                                .value = CStr(clWebsiteSale.Coupon.RebateAmount.Value)
                                })
                        End If
                    End If
                End If


                ' Only in the "C" branch does the customer PO number replace otherRefNum, as long
                ' as a PO field is configured.
                If PONumberField.Trim <> "" Then
                    Try
                        objNSSale.otherRefNum = clWebsiteSale.cust_po_number
                    Catch ex As Exception
                        _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.CRITICAL, "Unable to add Customer PO Number from field " & PONumberField, "")
                    End Try
                End If
            End If

            ' The stored sale date is in GMT. It is turned into local time, formatted as a MySQL
            ' date and parsed back, so the transaction date and the sales-effective date match.
            objNSSale.tranDate = Date.Parse(clCommon.MYSQLDate(CDate(ConvertToLocalTime(clWebsiteSale.sale_date, "GMT"))))
            objNSSale.tranDateSpecified = True
            objNSSale.salesEffectiveDate = objNSSale.tranDate
            objNSSale.salesEffectiveDateSpecified = True


            ' The salestype option number is cast straight to the order status enum.
            objNSSale.orderStatus = CType(SalesType, SalesOrderOrderStatus)
            objNSSale.orderStatusSpecified = True


            objNSSale.department = New RecordRef With {.internalId = iDepartmentId}


            If Not IsNothing(clWebsiteSale.sale_comment) AndAlso clWebsiteSale.sale_comment.Length > 0 AndAlso VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.sale_comment_field.Trim.Length > 0 Then
                Dim sCreditCardField As New StringCustomFieldRef
                sCreditCardField.scriptId = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.sale_comment_field
                sCreditCardField.value = clWebsiteSale.sale_comment
                Dim comment_field As StringCustomFieldRef = sCreditCardField
                clCommon.AddToArray(clWebsiteInvoice.customFieldList, comment_field)
            End If

            ' atl is sent only when it has a value and an atl field is configured. The comment and
            ' delivery-instructions fields also need non-empty text.
            If Not IsNothing(clWebsiteSale.atl) AndAlso VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.atl_field.Trim.Length > 0 Then
                Dim sCreditCardField As New BooleanCustomFieldRef
                sCreditCardField.scriptId = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.atl_field
                sCreditCardField.value = clWebsiteSale.atl
                Dim comment_field As BooleanCustomFieldRef = sCreditCardField
                clCommon.AddToArray(clWebsiteInvoice.customFieldList, comment_field)
            End If

            If Not IsNothing(clWebsiteSale.delivery_instructions) AndAlso clWebsiteSale.delivery_instructions.Length > 0 AndAlso VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.delivery_instructions_field.Trim.Length > 0 Then
                Dim sNoteField As New StringCustomFieldRef
                sNoteField.scriptId = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.delivery_instructions_field
                sNoteField.value = clWebsiteSale.delivery_instructions
                Dim comment_field As StringCustomFieldRef = sNoteField
                clCommon.AddToArray(clWebsiteInvoice.customFieldList, comment_field)
            End If

            objNSSale.[class] = New RecordRef With {.internalId = iClassId}
            objNSSale.entity = New RecordRef With {.internalId = clWebsiteCustomer.internalId}

            objNSSale.shippingAddress = New Address()
            With objNSSale.shippingAddress
                .addressee = clWebsiteSale.shipping_address.entity_name
                .addr1 = clWebsiteSale.shipping_address.address_line_1
                .addr2 = clWebsiteSale.shipping_address.address_line_2


                Try
                    If clWebsiteSale.shipping_address.building_name.Trim().Length > 0 Then
                        Dim sNoteField As New StringCustomFieldRef With {
                            .scriptId = "custrecord_building_name",
                            .value = clWebsiteSale.shipping_address.building_name
                        }
                        Dim comment_field As StringCustomFieldRef = sNoteField
                        clCommon.AddToArray(clWebsiteInvoice.shippingAddress.customFieldList, comment_field)
                    End If
                Catch ex As Exception

                End Try

                ' If only the second address line is filled in, move it to the first line
                If Not IsNothing(.addr2) AndAlso (.addr2.Trim.Length > 0 And .addr1.Trim.Length = 0) Then
                    .addr1 = .addr2
                    .addr2 = ""
                End If
                .city = clWebsiteSale.shipping_address.city_name
                .state = clWebsiteSale.shipping_address.state_name
                .zip = clWebsiteSale.shipping_address.post_code
                .attention = clWebsiteSale.shipping_address.attn_name

                ' For NON-LOCAL, the vendor country is fetched once and stored in the shared
                ' options, so later orders in the run reuse it without asking again.
                If VALRALIA_OPTIONS.Transfers.country_on_invoice = "NON-LOCAL" And VALRALIA_OPTIONS.Transfers.vendor_country = "" Then
                    VALRALIA_OPTIONS.Transfers.vendor_country = CStr(clOrderLines.GetVendorCountry())
                End If

                ' The country is set when the option is ALWAYS, or when the shipping country
                ' differs from the vendor country, ignoring case and outer spaces.
                If VALRALIA_OPTIONS.Transfers.country_on_invoice = "ALWAYS" Or _
                        VALRALIA_OPTIONS.Transfers.vendor_country.Trim.ToUpper <> clWebsiteSale.shipping_address.country_name.Trim.ToUpper Then
                    .country = getCountryID(clWebsiteSale.shipping_address.country_name)
                    .countrySpecified = True
                End If

            End With

            ' Get Deliver Setting 
            Select Case DeliverInvoice
                Case 0  ' DELIVER_PRINT
                    objNSSale.toBePrinted = True
                    objNSSale.toBePrintedSpecified = True
                Case 1  ' DELIVER_EMAIL
                    objNSSale.toBeEmailed = True
                    objNSSale.toBeEmailedSpecified = True
                Case 2  ' DELIVER_PRINTANDEMAIL
                    objNSSale.toBePrinted = True
                    objNSSale.toBePrintedSpecified = True
                    objNSSale.toBeEmailed = True
                    objNSSale.toBeEmailedSpecified = True
                Case 3  ' DELIVER_NONE
                    objNSSale.toBePrinted = False
                    objNSSale.toBePrintedSpecified = False
                    objNSSale.toBeEmailed = False
                    objNSSale.toBeEmailedSpecified = False

            End Select


            If SalePerson > 0 Then
                objNSSale.salesRep = New RecordRef
                objNSSale.salesRep.internalId = SalePerson
            End If

            If PaymentTerms > 0 Then
                objNSSale.terms = New RecordRef
                objNSSale.terms.internalId = PaymentTerms
            End If

            Dim clInvoiceItems As New SalesOrderItemList

            Dim dblTaxRate As Double
            Dim dblTaxTotal As Double = Val(clWebsiteSale.sale_tax)
            Dim dblExclusiveTotal As Double = Val(clWebsiteSale.sale_exclusive_total)
            Dim Discount As Double = Math.Abs(Val(clWebsiteSale.Coupon.DiscountAmount))
            ' The tax rate is tax divided by the pre-discount net total, rounded to 2 places. For
            ' example, tax 11.00, net 100.00 and discount 10.00 give 11/110 = 0.10. Each line,
            ' shipping and the coupon line use this same rate.
            dblTaxRate = Math.Round(dblTaxTotal / (dblExclusiveTotal + Discount), 2)

            Dim clItemLine As New SerializedNetsuiteItem
            clItemLine._NetSuiteConnection = NETSUITE_CONNECTION


            objNSSale.itemList = New SalesOrderItemList

            Dim clNetsuiteTaxCode As SalesTaxItem

            Dim clOrderItem() As SalesOrderItem = Nothing

            For Each objRow2 As DataRow In qrTaxes.Rows

                bolNewItem = False

                Dim clNewItem As New SalesOrderItem

                ' When PostToAccount1 is False, no NetSuite item, quantity or price is set on the
                ' line.
                If PostToAccount1 Then

                    If objRow2("order_item_sku").ToString <> "" Then

                        Dim objItemSalesSearch As New ItemSearchBasic With {
                            .itemId = New SearchStringField With {.searchValue = objRow2("order_item_sku").ToString.Trim, .[operator] = CType(5, SearchStringFieldOperator), .operatorSpecified = True}
                        }

                        ' The NetSuite item is found by the SKU. The operator enum value 5 is
                        ' passed as is. An unknown SKU stops the whole order.
                        Dim objItem As Object = clItemLine.getItemBySearch(objItemSalesSearch)

                        If IsNothing(objItem) Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable To import sale " & clWebsiteSale.internal_id.ToString & ", Can't find item " & objItemSalesSearch.itemId.searchValue & " in Netsuite.", "")
                            Return False
                        End If


                        clNewItem.item = New RecordRef
                        clNewItem.item.internalId = objItem.internalId

                        clNewItem.quantity = CDbl(objRow2("product_quantity").ToString)
                        clNewItem.quantitySpecified = True

                        ' Send committed quantity
                        clNewItem.quantityCommitted = clNewItem.quantity
                        clNewItem.quantityCommittedSpecified = True


                        ' The price level ref (type enum 136, internal id −1) is set on every
                        ' line, so the rate sent below applies instead of a price-level amount.
                        clNewItem.price = New RecordRef With {.type = CType(136, RecordType), .typeSpecified = True, .internalId = -1}

                        Try
                            ' TriState.False turns off digit grouping, so 1234.5 becomes "1234.50"
                            ' rather than "1,234.50" before the string is turned back into a
                            ' number.
                            clNewItem.vsoePrice = FormatNumber(Val(objRow2("product_discountedPriceWithoutTax").ToString), 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            clNewItem.vsoePriceSpecified = True
                            clNewItem.rate = FormatNumber(Val(objRow2("product_discountedPriceWithoutTax").ToString), 2, TriState.UseDefault, TriState.UseDefault, TriState.False)

                            ' Amounts use the discounted net unit price times quantity. For
                            ' example, 10.00 × 3 gives 30.00, tax 1.00 × 3 gives 3.00, and gross
                            ' is 33.00.
                            clNewItem.amount = FormatNumber(Val(objRow2("product_discountedPriceWithoutTax").ToString) * clNewItem.quantity, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            clNewItem.amountSpecified = True

                            clNewItem.taxAmount = FormatNumber(Val(objRow2("product_tax").ToString) * clNewItem.quantity, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                            clNewItem.taxAmountSpecified = True

                            clNewItem.grossAmt = clNewItem.amount + clNewItem.taxAmount
                            clNewItem.grossAmtSpecified = True

                        Catch ex As Exception
                            ' If a column is missing or won't convert, only the item price and
                            ' amount are set, with no tax amount.
                            clNewItem.vsoePrice = FormatNumber(Val(objRow2("product_item_price").ToString), 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            clNewItem.amount = clNewItem.vsoePrice * clNewItem.quantity
                            clNewItem.amountSpecified = True
                        End Try

                        ' A negative order-level rate is replaced by this line's tax divided by
                        ' its amount. A divide that throws is ignored.
                        If dblTaxRate < 0 Then
                            Try
                                dblTaxRate = Math.Round((clNewItem.taxAmount / clNewItem.amount), 2)
                            Catch ex As Exception

                            End Try
                        End If

                        ' The first tax code found also becomes the header taxItem. Later lines
                        ' leave the header as it is.
                        clNetsuiteTaxCode = getSalesTaxCodeByRate(dblTaxRate, NETSUITE_CONNECTION)


                        If IsNothing(clNetsuiteTaxCode) = False Then

                            clNewItem.taxCode = New RecordRef
                            clNewItem.taxCode.internalId = clNetsuiteTaxCode.internalId

                            If IsNothing(objNSSale.taxItem) Then
                                objNSSale.taxItem = New RecordRef
                                objNSSale.taxItem.internalId = clNetsuiteTaxCode.internalId
                            End If

                        End If


                    Else
                        ' A line with an empty SKU is flagged and not added to the order.
                        bolNewItem = True

                    End If

                End If

                ' sGSTCODE carries the last non-empty tax code forward to lines whose tax code id
                ' is blank.
                If IsNothing(clNewItem.taxCode) = False Then
                    If clNewItem.taxCode.internalId = "" Then
                        clNewItem.taxCode.internalId = sGSTCODE
                    Else
                        sGSTCODE = clNewItem.taxCode.internalId
                    End If
                End If

                clNewItem.description = objRow2("order_item_name").ToString

                If bolNewItem = False Then

                    ' Lines with product attributes go through SplitOrderItemByAttributes, which
                    ' appends the main line and its extra items. A failure there stops the whole
                    ' order.
                    If objRow2("product_attribute").ToString <> "" Then
                        If SplitOrderItemByAttributes(clOrderItem, clNewItem, objRow2, CInt(clWebsiteSale.customer_entity.internal_id), dblTaxRate) = False Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "I was unable to add the warrenty item for the item " & objRow2("order_item_sku").ToString, "")
                            Return False
                        End If
                    Else
                        modTransfer.AddToArray(Of SalesOrderItem)(clOrderItem, clNewItem)
                    End If
                End If

            Next


            objNSSale.shippingTaxCode = New RecordRef
            ' Shipping is sent only when the net freight is above zero. It uses the same
            ' order-level tax rate as the lines.
            If Val(clWebsiteSale.freight_exclusive_amount) > 0 Then


                objNSSale.shippingCost = Val(clWebsiteSale.freight_exclusive_amount)
                objNSSale.shippingCostSpecified = True

                clNetsuiteTaxCode = getSalesTaxCodeByRate(dblTaxRate, NETSUITE_CONNECTION)

                If Not IsNothing(clNetsuiteTaxCode) Then
                    objNSSale.shippingTaxCode.internalId = clNetsuiteTaxCode.internalId
                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "The Sale  " & clWebsiteSale.internal_id.ToString & " has a tax rate that didn't match any tax items in Netsuite", "Website Order ID: " & clWebsiteSale.internal_id)
                    Return False
                End If


                If objNSSale.shippingTaxCode.internalId = "" Then objNSSale.shippingTaxCode.internalId = sShippingTaxCode

            End If


            ' Add the coupon discount as its own line
            If Math.Abs(Val(clWebsiteSale.Coupon.DiscountAmount)) > 0 Then
                Dim clDiscount As New SalesOrderItem

                With clDiscount
                    ' coupon_item_id must be set. .Value throws otherwise, and the outer catch
                    ' then returns False.
                    .item = New RecordRef With {.internalId = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.coupon_item_id.Value}
                    .quantity = 1
                    .quantitySpecified = True

                    .price = New RecordRef With {.type = CType(136, RecordType), .typeSpecified = True, .internalId = -1}
                    ' The discount is tax-inclusive: tax = discount/(1+rate)×rate. For example,
                    ' 11.00 at 0.10 gives tax 1.00, amount 10.00 and gross 11.00. The sign of
                    ' DiscountAmount carries through, so −11.00 gives −1.00 and −10.00.
                    .taxAmount = FormatNumber(Val(clWebsiteSale.Coupon.DiscountAmount) / (1 + dblTaxRate) * dblTaxRate, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    .taxAmountSpecified = True

                    .amount = FormatNumber(Val(clWebsiteSale.Coupon.DiscountAmount - .taxAmount) * clDiscount.quantity, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    .amountSpecified = True

                    .vsoePrice = FormatNumber(Val(.amount / clDiscount.quantity), 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    .vsoePriceSpecified = True

                    .rate = FormatNumber(Val(.vsoePrice), 2, TriState.UseDefault, TriState.UseDefault, TriState.False)

                    clNetsuiteTaxCode = getSalesTaxCodeByRate(dblTaxRate, NETSUITE_CONNECTION)

                    If IsNothing(clNetsuiteTaxCode) = False Then

                        clDiscount.taxCode = New RecordRef
                        clDiscount.taxCode.internalId = clNetsuiteTaxCode.internalId

                        If IsNothing(objNSSale.taxItem) Then
                            objNSSale.taxItem = New RecordRef
                            objNSSale.taxItem.internalId = clNetsuiteTaxCode.internalId
                        End If

                    End If

                    .grossAmt = clDiscount.amount + clDiscount.taxAmount
                    .grossAmtSpecified = True

                    clNetsuiteTaxCode = getSalesTaxCodeByRate(dblTaxRate, NETSUITE_CONNECTION)

                    If IsNothing(clNetsuiteTaxCode) = False Then

                        clDiscount.taxCode = New RecordRef
                        clDiscount.taxCode.internalId = clNetsuiteTaxCode.internalId

                        If IsNothing(objNSSale.taxItem) Then
                            objNSSale.taxItem = New RecordRef
                            objNSSale.taxItem.internalId = clNetsuiteTaxCode.internalId
                        End If

                    End If

                End With

                modTransfer.AddToArray(Of SalesOrderItem)(clOrderItem, clDiscount)


            End If


            ' The header item list is only replaced here, after all product, attribute and
            ' discount lines have been collected.
            objNSSale.itemList.item = clOrderItem


            objNSSale.source = "Website Sale"

            'Add empty terms 
            If IsNothing(objNSSale.terms) Then objNSSale.terms = New RecordRef

            ' The ship method is the website shipping method's stored NetSuite id.
            objNSSale.shipMethod = New RecordRef With {.internalId = clWebsiteSale.shipping_method_external_id}

            objNSSale.memo = "Website Sale; " & GetCardName(clWebsiteSale.customer_entity.company_name, clWebsiteSale.customer_entity.first_name, clWebsiteSale.customer_entity.last_name)

            ' The source set a few lines up is replaced by the payment label taken from the order
            ' history comments, which may be empty.
            Try
                objNSSale.source = order_status
            Catch ex As Exception

            End Try

            Dim bolExists As Boolean
            bolExists = False

            Dim objWriteResponse As WriteResponse

            ' An order with no internal id is added. Otherwise it is updated without lines or
            ' source, so an update changes only the header fields.
            If IsNothing(clWebsiteInvoice.internalId) Then
                objWriteResponse = NETSUITE_CONNECTION.RunAdd(clWebsiteInvoice)
            Else
                bolExists = True
                clWebsiteInvoice.source = Nothing ' scrap source for updates
                clWebsiteInvoice.itemList = Nothing

                objWriteResponse = NETSUITE_CONNECTION.RunUpdate(clWebsiteInvoice)
            End If

            If objWriteResponse.status.isSuccess = True Then

                Dim clVM2Orders As New vm_order(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix)
                clVM2Orders._ConnectedDatabase = MYSQLDB

                Dim clNetsuiteSale As New NetsuiteSale
                clNetsuiteSale._NetSuiteConnection = NETSUITE_CONNECTION

                ' The order just written is read back to get its NetSuite internal id: by external
                ' id when the "C" invoice-number branch above assigned one, otherwise by the
                ' internal id returned in the write response.
                Dim objSearch As New TransactionSearchBasic
                Dim clRef As New RecordRef
                If IsNothing(clWebsiteInvoice.externalId) Then
                    clRef.internalId = CType(objWriteResponse.baseRef, RecordRef).internalId
                    objSearch.internalId = New SearchMultiSelectField
                    objSearch.internalId.[operator] = CType(0, SearchMultiSelectFieldOperator)
                    objSearch.internalId.operatorSpecified = True
                    objSearch.internalId.searchValue = {clRef}
                Else
                    objSearch.externalId = New SearchMultiSelectField
                    objSearch.externalId.[operator] = CType(0, SearchMultiSelectFieldOperator)
                    objSearch.externalId.operatorSpecified = True
                    clRef.externalId = clWebsiteInvoice.externalId
                    objSearch.externalId.searchValue = {clRef}
                End If

                ' The NetSuite id read back here is saved on the website order. The payment is
                ' added only after that save succeeds.
                Dim objsSale As SalesOrder = clNetsuiteSale.getOrder(objSearch, False)


                ' attach external id to tables here
                If clVM2Orders.setExternalID(CInt(Val(clWebsiteSale.internal_id.ToString)), CInt(objsSale.internalId)) = True Then
                    ' Once the website record is updated, add payment record  & apply pending payment to sale order
                    If Not IsNothing(clWebsiteSale.payment) Then

                        If IsDBNull(clWebsiteSale.payment.payment_method_external_id) = False Then
                            ' A deposit is added only when import_payments is on, the payment
                            ' method's NetSuite id is positive and the order is new. Orders that
                            ' already existed never get a deposit.
                            If (CType(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts, clsApplicationOptions.AccountingOptions.AccountingOptionsSaleOptions).import_payments And CBool(clWebsiteSale.payment.payment_method_external_id > 0) And CBool(bolExists = False)) <> 0 Then
                                If ImportPaymentToNetsuite(objsSale, clWebsiteSale.payment) = True Then
                                    Return True
                                Else
                                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.CRITICAL, "The Sale  " & clWebsiteSale.internal_id.ToString & " was added to Netsuite, but I didn't manage to add the payment", "Website Order ID: " & clWebsiteSale.internal_id)
                                    Return False
                                End If
                            End If
                            Return True
                        End If
                    End If

                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.CRITICAL, "The Sale  " & clWebsiteSale.internal_id.ToString & " was added to Netsuite, but I didn't manage to update the external id in the website", "Website Order ID: " & clWebsiteSale.internal_id)
                    Return False
                End If

                ' Reached when the order has no payment record or its method id is DBNull. The
                ' order still counts as transferred.
                Return True
            Else
                Dim msg As String = ""

                ' Each status detail adds one line with its numeric code and message, and all
                ' lines go into a single log entry.
                For Each res As StatusDetail In objWriteResponse.status.statusDetail
                    msg &= "Sale: " & clWebsiteSale.internal_id.ToString & " (" & CInt(res.code) & ") - " & res.message & vbCrLf
                Next

                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, msg, "Website Order ID: " & clWebsiteSale.internal_id)
                Return False
            End If

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled error", "Website Order ID: " & clWebsiteSale.internal_id)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Adds a CustomerDeposit for the full order total, linked to the sales order and dated on the
    ''' same day. Returns True when the add succeeds, and False after a retry runs out or on an
    ''' unexpected exception.
    ''' </summary>
    Protected Overridable Function ImportPaymentToNetsuite(clCompleteOrder As SalesOrder, clPayment As GEPayment) As Boolean

        Try

            Dim bImportPayments As Boolean = CType(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts, clsApplicationOptions.AccountingOptions.AccountingOptionsSaleOptions).import_payments

            Dim clPaymentMEthodSearch As New NetsuitePaymentMethod
            clPaymentMEthodSearch._NetSuiteConnection = NETSUITE_CONNECTION

            Dim clPaymentMethod As PaymentMethod = clPaymentMEthodSearch.getPaymentItem(clPayment.payment_method_external_id, "")
            Dim objsCustomerDeposit As New CustomerDeposit


            ' Payment Exists, process
            'Import deposit
            With objsCustomerDeposit
                ' The deposit is for the NetSuite order total, not the website payment amount.
                .payment = clCompleteOrder.total
                .paymentSpecified = True
                If IsNothing(clPayment.external_id) = False Then
                    .externalId = clPayment.external_id
                End If
                .tranDate = clCompleteOrder.tranDate
                .tranDateSpecified = True

                ' Payment methods set to undeposited funds post there. Otherwise the deposit goes
                ' to the method's own account, with record type enum 0.
                If clPaymentMethod.undepFunds Then
                    .undepFunds = True
                    .undepFundsSpecified = True
                Else
                    .undepFunds = False
                    .undepFundsSpecified = True
                    .account = New RecordRef
                    .account.internalId = clPaymentMethod.account.internalId
                    .account.type = CType(0, RecordType)
                    .account.typeSpecified = True
                End If

                .salesOrder = New RecordRef
                .salesOrder.internalId = clCompleteOrder.internalId

                .memo = "Website Payment Received"

            End With

            Dim objWriteResponse As WriteResponse = Nothing

            Dim counter As Integer = 0

            ' Up to four attempts. A transport error that clNSErrorHandler does not handle stops
            ' at once with False.
            Do
                Try
                    objWriteResponse = NETSUITE_CONNECTION.RunAdd(objsCustomerDeposit)
                    If objWriteResponse.status.isSuccess = True Then
                        Return True
                    Else
                        For Each res As StatusDetail In objWriteResponse.status.statusDetail
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to save payment, " & res.message, "Sale ID: " & clCompleteOrder.internalId)
                        Next
                    End If

                    Exit Do
                Catch ex2 As Exception
                    If counter > 2 Or clNSErrorHandler.HandleNetsuiteError(ex2.Message) = clsNSErrorHandler.NetsuiteErrorHandling.NOT_HANDLED Then
                        _LogErrors.AddGenericError(ex2, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled Error", "")
                        Return False
                    End If
                    counter += 1
                End Try
            Loop

            Return True



        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled error", "Website Order ID: " & clCompleteOrder.externalId)
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Finds the NetSuite customer for a website user. It tries the user's stored NetSuite id
    ''' first, then an external id chosen by the cash-customer option. Returns the customer, an
    ''' empty Customer when a cash customer is not found, or Nothing when nothing matches, on the
    ''' generate option, or on any error.
    ''' </summary>
    Public Overridable Function getCustomerRecord(sCardIdentification As String, sHeader As String, sOrderID As String, bGuest As Boolean, Optional sCustomerID As String = "") As Customer

        Try
            ' If this is not the cash customer, use the website user id to ID the customer

            Dim CurrentUser As Integer = 0
            Try
                Dim objVM2User As New vm_user(JOOMLA_TABLE_HEADER)
                objVM2User._ConnectedDatabase = MYSQLDB
                ' A missing user table or row is ignored, leaving CurrentUser at 0 so the
                ' external-id search is used.
                objVM2User.Load(Val(sCardIdentification), Nothing)

                If IsNothing(objVM2User.ns_cust_external_id) = False Then
                    CurrentUser = CInt(objVM2User.ns_cust_external_id)
                End If
            Catch ex As Exception
                ' Issues reading user table - probably following new install and no usertable
            End Try

            ' Then generate a card reference if all that fails 
            ' for now we will use the user ID from the user table
            Try
                ' The card id is padded to 8 characters. For example, header "W" with id "123"
                ' gives "W0000123", and header "WEB" gives "WEB00123". A header over 8 characters
                ' makes Right throw, which is ignored, and the raw id is kept.
                sCardIdentification = sHeader & Right("0000000" & sCardIdentification, 8 - Len(sHeader))
                If sCustomerID.Trim.Length > 0 Then sCardIdentification = sCustomerID
            Catch ex As Exception

            End Try

            ' Cash customer handling option
            Dim Cashcustomer As Integer = Val(VALRALIA_OPTIONS.Accounting.Current.Sales.cash_customer)
            Dim clCustomer As New NetsuiteCustomer
            clCustomer._NetSuiteConnection = NETSUITE_CONNECTION
            Dim sCashCustomerID As String

            Dim bCashCustomer As Boolean = False
            ' Get Cash Customer's ID (if we have one)
            sCashCustomerID = VALRALIA_OPTIONS.Accounting.Current.Sales.cash_customer_id.Trim

            Dim objsCustomer As Customer
            Dim SearchID As New CustomerSearchBasic


            ' A stored NetSuite internal id always wins over the cash-customer rules.
            If CurrentUser > 0 Then

                SearchID.internalId = New SearchMultiSelectField With {
                            .[operator] = CType(0, SearchMultiSelectFieldOperator),
                            .operatorSpecified = True,
                            .searchValue = {New RecordRef With {.internalId = CurrentUser}}
                        }

            Else
                ' search by external ID
                Dim objRecordRef As New RecordRef

                SearchID.externalId = New SearchMultiSelectField
                SearchID.externalId.[operator] = CType(0, SearchMultiSelectFieldOperator)
                SearchID.externalId.operatorSpecified = True


                ' Cash option 1 always uses the cash customer, 2 does so only for guests, and 0
                ' and 3 use the card id. Any other value leaves the external id unset.
                Select Case Cashcustomer

                    Case 1  ' CASH_USE_SETTING 
                        objRecordRef.externalId = sCashCustomerID
                        bCashCustomer = True

                    Case 2  ' CASH_USE_ORDER
                        If bGuest = True Then
                            objRecordRef.externalId = sCashCustomerID
                            bCashCustomer = True
                        Else
                            objRecordRef.externalId = sCardIdentification
                        End If

                    Case 0  ' NO_CASH_IMPORT

                        objRecordRef.externalId = sCardIdentification


                    Case 3 ' NOT_IN_NETSUITE_IMPORT

                        objRecordRef.externalId = sCardIdentification
                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MAJOR, "Sorry, not in Netsuite is not an option for Netsuite at the moment, using direct match (" & sCardIdentification & ")", "")

                    Case 4  ' GENERATE_RECORD

                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MAJOR, "Sorry, generate is not an option for Netsuite (" & sCardIdentification & ")", "")
                        ' Option 4 logs and returns Nothing, so the caller reports that no
                        ' customer card was found.
                        Return (Nothing)

                End Select

                SearchID.externalId.searchValue = {objRecordRef}

            End If


            objsCustomer = clCustomer.getCustomerBySearch(SearchID, False)

            ' When a cash customer is not found, an empty Customer comes back instead of Nothing.
            ' AddWebsiteOrderToNetsuite tells the two apart by the missing internalId.
            If objsCustomer Is Nothing Then

                If bCashCustomer = True Then

                    Dim objCustomer2 As New Customer

                    Return objCustomer2

                Else

                    Return Nothing

                End If
            End If

            Return objsCustomer

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MAJOR, "Unhandled Error", "")
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Returns an empty string on both paths.
    ''' </summary>
    Protected Function getNetsuiteTermsID(drDataRow As DataRow) As String
        Try

            Return ""

        Catch ex As Exception
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Creates a customer card for one website order from its order row. The card is stored in
    ''' MYOBDB and its record id is returned. Returns 0 when the order row is missing, the card
    ''' can't be built or stored, or any error occurs.
    ''' </summary>
    Protected Overrides Function GenerateCashCustomer(sOrderID As String) As Integer

        Try

            ' The query aliases the order table as Sale. Val turns non-numeric text into 0, which
            ' matches no order.
            Dim clVM2Order As DataTable = (New vm_order(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix) With {._ConnectedDatabase = MYSQLDB}).GetDataRecords(" WHERE Sale.virtuemart_order_id = " & Val(sOrderID) & " ", "", True)

            If clVM2Order.Rows.Count < 1 Then
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled Error generating card, couldn't find the address in Virtuemart (" & Val(sOrderID) & ")", "")
                Return (0)
            End If

            ' create the cash CARD!
            Dim MyobCustomerCard As New Tables.CYMELIA.BaseCustomerCard("MYOB.Customers", "CardRecordID", "Myob.Import_Customer_Cards")
            Dim oDataRow As DataRow = clVM2Order.Rows(0)
            Dim objTransferCustomers As New clsVM_to_NS_TransferCustomers()
            With MyobCustomerCard

                ._ConnectedDatabase = MYOBDB
                objTransferCustomers.MYOBDB = MYOBDB
                ' Extract Card from the datarow: 

                If objTransferCustomers.LoadCardFromRow(oDataRow, MyobCustomerCard, True) = False Then
                    Return (0)
                End If

                ' Create the new card 
                .CardID = "CASH_" & Right("0000000" & Val(sOrderID), 8)
                ' The card id is "CASH_" plus the order id padded to 8 digits. For example, order
                ' 42 gives "CASH_00000042".
                If .Store(True, "", False) = False Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Store of card " & .CardID & " Failed ", "")
                    Return (0)
                End If

                ' The new card's record id is found by looking up its CardID.
                Return (.GetRecordIDFromCustID(.CardID, .CardID))

            End With


        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unhandled Error generating card, couldn't find the order details in Virtuemart (" & Val(sOrderID) & ")", "")
            Return (0)
        End Try
    End Function

    ''' <summary>
    ''' Holds the four colon-separated values of one product attribute entry. ParseParams fills them
    ''' in, and SplitOrderItemByAttributes uses only customsforall_id.
    ''' </summary>
    Protected Class VirutemartSaleItemAttributes

        Public id, unknown_field As Double
        Public customfieldtype As String
        Public customsforall_id As Double


        ''' <summary>
        ''' Clears all four fields, strips braces and double quotes, and splits on ":". For example,
        ''' {"12":"0":"customsforall":"7"} gives 12, 0, customsforall and 7.
        ''' </summary>
        Public Function ParseParams(sAttribute As String) As Boolean

            Try
                id = 0
                unknown_field = 0
                customfieldtype = ""
                customsforall_id = 0

                ' Fewer than four parts, or a non-numeric value in a numeric field, throws and
                ' returns False. Fields already assigned keep their new values.
                sAttribute = sAttribute.Replace("{", "").Replace("}", "").Replace("""", "")
                Dim sParams() As String = sAttribute.Split(":")
                id = sParams(0)
                unknown_field = sParams(1)
                customfieldtype = sParams(2)
                customsforall_id = sParams(3)

                Return True

            Catch ex As Exception
                Return False
            End Try

        End Function

    End Class


    ''' <summary>
    ''' Adds the main line, then one line for each paid attribute value, such as a warranty. The
    ''' attribute prices are taken off the main line so the combined total stays the same. Returns
    ''' False when an attribute value has no label, its NetSuite item can't be found, or any error
    ''' occurs.
    ''' </summary>
    Protected Function SplitOrderItemByAttributes(ByRef clItemList() As SalesOrderItem, CurrentItemLine As SalesOrderItem, drDataRow As DataRow, VirtuemartUserID As Integer, dblRate As Double) As Boolean

        Try

            Dim clSeralisedItemLine As New SerializedNetsuiteItem
            clSeralisedItemLine._NetSuiteConnection = NETSUITE_CONNECTION

            ' Each comma-separated entry is parsed on its own. An entry that fails to parse is
            ' skipped.
            Dim itemAttributes() As String = drDataRow("product_attribute").ToString.Split(",")

            Dim dblItem As Double = Val(drDataRow("product_item_price"))
            Dim dblPrice As Double = 0
            Dim dblTotal As Double = 0


            Dim clProductPrice As New VM2_ProductPrice With {._ConnectedDatabase = MYSQLDB}
            clProductPrice.getProductPrice(drDataRow("virtuemart_product_id"), VirtuemartUserID, drDataRow("product_quantity"))


            Dim clProductAttributes As New clsVM_to_NS_TransferOrders.VirutemartSaleItemAttributes


            Dim clVM2CustomProductValue As New VM2_ProductCustomFields With {._ConnectedDatabase = MYSQLDB}
            Dim clVM2ProductCustoms As New VM2_ProductCustomPlgCustomsforall With {._ConnectedDatabase = MYSQLDB}
            Dim clVM2CustomsforAll As New VM2_CustomsforAllValues
            clVM2CustomsforAll._ConnectedDatabase = MYSQLDB
            Dim clWarranty As New com.netsuite.webservices.ItemSearchBasic
            Dim clWarrantySO() As SalesOrderItem = Nothing

            For Each sAttribute As String In itemAttributes
                ' Get the product attribute options
                If clProductAttributes.ParseParams(sAttribute) = True Then
                    ' The customsforall_id leads to the customsforall row, and from it to the
                    ' value row, which gives the label and name, and the custom field row, which
                    ' gives the price.
                    clVM2ProductCustoms.Load(clProductAttributes.customsforall_id, "")
                    clVM2CustomsforAll.Load(Val(clVM2ProductCustoms.customsforall_value_id), "")
                    clVM2CustomProductValue.Load(Val(clVM2ProductCustoms.customfield_id), "")

                    ' Only values with a positive price become separate lines. Free options add
                    ' nothing.
                    If Val(clVM2CustomProductValue.customfield_price) > 0 Then
                        clWarranty.itemId = New com.netsuite.webservices.SearchStringField
                        If clVM2CustomsforAll.customsforall_value_label.Trim.Length > 0 Then
                            clWarranty.itemId.searchValue = clVM2CustomsforAll.customsforall_value_label
                            clWarranty.itemId.[operator] = CType(5, com.netsuite.webservices.SearchStringFieldOperator)
                            clWarranty.itemId.operatorSpecified = True
                        Else
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MINOR, "Unable to fine the item sku (Label) for the custom value", clVM2CustomsforAll.customsforall_value_name)
                            Return (False)
                        End If

                        ' The label must be a NetSuite item id. A missing item makes .internalID
                        ' throw, so the method returns False.
                        Dim clWarrantyItem As Object = clSeralisedItemLine.getItemBySearch(clWarranty)
                        Dim clNewItem As New SalesOrderItem

                        With clNewItem

                            .item = New RecordRef
                            .item.internalId = clWarrantyItem.internalID

                            .description = clVM2CustomsforAll.customsforall_value_name & " for " & drDataRow("order_item_sku").ToString

                            ' Extra lines take the main line's quantity and tax code, so they are
                            ' taxed the same way.
                            .quantity = CurrentItemLine.quantity
                            .quantitySpecified = True

                            ' Send committed quantity
                            .quantityCommitted = CurrentItemLine.quantity
                            .quantityCommittedSpecified = True

                            .price = New RecordRef
                            .price.type = CType(136, RecordType)
                            .price.typeSpecified = True

                            .price.internalId = -1

                            .vsoePrice = FormatNumber(Val(clVM2CustomProductValue.customfield_price), 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            .vsoePriceSpecified = True

                            .rate = FormatNumber(Val(.vsoePrice), 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            .amount = FormatNumber(Val(.vsoePrice) * .quantity, 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            .amountSpecified = True

                            ' Tax is amount × the order rate. For example, 20.00 at 0.10 gives
                            ' 2.00.
                            .taxAmount = .amount * dblRate
                            .taxAmountSpecified = True


                            .grossAmt = .amount + .taxAmount
                            .grossAmtSpecified = True

                            .taxCode = CurrentItemLine.taxCode

                            ' dblPrice adds up per-unit prices to take off the main rate, while
                            ' dblTotal adds up price × quantity to take off its amount.
                            dblPrice += Val(.rate)
                            dblTotal += ((clVM2CustomProductValue.customfield_price * .quantity))

                        End With


                        modTransfer.AddToArray(Of SalesOrderItem)(clWarrantySO, clNewItem)
                    End If

                End If

            Next

            ' For example, a main line at rate 110.00 × 2 (amount 220.00) with a 10.00 warranty
            ' becomes 100.00 and 200.00, tax 20.00 at 0.10, gross 220.00. The warranty line adds
            ' 20.00 + 2.00.
            If dblTotal > 0 Then

                With CurrentItemLine
                    .rate = CDbl(.rate) - dblPrice
                    .amount = .amount - dblTotal
                    .taxAmount = .amount * dblRate
                    .grossAmt = .amount + .taxAmount
                End With

            End If

            ' Now add warrenty Items:

            modTransfer.AddToArray(Of SalesOrderItem)(clItemList, CurrentItemLine)

            ' The extra lines are appended after the main line, keeping each item's attribute
            ' lines directly below it.
            If IsNothing(clWarrantySO) = False Then

                For Each clItems As SalesOrderItem In clWarrantySO
                    modTransfer.AddToArray(Of SalesOrderItem)(clItemList, clItems)
                Next

            End If


            Return (True)
        Catch ex As Exception
            Return (False)
        End Try

    End Function

End Class
