' Copies NetSuite invoices into the website's MySQL dispatch and serial tables, then writes the
' website's dispatch id back to each invoice in NetSuite. RunFunction gets the invoice list from a
' configured saved search and passes each result to AddNetsuiteFulfillmentToWebsite, counting
' successes and failures on the progress window. That method loads the full invoice and the sales
' order it came from, then finds the existing dispatch row or creates a new one. It stores one
' serial row per issued inventory number, adds kit component serials from a second saved search,
' and then updates the invoice in NetSuite with retries. getCustomerRecord picks a customer
' external id to search for, based on the cash-customer option. SplitOrderItemByAttributes moves
' priced product attributes off a sales-order line into lines of their own, using
' VirutemartSaleItemAttributes to parse each attribute entry.
Imports RalleBex

'''Information about this transfer
Public Class clsVM_to_NS_TransferItemFulfillments
    Inherits IxraVel.clsUSTransfer

    ''' <summary>
    ''' RunFunction shows this text as the process name and as the prefix of the progress counter.
    ''' </summary>
    Public Sub New()
        Me._Description = "Item Fulfillments"
    End Sub


    Public Overrides ReadOnly Property IsEnabled() As Boolean
        Get
            Return VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.transfer_dispatch.Value
        End Get
    End Property

    ''' <summary>
    ''' Returns Success only if every invoice transfers. One failure sets Fail, but the remaining
    ''' invoices are still processed. Cancel is returned as soon as the global cancel flag is seen,
    ''' and any exception gives Fail.
    ''' </summary>
    Public Overrides Function RunFunction(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
        Try
            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = Me._Description
            pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left

            Dim mmConnection As New RalleBex.Common.clsMYSQLNetConnection
            Dim iResults As IxraVel.TransferStatus = IxraVel.TransferStatus.Success

            mmConnection.BindDB(Me.MYSQLDB)


            Dim nsInvoice As New RalleBex.Tables.NetsuiteTables.NetsuiteInvoice
            nsInvoice._NetSuiteConnection = Me.NETSUITE_CONNECTION


            Dim tbOrderTable As New Valralia.VM2_Sale_Dispatch
            tbOrderTable._ConnectedDatabase = Me.MYSQLDB


            pwProgressWindow.ProcessTask.Text = "Loading dispatch list from website, please wait"
            Application.DoEvents()

            ' If the website's dispatch rows that have an external id can't be read, the whole run
            ' stops before NetSuite is queried.
            If tbOrderTable.GetDataRecords("WHERE external_id > 0 ", "", True) Is Nothing Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Display, "Unable to retrieve dispatch list from website", "")

                Return IxraVel.TransferStatus.Fail
            End If

            pwProgressWindow.ProcessTask.Text = "Loading order list from Netsuite, please wait"
            Application.DoEvents()


            Dim nsSearchCriteria As New com.netsuite.webservices.TransactionSearchAdvanced
            ' The configured saved search decides which invoices are transferred on this run.
            Dim iSavedSearchID As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.dispatch_saved_search_id.Value
            nsSearchCriteria.savedSearchId = iSavedSearchID

            Dim nsOrderList As List(Of RalleBex.Tables.NetsuiteTables.NetsuiteInvoice.InvoiceResult) = nsInvoice.getInvoicesFromSavedSearch(nsSearchCriteria)

            ' If the saved search returns Nothing, no invoice is processed and the run still ends
            ' with Success.
            If Not IsNothing(nsOrderList) Then

                With pwProgressWindow.ProcessTaskProgressBar
                    .Value = 0
                    .Maximum = nsOrderList.Count
                    pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessName.Text & " (" & .Value & "/" & .Maximum & ")"
                    Application.DoEvents()
                End With

                ' Each invoice is handled on its own, so a failed invoice is counted and the loop
                ' moves on to the next one.
                For Each ProcessingItem As RalleBex.Tables.NetsuiteTables.NetsuiteInvoice.InvoiceResult In nsOrderList
                    If Me.AddNetsuiteFulfillmentToWebsite(ProcessingItem) Then
                        pwProgressWindow.Succeeded += 1
                    Else
                        pwProgressWindow.Failed += 1
                        iResults = IxraVel.TransferStatus.Fail
                    End If

                    ' The cancel flag is checked only after an invoice has been fully handled and
                    ' counted, so an invoice is never stopped partway.
                    If bolGlobalCancel Then
                        Return IxraVel.TransferStatus.Cancel
                    End If

                    Application.DoEvents()
                Next
            End If
            pwProgressWindow.ProcessTaskProgress.Text = "Done"
            Application.DoEvents()

            Return iResults

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Display, "Unhandled Error", "")
            Return IxraVel.TransferStatus.Fail
        End Try

    End Function

    ''' <summary>
    ''' Returns False when the dispatch row can't be stored, when the NetSuite update throws past
    ''' its retries or reports no success, or on any exception. If a serial row fails to store, only
    ''' the NetSuite write-back is skipped.
    ''' </summary>
    Protected Overridable Function AddNetsuiteFulfillmentToWebsite(ByVal clBasicInvoice As RalleBex.Tables.NetsuiteTables.NetsuiteInvoice.InvoiceResult) As Boolean

        Try
            Dim iAddResponse As Boolean = True



            Dim vmWebSerial As New Valralia.VM2_Sale_Serial 'Class for this table
            vmWebSerial._ConnectedDatabase = Me.MYSQLDB

            ' Counts the non-kit invoice lines. Each serial row gets this count as its line
            ' number, and the final count becomes total_tracked_products.
            Dim intMyobLine As Integer = 0
            ' Running count of serial rows across the whole invoice, not per line. Example: line A
            ' with two serials and line B with one give offsets 1, 2 and 3, and a total of 3.
            Dim iOrderDetailLineID As Integer = 0
            Dim dblDispatchQTY As Double = 0
            Dim dblTaxCodeValue As Double = 0
            Dim intIncomeAccount As Integer = Val(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.income_account)
            Dim bolFreightAsItem As Boolean = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.freight_as_item
            Dim bolReOrderInvoiceLines As Boolean = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.reorder_invoice_lines
            Dim intINVDelivery As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.inv_delivery
            Dim intPaymentTerms As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.payment_terms
            Dim intSalesPerson As Integer = Val(VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.salesperson)

            ' Despite its name this is an Invoice object. It only carries the write-back: the
            ' invoice internal id, the new external id and the modified flag.
            Dim nsSalesOrder As New com.netsuite.webservices.Invoice
            Dim bolContainsKit As Boolean = False
            Dim strPOValue As String = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetSaleOpt.po_field
            Dim strExportIDHeader As String = VALRALIA_OPTIONS.Accounting.Netsuite.General.id_header
            ' Set to Fail when any serial row fails to store. The write-back to NetSuite then
            ' happens only while this is still Success.
            Dim eNetsuiteTransferStatus As IxraVel.TransferStatus = IxraVel.TransferStatus.Success

            Dim nsInvoice As New com.netsuite.webservices.Invoice
            Dim tbInvoice As New RalleBex.Tables.NetsuiteTables.NetsuiteInvoice
            tbInvoice._NetSuiteConnection = Me.NETSUITE_CONNECTION

            Dim nsInvoiceSearch As New com.netsuite.webservices.TransactionSearchBasic
            Dim nsRecordRef As New com.netsuite.webservices.RecordRef

            ' The saved-search result holds little more than the internal id, so the full invoice
            ' is fetched by reference to get its items, addresses and links.
            With nsRecordRef
                .type = com.netsuite.webservices.RecordType.invoice
                .typeSpecified = True
                .internalId = clBasicInvoice.internalId
            End With

            ' If this returns Nothing, the first member access below throws, and the outer Catch
            ' logs the error and returns False.
            nsInvoice = tbInvoice.getItem(nsRecordRef)

            Dim vmTable As New UnifiedShoppingCarts.Virtuemart.V2.vm_product(Me.JOOMLA_TABLE_HEADER) 'declaration of the class for the virtuemart table.
            vmTable._ConnectedDatabase = Me.MYSQLDB

            Dim nsSalesOrderTable As New RalleBex.Tables.NetsuiteTables.NetsuiteSale
            nsSalesOrderTable._NetSuiteConnection = Me.NETSUITE_CONNECTION

            ' The search object is reused to look up the sales order the invoice was created from,
            ' by that order's internal id.
            nsInvoiceSearch = New com.netsuite.webservices.TransactionSearchBasic
            nsInvoiceSearch.internalId = New com.netsuite.webservices.SearchMultiSelectField
            nsRecordRef = New com.netsuite.webservices.RecordRef

            Dim nsOrderReference As com.netsuite.webservices.SalesOrder = Nothing
            ' An invoice with no source order keeps whatever order number and web number the row
            ' already has, and takes its sale date from the invoice.
            If Not IsNothing(nsInvoice.createdFrom) Then
                nsRecordRef.internalId = nsInvoice.createdFrom.internalId
                nsInvoiceSearch.internalId.searchValue = {nsRecordRef}
                nsInvoiceSearch.internalId.operator = com.netsuite.webservices.SearchMultiSelectFieldOperator.anyOf
                nsInvoiceSearch.internalId.operatorSpecified = True
                nsOrderReference = nsSalesOrderTable.getOrder(nsInvoiceSearch, True)
            End If


            Dim clUserTable As New UnifiedShoppingCarts.Virtuemart.V2.vm_user(Me.JOOMLA_TABLE_HEADER)
            clUserTable._ConnectedDatabase = Me.MYSQLDB

            Dim tbOrderTable As New Valralia.VM2_Sale_Dispatch
            With tbOrderTable
                ._ConnectedDatabase = Me.MYSQLDB
                .external_id = nsInvoice.internalId
                ' Finds the website user whose ns_cust_external_id matches the invoice's NetSuite
                ' customer internal id.
                .virtuemart_user_id = clUserTable.GetIDByField(nsInvoice.entity.internalId, "ns_cust_external_id")

                ' Looks for an existing row first by the NetSuite internal id and then by invoice
                ' number. A result of 0 means no match, so a new row is prepared.
                .id = .GetIDByField(.external_id, "external_id")

                If .id = 0 Then
                    .id = .GetIDByField(nsInvoice.tranId, "invoicenumber")
                End If

                If .id = 0 Then
                    'It is a new order
                    .sale_id = .GetNextID("sale_id", "")
                Else
                    ' Load overwrites the fields set above, which is why the external id and the
                    ' user id are assigned again after it.
                    .Load(Val(.id), "")
                    .external_id = nsInvoice.internalId
                    .virtuemart_user_id = clUserTable.GetIDByField(nsInvoice.entity.internalId, "ns_cust_external_id")
                End If

                .invoicenumber = nsInvoice.tranId
                If Not IsNothing(nsOrderReference) Then
                    .ordernumber = nsOrderReference.tranId
                    .webnumber = nsOrderReference.externalId
                    .sale_date = nsOrderReference.createdDate
                Else
                    .sale_date = nsInvoice.createdDate
                End If

                ' The box count is the number of space-separated tracking numbers, so "A1 A2 A3"
                ' gives 3. A double space adds an empty part to the count, so "A1  A2" gives 3.
                If Not IsNothing(nsInvoice.linkedTrackingNumbers) Then
                    .courier_tracking = nsInvoice.linkedTrackingNumbers
                    .boxes = .courier_tracking.Split(" "c).Count
                Else
                    ' With no tracking numbers, the dispatch is recorded as one box.
                    .boxes = 1
                End If

                If Not IsNothing(nsInvoice.shipMethod) Then
                    .shipping_method = nsInvoice.shipMethod.name
                End If


                ' A missing billing address is only logged. The row keeps its loaded or default
                ' billing fields and is still stored.
                If Not IsNothing(nsInvoice.billingAddress) Then
                    .cust_name = nsInvoice.billingAddress.addressee
                    .BillingAddress1 = nsInvoice.billingAddress.addr1
                    .BillingAddress2 = nsInvoice.billingAddress.addr2
                    .BillingAddress3 = nsInvoice.billingAddress.city
                    .BillingAddress4 = nsInvoice.billingAddress.state
                    .BillingPostcode = nsInvoice.billingAddress.zip
                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Log, "No billing information found on invoice", nsInvoice.tranId)
                End If


                If Not IsNothing(nsInvoice.shippingAddress) Then
                    ' Joins addr1, addr2, city and state with line breaks. Trim removes only
                    ' spaces, so an empty part leaves a blank line, e.g. "1 Main St", blank line,
                    ' city, state.
                    .shipping_address = Trim(Trim(Trim(nsInvoice.shippingAddress.addr1 & vbNewLine & nsInvoice.shippingAddress.addr2) & vbNewLine & nsInvoice.shippingAddress.city) & vbNewLine & nsInvoice.shippingAddress.state)
                Else
                    .shipping_address = ""
                End If


                .email = nsInvoice.email
                .dispatch_date = nsInvoice.createdDate

                ' Only an existing row has a sale_id with serials from an earlier run, and those
                ' are reset before this invoice's serials are stored again.
                If .id > 0 Then
                    vmWebSerial.ResetInvoiceItems(tbOrderTable.sale_id, "")
                End If


                Dim intTotalProducts As Integer = 0
                Dim intTotalFault As Integer = 0

                ' Kit lines (cost estimated from member items) are neither numbered nor counted.
                ' They only switch on the kit-component step after the dispatch row is stored.
                For Each orderLine As com.netsuite.webservices.InvoiceItem In nsInvoice.itemList.item

                    If orderLine.costEstimateType = com.netsuite.webservices.ItemCostEstimateType.derivedFromMemberItems Then
                        bolContainsKit = True
                    Else
                        intMyobLine += 1 'Increment
                        intTotalFault += orderLine.quantity
                        intTotalProducts += orderLine.quantity

                        ' Only lines with inventory detail produce serial rows. Each assignment
                        ' that has an issued inventory number becomes one row with quantity 1.
                        If Not IsNothing(orderLine.inventoryDetail) Then

                            For Each inventory As com.netsuite.webservices.InventoryAssignment In orderLine.inventoryDetail.inventoryAssignmentList.inventoryAssignment

                                If Not IsNothing(inventory.issueInventoryNumber) Then
                                    iOrderDetailLineID += 1

                                    ' A new instance is made for every serial so that each Store
                                    ' writes its own row instead of reusing the previous one.
                                    vmWebSerial = New Valralia.VM2_Sale_Serial
                                    With vmWebSerial
                                        ._ConnectedDatabase = Me.MYSQLDB
                                        .saleid = tbOrderTable.sale_id
                                        .myob_linenumber = intMyobLine
                                        .line_offset_id = iOrderDetailLineID ' This is required in order to store serials in the virtuemart table.
                                        .sku = orderLine.item.name
                                        .qty = 1
                                        .serial_no = inventory.issueInventoryNumber.name
                                        If Not IsNothing(inventory.binNumber) Then
                                            .extra_info = inventory.binNumber.name
                                        End If

                                        ' A failed serial row doesn't stop the loop. It only
                                        ' blocks the NetSuite write-back later.
                                        If .Store(False, "", False) Then

                                        Else
                                            eNetsuiteTransferStatus = IxraVel.TransferStatus.Fail
                                        End If
                                    End With


                                End If
                            Next

                        End If
                    End If

                    Application.DoEvents()
                Next

                ' The three totals come from the loop: summed quantities of non-kit lines, serial
                ' rows stored or attempted, and the number of non-kit lines.
                .total_products = intTotalProducts
                .total_recorded_serials = iOrderDetailLineID
                .total_tracked_products = intMyobLine

                ' A fresh error log here means that only errors from the following Store are
                ' copied into this transfer's log, each tagged with the invoice internal id.
                tbOrderTable._ConnectedDatabase._LogErrors = New RalleBex.clsErrorLogging

                ' If this Store fails, the method returns False before any kit serials are added
                ' or NetSuite is updated.
                If .Store(True, "", False) Then

                Else
                    If Not IsNothing(tbOrderTable._ConnectedDatabase._LogErrors) Then
                        If Not IsNothing(tbOrderTable._ConnectedDatabase._LogErrors.LogEntries) Then
                            For Each entry As RalleBex.ErrorLogEntry In tbOrderTable._ConnectedDatabase._LogErrors.LogEntries
                                entry.IDNumber = "Internal ID: " & clBasicInvoice.internalId
                                clCommon.AddToArray(_LogErrors.LogEntries, entry)
                            Next
                        Else
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, "AddNetsuiteFulfillmentToWebsite.Add()", RalleBex.ErrorSeverity.Log, "I couldn't transfer the fulfillment to the website", "Internal ID: " & clBasicInvoice.internalId)
                        End If
                    Else
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, "AddNetsuiteFulfillmentToWebsite.Add()", RalleBex.ErrorSeverity.Log, "I couldn't transfer the fulfillment to the website", "Internal ID: " & clBasicInvoice.internalId)
                    End If

                    Return False

                End If

            End With

            ' Kit components are added only when a kit line was seen, a kit saved-search id
            ' greater than 0 is configured, and the source sales order was found.
            If bolContainsKit Then
                Dim nsFulfillment As New RalleBex.Tables.NetsuiteTables.NetsuiteItemFulfillment
                nsFulfillment._NetSuiteConnection = Me.NETSUITE_CONNECTION

                With nsFulfillment
                    Dim iSearchId As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.kit_item_fullfillment_saved_search_id.Value

                    If iSearchId > 0 AndAlso Not IsNothing(nsOrderReference) Then

                        'findout for each kit, the number of components that are serialised

                        Dim FulfillItems As List(Of RalleBex.Tables.NetsuiteTables.NetsuiteItemFulfillment.FulFillComponentItem)

                        ' Gets the component items of the kits on the source sales order through
                        ' the kit saved search, and each one is stored as a serial row.
                        FulfillItems = .getComponentItems(CInt(nsOrderReference.internalId), iSearchId)

                        For Each FulfillItem As RalleBex.Tables.NetsuiteTables.NetsuiteItemFulfillment.FulFillComponentItem In FulfillItems

                            vmWebSerial = New Valralia.VM2_Sale_Serial
                            vmWebSerial._ConnectedDatabase = Me.MYSQLDB
                            vmWebSerial.saleid = tbOrderTable.sale_id
                            ' intMyobLine already holds its final count here, so every kit
                            ' component row shares the last non-kit line number, e.g. 3 after
                            ' three non-kit lines.
                            vmWebSerial.myob_linenumber = intMyobLine
                            vmWebSerial.line_offset_id = 1 'Old System offset id's
                            vmWebSerial.sku = FulfillItem.sku
                            vmWebSerial.qty = 1
                            vmWebSerial.serial_no = FulfillItem.serial_no

                            If vmWebSerial.Store(False, "", False) Then

                            Else
                                eNetsuiteTransferStatus = IxraVel.TransferStatus.Fail
                            End If

                        Next

                    End If

                End With

            End If


            ' The write-back runs only if every serial row stored and the dispatch row has an id
            ' greater than 0. The website id is written as the invoice's external id.
            If eNetsuiteTransferStatus = IxraVel.TransferStatus.Success And tbOrderTable.id > 0 Then
                nsSalesOrder.internalId = clBasicInvoice.internalId
                nsSalesOrder.externalId = tbOrderTable.id

                ' set modified to false
                Dim nsModified As New com.netsuite.webservices.BooleanCustomFieldRef
                ' The invoice's custbody_modified custom field is set to false in the same update.
                nsModified.scriptId = "custbody_modified"
                nsModified.value = False
                clCommon.AddToArray(nsSalesOrder.customFieldList, nsModified)

                Application.DoEvents()

                Dim nsResponse As com.netsuite.webservices.WriteResponse = Nothing
                Dim intCount As Integer = 0
                ' A failure that the error handler doesn't mark as Throw increments intCount and
                ' retries. The failure seen when intCount is 3 gives up, so the update is tried at
                ' most four times.
                Do
                    Try
                        nsResponse = Me.NETSUITE_CONNECTION.RunUpdate(nsSalesOrder)
                        Exit Do
                    Catch ex As Exception
                        If intCount > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = RalleBex.clsNSErrorHandler.NetsuiteErrorHandling.Throw Then
                            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Log, "Unhandled Error", "")
                            Return False
                        End If
                        intCount += 1
                    End Try
                Loop

                Application.DoEvents()

                ' A response without success is logged with its first status detail and the method
                ' returns False, even though the website rows are already stored.
                If nsResponse.status.isSuccess Then

                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Log, "I transferred a fulfillment  (" & clBasicInvoice.internalId & ") to the website, but I wasn't able to update it's external id in Netsuite, " & nsResponse.status.statusDetail(0).message, "")
                    Return False
                End If
            Else
                ' When the write-back is skipped, the method still returns True.
                eNetsuiteTransferStatus = Nothing
            End If


            Return iAddResponse

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Log, "Unhandled Error", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the matched NetSuite customer, an empty new Customer for a guest or cash sale with
    ''' no match, or Nothing.
    ''' </summary>
    Public Overridable Function getCustomerRecord(ByVal sCardIdentification As String, ByVal sHeader As String, ByVal sOrderID As String, ByVal bGuest As Boolean, Optional ByVal sCustomerID As String = "") As com.netsuite.webservices.Customer
        Try

            Try
                ' Zero-pads the id and fills the remaining of eight characters after the header,
                ' e.g. header "WB" and id "123" give "WB000123". If the header is longer than 8,
                ' Right throws, and the inner Catch leaves the id unchanged and skips the
                ' override.
                sCardIdentification = sHeader & Right("0000000" & sCardIdentification, 8 - Len(sHeader))
                If sCustomerID.Trim.Length > 0 Then
                    sCardIdentification = sCustomerID
                End If
            Catch ex As Exception

            End Try


            ' The cash_customer option selects the matching mode, 0 to 4. With any other value,
            ' the reference's external id is left unset before the search.
            Dim nsCashSaleExternalID As Integer = Val(VALRALIA_OPTIONS.Accounting.Current.Sales.cash_customer)

            Dim nsTBCustomer As New RalleBex.Tables.NetsuiteTables.NetsuiteCustomer
            nsTBCustomer._NetSuiteConnection = Me.NETSUITE_CONNECTION

            With nsTBCustomer

                Dim strCashAccount As String
                Dim bolAllowAnonGuest As Boolean
                strCashAccount = VALRALIA_OPTIONS.Accounting.Current.Sales.cash_customer_id.Trim()
                bolAllowAnonGuest = False

                Dim nsSearchCriteria As New com.netsuite.webservices.CustomerSearchBasic
                nsSearchCriteria.externalId = New com.netsuite.webservices.SearchMultiSelectField
                Dim nsRecordRef As New com.netsuite.webservices.RecordRef

                nsSearchCriteria.externalId.operator = com.netsuite.webservices.SearchMultiSelectFieldOperator.anyOf
                nsSearchCriteria.externalId.operatorSpecified = True

                'Find the customer
                Select Case nsCashSaleExternalID
                    Case 1 ' treated as a Cash Sale to the Cash Account 
                        nsRecordRef.externalId = strCashAccount
                        bolAllowAnonGuest = True
                    Case 2 ' treated as a Cash sale, to THIS customer
                        If bGuest Then
                            nsRecordRef.externalId = strCashAccount
                            bolAllowAnonGuest = True
                        Else
                            nsRecordRef.externalId = sCardIdentification
                        End If

                    Case 0 'Treated as an invoice to the customer
                        nsRecordRef.externalId = sCardIdentification
                    Case 3 'treated as an invoice, generate (if applicable)
                        nsRecordRef.externalId = sCardIdentification
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Display, "Sorry, not in Netsuite is not an option for Netsuite at the moment, using direct match (" & sCardIdentification & ")", "")
                    Case 4 'treated as an invoice, dont generate. 
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Display, "Sorry, generate is not an option for Netsuite (" & sCardIdentification & ")", "")
                        Return Nothing
                End Select

                nsSearchCriteria.externalId.searchValue = {nsRecordRef}

                Dim nsCustomer As com.netsuite.webservices.Customer
                nsCustomer = .getCustomerBySearch(nsSearchCriteria, False)

                If nsCustomer Is Nothing Then
                    ' Only modes that allow an anonymous guest turn a missed search into an empty
                    ' Customer. Every other mode returns Nothing.
                    If bolAllowAnonGuest Then
                        Return New com.netsuite.webservices.Customer
                    End If
                    Return Nothing
                End If

                Return nsCustomer

            End With

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Display, "Unhandled Error", "")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Ignores the row and always returns an empty string.
    ''' </summary>
    Protected Function getNetsuiteTermsID(ByVal drDataRow As DataRow) As String
        Try
            Return ""
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Each priced attribute becomes its own line, and its total is taken off the original line.
    ''' Example: a line of 120 for quantity 2, one attribute priced 10 and a rate of 0.1 gives an
    ''' attribute line of 20 with tax 2, and the original line becomes 100 with tax 10.
    ''' </summary>
    Protected Function SplitOrderItemByAttributes(ByRef clItemList() As com.netsuite.webservices.SalesOrderItem, ByVal CurrentItemLine As com.netsuite.webservices.SalesOrderItem, ByVal drDataRow As DataRow, ByVal VirtuemartUserID As Integer, ByVal dblRate As Double) As Boolean
        Try
            Dim Wildcard As New RalleBex.Tables.NetsuiteTables.SerializedNetsuiteItem
            Wildcard._NetSuiteConnection = Me.NETSUITE_CONNECTION
            'Get the product Attributes.
            Dim ItemParams() As String = drDataRow("product_attribute").ToString.Split(",")
            Dim ItemPrice As Double = Val(drDataRow("product_item_price")) 'Value of product attributes is included in item price
            Dim ItemAttributePriceTotal As Double = 0


            Dim vmTable As New VM2_ProductPrice
            vmTable._ConnectedDatabase = Me.MYSQLDB
            vmTable.getProductPrice(CInt(drDataRow("virtuemart_product_id")), VirtuemartUserID, CInt(drDataRow("product_quantity")))

            Dim EachAttributeInfo As New VirutemartSaleItemAttributes

            Dim vmPCF As New VM2_ProductCustomFields
            vmPCF._ConnectedDatabase = Me.MYSQLDB
            Dim vmPCPCFA As New VM2_ProductCustomPlgCustomsforall
            vmPCPCFA._ConnectedDatabase = Me.MYSQLDB
            Dim vmCFAValue As New VM2_CustomsforAllValues
            vmCFAValue._ConnectedDatabase = Me.MYSQLDB

            Dim nsSearchCriteria As New com.netsuite.webservices.ItemSearchBasic

            Dim arrNewItems() As com.netsuite.webservices.SalesOrderItem = Nothing

            For Each Param As String In ItemParams

                ' Entries that fail to parse are skipped without any log entry.
                If EachAttributeInfo.ParseParams(Param) Then

                    ' The customsforall id leads to the value row (label and name) and the custom
                    ' field row (price).
                    vmPCPCFA.Load(EachAttributeInfo.customsforall_id, "")
                    vmCFAValue.Load(Val(vmPCPCFA.customsforall_value_id), "")
                    vmPCF.Load(Val(vmPCPCFA.customfield_id), "")

                    'This will take the value of the current item in the vmcustomfields table, use it to find the
                    If Val(vmPCF.customfield_price) > 0 Then
                        With nsSearchCriteria
                            .itemId = New com.netsuite.webservices.SearchStringField
                            .itemId.searchValue = vmCFAValue.customsforall_value_label
                            .itemId.operator = 5
                            .itemId.operatorSpecified = True
                        End With

                        ' The NetSuite item is found by matching its itemId against the attribute
                        ' value's label.
                        Dim clItem As Object = Wildcard.getItemBySearch(nsSearchCriteria)

                        Dim nsOrderItem As New com.netsuite.webservices.SalesOrderItem
                        ItemAttributePriceTotal += Val(vmPCF.customfield_price) * CurrentItemLine.quantity

                        With nsOrderItem
                            .item = New com.netsuite.webservices.RecordRef
                            .item.internalId = clItem.internalID
                            .description = vmCFAValue.customsforall_value_name & " for " & drDataRow("order_item_sku").ToString
                            .quantity = CurrentItemLine.quantity
                            .quantitySpecified = True
                            .quantityCommitted = CurrentItemLine.quantity
                            .quantityCommittedSpecified = True
                            ' The price is formatted to two decimals without digit grouping, so
                            ' Val reads it back whole. "1,234.00" would make Val return 1.
                            .vsoePrice = FormatNumber(Val(vmPCF.customfield_price), 2, , , TriState.False)
                            .amount = FormatNumber((Val(.vsoePrice) * .quantity), 2, , , TriState.False)
                            .amountSpecified = True
                            ' The attribute line uses the same tax rate and tax code as the
                            ' original line.
                            .taxAmount = .amount * dblRate
                            .taxAmountSpecified = True
                            .taxCode = CurrentItemLine.taxCode
                        End With

                        AddToArray(arrNewItems, nsOrderItem)
                    End If
                End If
            Next

            'Sort the new item params
            If ItemAttributePriceTotal > 0 Then
                'Unlike the base method, there is only one item line that contains the tax
                CurrentItemLine.amount -= ItemAttributePriceTotal
                ' Tax on the original line is recalculated from its reduced amount, so each
                ' attribute line carries its own share of tax.
                CurrentItemLine.taxAmount = CurrentItemLine.amount * dblRate
            End If

            ' The original line is appended first, followed by the attribute lines in the order
            ' they were parsed.
            AddToArray(clItemList, CurrentItemLine)


            If Not IsNothing(arrNewItems) Then
                For Each item As com.netsuite.webservices.SalesOrderItem In arrNewItems
                    AddToArray(clItemList, item)
                Next
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Holds one parsed attribute entry. A single instance is reused for every entry, and
    ''' ParseParams clears its fields first.
    ''' </summary>
    Protected Class VirutemartSaleItemAttributes

        Public id As Double
        Public unknown_field As Double
        Public customfieldtype As String
        Public customsforall_id As Double

        Public Function ParseParams(ByVal sAttribute As String) As Boolean
            'virtuemart_customfield_id and customfieldtype are missing, along with a mystery field that correlates 1:1 with the id, 
            'Lets put these into an array to loop through later. 
            'Could be a 4 element array.

            Try

                Me.id = 0
                Me.unknown_field = 0
                Me.customfieldtype = ""
                Me.customsforall_id = 0
                ' Removes braces and quotes, then splits on colons. For example, {"5":"7":"X":"9"}
                ' gives id 5, unknown_field 7, type X and customsforall_id 9.
                sAttribute = sAttribute.Replace("{", "").Replace("}", "").Replace("""", "")
                Dim sBrokenParams() As String = sAttribute.Split(":")

                ' With fewer than four parts, or a non-numeric first, second or fourth part, this
                ' throws and the method returns False. Parts after the fourth are ignored.
                Me.id = sBrokenParams(0)
                Me.unknown_field = sBrokenParams(1)
                Me.customfieldtype = sBrokenParams(2)
                Me.customsforall_id = sBrokenParams(3)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function


    End Class
End Class
