' Copies NetSuite item receipts and stock movements into the website's MySQL tables, then writes
' an external id or flag back to each NetSuite record so it shows as imported. RunFunction runs
' four phases in a fixed order. First, saved-search receipts go through
' AddNetsuiteReceiptToWebsite. Next come non-serialized bin locations, then serialized stock
' movements, and last the NetSuite serial external-id sync. The stock-movement phase sends each
' transaction by type to an adjustment, bin-transfer or inventory-transfer handler, and all three
' end in SaveInventoryTransferDetails. Every phase uses the shared NETSUITE_CONNECTION, MYSQLDB
' and bolGlobalCancel flag, resets the progress window and calls Application.DoEvents between
' items. NetSuite writes send sparse records, holding only ids and changed fields, inside a
' bounded retry loop.
Imports RalleBex
Imports RalleBex.Common
Imports RalleBex.Tables
Imports RalleBex.com.netsuite.webservices
Imports IxraVel
Imports UnifiedShoppingCarts
Imports RalleBex.Tables.NetsuiteTables

''' <summary>
''' Subclass of clsUSTransfer that overrides IsEnabled and RunFunction. getCustomerRecord and
''' SplitOrderItemByAttributes are order-side helpers that nothing in RunFunction's call chain
''' reaches.
''' </summary>
Public Class clsVM_to_NS_TransferItemReceipts
    Inherits IxraVel.clsUSTransfer

    Public Sub New()
        ' RunFunction copies _Description into the progress window's process name, so this text is
        ' the label the user sees for the receipt phase.
        _Description = "Item Receipts"
    End Sub

    Public Overrides ReadOnly Property IsEnabled As Boolean
        Get
            ' Reads the receipt-transfer option. RunFunction makes a second, separate check
            ' against a per-profile registry value before doing any work.
            Return VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.transfer_receipt.Value
        End Get
    End Property

    ''' <summary>
    ''' Runs the receipt phase and then the three follow-on phases in order, resetting the progress
    ''' window for each. Any failed receipt, a cancel during the receipt loop, or a FAILED result
    ''' from a later phase ends the run early. The serial sync's status becomes the overall result.
    ''' </summary>
    Public Overrides Function RunFunction(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As IxraVel.TransferStatus
        Try

            ' Check if Netsuite Item Receipt transfers are enabled
            If Boolean.Parse(clCommon.GetReg(sProfile & "custom\landera", "enable_transfer_receipts", "false")) = False Then
                Return TransferStatus.NOT_ENABLED
            End If

            'Reset progress bar info
            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = _Description
            pwProgressWindow.ProcessImage.Image = My.Resources.transfer_invoice
            pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left

            ' Not TransferStatus.FAILED is the success value used throughout this class. Later
            ' steps compare only against FAILED, or against CANCELLED, so any other status lets
            ' the run go on.
            Dim SuccessStatus As IxraVel.TransferStatus = Not TransferStatus.FAILED

            ' Processes pending window messages so the progress window repaints before the slower
            ' database and NetSuite calls.
            Application.DoEvents()

            ' Connect to mysql database
            Dim objConnect As New clsMYSQLNetConnection
            ' BindDB attaches the shared MYSQLDB connection. The table objects created below get
            ' the same MYSQLDB through _ConnectedDatabase.
            objConnect.BindDB(MYSQLDB)

            Dim clNSReceipt As New Tables.NetsuiteTables.NetsuiteItemReceipt
            ' This instance is used only to run the receipt saved search. Each receipt is then
            ' fetched again in full inside AddNetsuiteReceiptToWebsite.
            clNSReceipt._NetSuiteConnection = NETSUITE_CONNECTION

            Dim clDistpatchWS As New clsPurchase_Receive
            clDistpatchWS._ConnectedDatabase = MYSQLDB

            pwProgressWindow.ProcessTask.Text = "Loading dispatch list from website, please wait"
            Application.DoEvents()
            ' The loaded records are not kept. Only a Nothing result counts as failure, so this
            ' call checks that the website database answers before any NetSuite work starts. An
            ' empty result still passes.
            If clDistpatchWS.GetDataRecords(" WHERE receipt_external_id > 0 ", "", True) Is Nothing Then
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unable to retrieve dispatch list from website", "")
                Return TransferStatus.FAILED
            End If

            pwProgressWindow.ProcessTask.Text = "Loading receipt list from Netsuite"
            Application.DoEvents()

            Dim clBasicSearch As New TransactionSearchAdvanced
            With clBasicSearch
                ' The saved search id comes from the NetSuite item options, so the search's own
                ' criteria decide which receipts come back.
                .savedSearchId = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.receipt_saved_search.Value
            End With


            Dim SalesReceiptList As List(Of Tables.NetsuiteTables.NetsuiteItemReceipt.ReceiptResult)
            SalesReceiptList = clNSReceipt.getReceiptsFromSavedSearch(clBasicSearch)

            ' A Nothing receipt list skips the loop without setting SuccessStatus to FAILED, so
            ' the stock-location and serial phases still run.
            If Not IsNothing(SalesReceiptList) Then

                ' Format progess bar
                With pwProgressWindow.ProcessTaskProgressBar
                    .Value = 0
                    ' Maximum is the number of receipts found, and the label shows progress as
                    ' (value/maximum).
                    .Maximum = SalesReceiptList.Count
                    pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessName.Text & " (" & .Value & "/" & .Maximum & ")"
                    Application.DoEvents()
                End With

                For Each clBasicReceipt As Tables.NetsuiteTables.NetsuiteItemReceipt.ReceiptResult In SalesReceiptList

                    'Update progress bar
                    pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessName.Text & " (" & pwProgressWindow.ProcessTaskProgressBar.Value & "/" & pwProgressWindow.ProcessTaskProgressBar.Maximum & ") " & "[" & clBasicReceipt.internalId & "]"

                    ' Receipts are independent: a failed one is counted and recorded in
                    ' SuccessStatus, but the loop goes on with the rest. The returned
                    ' TransferStatus is tested directly as a condition.
                    If AddNetsuiteReceiptToWebsite(clBasicReceipt) Then
                        pwProgressWindow.Succeeded += 1
                    Else
                        pwProgressWindow.Failed += 1
                        SuccessStatus = TransferStatus.FAILED
                    End If

                    ' A cancel during the receipt loop returns FAILED, not CANCELLED, and none of
                    ' the later phases run.
                    If bolGlobalCancel = True Then
                        Return TransferStatus.FAILED
                    End If

                    Application.DoEvents()

                Next

            End If

            'Update progress bar
            pwProgressWindow.ProcessTaskProgress.Text = "Done"

            Application.DoEvents()

            ' Any receipt failure stops the run here. The bin and serial phases therefore run only
            ' when every receipt in the list was imported.
            If SuccessStatus = TransferStatus.FAILED Then
                Return SuccessStatus
            End If

            ' Non-serialized bin locations are loaded before serialized stock movements. A zero
            ' saved search id in this phase still returns the success value.
            SuccessStatus = TransferNonSerialStockLocations(pwProgressWindow)

            ' Both FAILED and CANCELLED stop the run after the non-serialized phase.
            If SuccessStatus = TransferStatus.FAILED OrElse SuccessStatus = TransferStatus.CANCELLED Then
                Return SuccessStatus
            End If

            ' Loads serialized stock movements: adjustments, bin transfers and inventory
            ' transfers.
            SuccessStatus = TransferStockLocations(pwProgressWindow)

            ' Only FAILED stops the run here. NOT_ENABLED and CANCELLED fall through to
            ' UpdateSerialIDs, which returns FAILED at once when bolGlobalCancel is still set.
            If SuccessStatus = TransferStatus.FAILED Then
                Return SuccessStatus
            End If

            SuccessStatus = UpdateSerialIDs(pwProgressWindow)

            ' The serial sync alone sets the final result. For example, when its saved search id
            ' is 0 the run returns NOT_ENABLED even though every earlier phase succeeded.
            Return SuccessStatus

        Catch ex As Exception
            ' Any exception in the steps above is logged at Warning level and ends the whole run
            ' as FAILED.
            _LogErrors.AddGenericError(ex, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unhandled Error", "")
            Return TransferStatus.FAILED
        End Try
    End Function

    ''' <summary>
    ''' Fetches one receipt by internal id. If it was not created from a purchase, or has no item
    ''' lines, the receipt only gets custbody_modified cleared in NetSuite. Otherwise it is stored
    ''' as a clsPurchase_Receive row with one clsPurchase_Serial row per received serial, and an
    ''' IR-prefixed external id is written back. Any lookup, store or write failure returns FAILED.
    ''' </summary>
    Protected Overridable Function AddNetsuiteReceiptToWebsite(ByVal clBasicReceipt As Tables.NetsuiteTables.NetsuiteItemReceipt.ReceiptResult) As TransferStatus

        Try


            Dim DefaultIncomeAccount As String = Valralia.VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.income_account
            Dim FreightAsItem As Boolean = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.freight_as_item
            Dim ReorderLines As Boolean = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.reorder_invoice_lines
            Dim DefaultDeliveryMethod As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.inv_delivery
            Dim DefaultPaymentMethod As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts.payment_terms
            Dim VMPONumberField As String = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.Sales.po_field
            Dim VMInvoiceHeader As String = VALRALIA_OPTIONS.Accounting.Netsuite.General.id_header

            ' SuccessStatus stays at the success value unless storing a serial row fails. That
            ' failure later stops the external id write-back.
            Dim SuccessStatus As TransferStatus = Not TransferStatus.FAILED

            Dim clNSReceipt As New com.netsuite.webservices.ItemReceipt

            Dim clMyReceipt As New Tables.NetsuiteTables.NetsuiteItemReceipt
            clMyReceipt._NetSuiteConnection = NETSUITE_CONNECTION

            ' Check if I've already got the sales receipt from it's internal ID
            Dim clGetSearch As New TransactionSearchBasic

            Dim clInternalID As New com.netsuite.webservices.RecordRef

            Dim clRecordRef As New com.netsuite.webservices.RecordRef
            ' The saved-search row supplies only the internal id. Typing the reference as
            ' itemReceipt lets getItem load the full receipt, with its item lines and createdFrom
            ' link.
            clRecordRef.type = RecordType.itemReceipt
            clRecordRef.typeSpecified = True
            clRecordRef.internalId = clBasicReceipt.internalId

            clNSReceipt = clMyReceipt.getItem(clRecordRef)

            If IsNothing(clNSReceipt) Then
                ' Returns FAILED without logging when the receipt cannot be loaded. The caller
                ' only counts the failure.
                Return TransferStatus.FAILED
            End If

            ' Update Netsuite Info

            If InStr(clNSReceipt.createdFrom.name, "Purchase") <= 0 Or IsNothing(clNSReceipt.itemList) Then

                ' Not possible to receipt any items

                ' Update external id
                clNSReceipt = New com.netsuite.webservices.ItemReceipt
                ' A new, empty ItemReceipt carrying only the internal id and one custom field
                ' makes the update sparse: only the fields set here are sent to NetSuite.
                clNSReceipt.internalId = clBasicReceipt.internalId
                Dim clEXTCustomField As New com.netsuite.webservices.BooleanCustomFieldRef
                clEXTCustomField.scriptId = "custbody_modified"
                ' Setting custbody_modified to False is the only change this branch makes, so such
                ' receipts are marked as handled without any website rows being written.
                clEXTCustomField.value = False

                clCommon.AddToArray(Of com.netsuite.webservices.CustomFieldRef)(clNSReceipt.customFieldList, clEXTCustomField)

                Application.DoEvents()

                ' Retry loop. A failure first retries with iAttemptCount at 0, 1 and 2. On the
                ' fourth failed call the count is 3, which is greater than 2, so the error is
                ' logged and FAILED returned: at most four RunUpdate calls. Because Or does not
                ' short-circuit, HandleNetsuiteError is consulted on every failure, and a NOTRETRY
                ' answer stops at once.
                Dim iAttemptCount As Integer = 0
                Dim succeeded As Boolean = False
                While Not succeeded
                    Try
                        ' The write response from this call is not read, so in this branch only an
                        ' exception counts as failure.
                        NETSUITE_CONNECTION.RunUpdate(clNSReceipt)
                        succeeded = True
                    Catch nex As Exception
                        If iAttemptCount > 2 Or clNSErrorHandler.HandleNetsuiteError(nex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.NOTRETRY Then
                            _LogErrors.AddGenericError(nex, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error, "Unhandled Error", "")
                            Return TransferStatus.FAILED
                        End If

                        iAttemptCount += 1
                    End Try
                End While

            Else

                Dim clMyProduct As New VM2_Product
                ' clMyProduct is set up with the website database but is not called again in this
                ' method.
                clMyProduct._ConnectedDatabase = MYSQLDB

                ' No need to get related purchase info, just the internal ID
                ' Get purchase item from Netsuite
                Dim clMyPurchase As New Tables.NetsuiteTables.NetsuitePurchaseOrder
                clMyPurchase._NetSuiteConnection = NETSUITE_CONNECTION

                Dim clSearchPurchase As New TransactionSearchBasic
                clSearchPurchase.internalId = New SearchMultiSelectField
                clInternalID = New com.netsuite.webservices.RecordRef
                ' The purchase order is looked up through the receipt's createdFrom internal id,
                ' using an anyOf search with that single id.
                clInternalID.internalId = clNSReceipt.createdFrom.internalId

                clSearchPurchase.internalId.searchValue = {clInternalID}
                clSearchPurchase.internalId.operator = SearchMultiSelectFieldOperator.anyOf
                clSearchPurchase.internalId.operatorSpecified = True

                ' If no purchase order comes back, reading its tranId below throws, and the outer
                ' Catch returns FAILED.
                Dim clNSPurchase As PurchaseOrder = clMyPurchase.getPurchase(clSearchPurchase, True)

                Dim clPurchase_Receive As New clsPurchase_Receive
                clPurchase_Receive._ConnectedDatabase = MYSQLDB
                ' The NetSuite receipt id is the key that ties this website row to the receipt
                ' across runs.
                clPurchase_Receive.receipt_external_id = clNSReceipt.internalId

                ' Check if it was stored using the id
                If clPurchase_Receive.id = 0 Then
                    ' The lookup by receipt_external_id finds the row stored by an earlier import
                    ' of the same receipt. A re-import therefore updates that row rather than
                    ' adding a second one.
                    clPurchase_Receive.id = clPurchase_Receive.GetIDByField(clNSReceipt.internalId, "receipt_external_id")
                End If

                If clPurchase_Receive.id = 0 Then
                    ' A receipt not seen before gets the next free purchase_id. The serial rows
                    ' below are attached through that value.
                    clPurchase_Receive.purchase_id = clPurchase_Receive.GetNextID("purchase_id", "")
                Else
                    ' An existing receipt is reloaded, so its stored purchase_id is reused by the
                    ' serial rows written below.
                    clPurchase_Receive.Load(clPurchase_Receive.id, Nothing)
                End If

                ' Update purchase details
                clPurchase_Receive.receipt_number = clNSReceipt.tranId
                clPurchase_Receive.purchasenumber = clNSPurchase.tranId
                clPurchase_Receive.purchase_date = clNSPurchase.createdDate
                clPurchase_Receive.receive_date = clNSReceipt.createdDate

                ' Get info for ItemReceipts
                Dim clPurchase_Serial As New clsPurchase_Serial
                clPurchase_Serial._ConnectedDatabase = MYSQLDB
                If clPurchase_Receive.id > 0 Then
                    ' Reset imported items so they can be reprocessed
                    clPurchase_Serial.ResetPurchaseItems(clPurchase_Receive.purchase_id, "")
                End If

                Dim dblTotalQty As Integer = 0
                Dim iTotalCount As Integer = 0
                Dim iLineNumber As Integer = 0
                Dim iOffsetNumber As Integer = 0

                ' A single object is reused for every serial row. Each field is reassigned for
                ' every assignment, and id comes from a fresh lookup each time, so no values carry
                ' over from the previous row.
                clPurchase_Serial = New clsPurchase_Serial

                ' Load costing information from original purchases
                ' Loop through items adding to dictionary
                For Each clInventoryItem As ItemReceiptItem In clNSReceipt.itemList.item

                    ' Lines with no inventory detail still advance the line number and the
                    ' quantity totals, but they add no serial rows.
                    iLineNumber += 1
                    iTotalCount += clInventoryItem.quantity
                    dblTotalQty += clInventoryItem.quantity

                    If Not IsNothing(clInventoryItem.inventoryDetail) Then
                        For Each clItem As com.netsuite.webservices.InventoryAssignment In clInventoryItem.inventoryDetail.inventoryAssignmentList.inventoryAssignment
                            ' Only assignments with a receipt inventory number, meaning a serial
                            ' or lot, become serial rows. Others are skipped without advancing the
                            ' offset.
                            If Not IsNothing(clItem.receiptInventoryNumber) Then
                                iOffsetNumber += 1
                                With clPurchase_Serial
                                    ._ConnectedDatabase = MYSQLDB

                                    ' typeid 1 marks serial rows that come from purchase receipts.
                                    ' The adjustment and transfer paths below write typeid 2.
                                    .typeid = 1
                                    .purchaseid = clPurchase_Receive.purchase_id
                                    ' myob_linenumber and lineid both get the receipt line
                                    ' position, counting from 1.
                                    .myob_linenumber = iLineNumber
                                    .lineid = iLineNumber
                                    .line_offset_id = iOffsetNumber
                                    ' The NetSuite item name is used as the sku, and the serial
                                    ' lookup and the stock-movement keys match on that same value.
                                    .sku = clInventoryItem.item.name
                                    .description = clInventoryItem.description
                                    .serial_no = clItem.receiptInventoryNumber

                                    .full_serial_no = .serial_no

                                    ' 3/1/2016 - Some values skipped due to an encoding error with characters in the bin name (ascii 130}
                                    If Not IsNothing(clItem.binNumber) Then
                                        .bin_number = clItem.binNumber.name
                                        ' The LOADING_BAY bin is stored by name but with external
                                        ' id 0, so it is not linked to a NetSuite bin id. Any
                                        ' other bin keeps its NetSuite internal id.
                                        If .bin_number = "LOADING_BAY" Then
                                            .bin_external_id = 0
                                        Else
                                            .bin_external_id = clItem.binNumber.internalId
                                        End If
                                    Else
                                        .bin_number = ""
                                        .bin_external_id = 0
                                    End If

                                    ' Finding an existing row for this serial and sku before Store
                                    ' lets a re-imported receipt reuse that row instead of adding
                                    ' a duplicate serial.
                                    .id = .GetIDBySerialSku(.serial_no, .sku)

                                    ' A failed serial store does not stop the loop. It sets
                                    ' SuccessStatus to FAILED, which later blocks the NetSuite
                                    ' external id update for this receipt.
                                    If Not .Store(True, "", False) Then
                                        SuccessStatus = TransferStatus.FAILED
                                    End If
                                End With
                            End If
                        Next
                    End If
                Next

                ' total_products holds the summed line quantities, total_recorded_serials the
                ' number of serial rows written, and total_tracked_products the number of receipt
                ' lines.
                clPurchase_Receive.total_products = dblTotalQty
                clPurchase_Receive.total_recorded_serials = iOffsetNumber
                clPurchase_Receive.total_tracked_products = iLineNumber

                ' Write the data to the database
                If Not clPurchase_Receive.Store(True, "", False) Then

                    ' The header store runs even when some serial rows failed, but a header
                    ' failure returns FAILED before NetSuite is touched.
                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name & ".Add()", ErrorSeverity.Error, "I couldn't transfer the receipt to the website", "Internal ID: " & clBasicReceipt.internalId)
                    Return TransferStatus.FAILED
                End If

                ' Update external id
                If SuccessStatus = (Not TransferStatus.FAILED) And clPurchase_Receive.id > 0 Then

                    clNSReceipt = New com.netsuite.webservices.ItemReceipt
                    clNSReceipt.internalId = clBasicReceipt.internalId
                    ' The external id is "IR" plus the website id, zero-padded to six digits. For
                    ' id 42, "00000000" and "42" join to "0000000042", whose last six characters
                    ' give "IR000042". An id longer than six digits keeps only its last six
                    ' digits.
                    clNSReceipt.externalId = "IR" & Right("00000000" & clPurchase_Receive.id, 6)
                    Dim clEXTCustomField As New com.netsuite.webservices.BooleanCustomFieldRef
                    clEXTCustomField.scriptId = "custbody_modified"
                    ' Clearing custbody_modified together with the external id marks the receipt
                    ' as imported in a single update.
                    clEXTCustomField.value = False

                    clCommon.AddToArray(Of com.netsuite.webservices.CustomFieldRef)(clNSReceipt.customFieldList, clEXTCustomField)

                    Application.DoEvents()

                    ' Attempt update 3x
                    Dim writeResponse As com.netsuite.webservices.WriteResponse = Nothing
                    ' Same retry rule as the other update loops: at most four RunUpdate calls.
                    ' NOTRETRY from the error handler fails immediately.
                    Dim attempts As Integer = 0
                    While True
                        Try
                            writeResponse = NETSUITE_CONNECTION.RunUpdate(clNSReceipt)
                            Exit While
                        Catch nex As Exception
                            If attempts > 2 Or clNSErrorHandler.HandleNetsuiteError(nex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.NOTRETRY Then
                                _LogErrors.AddGenericError(nex, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error, "Unhandled Error", "")
                                Return TransferStatus.FAILED
                            End If

                            attempts += 1
                        End Try
                    End While

                    Application.DoEvents()

                    ' Unlike the branch above, this one checks the write response. Only the first
                    ' status detail's message is logged. The website rows stay stored even though
                    ' NetSuite was not updated.
                    If Not writeResponse.status.isSuccess Then

                        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Critical, "I transferred a receipt  (" & clBasicReceipt.internalId & ") to the website, but I wasn't able to update it's external id in Netsuite, " & writeResponse.status.statusDetail(0).message, "")
                        Return TransferStatus.FAILED

                    End If
                Else
                    ' Reached when a serial row failed or the header got no id. The website rows
                    ' written so far remain, and NetSuite is left unchanged.
                    SuccessStatus = TransferStatus.FAILED
                End If

            End If

            Return SuccessStatus

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error, "Unhandled Error", "")
            Return TransferStatus.FAILED
        End Try

    End Function

    ''' <summary>
    ''' Copies website external ids onto NetSuite inventory number records. A saved search lists
    ''' NetSuite serials. clsPurchase_Serial.SetExternalIDs matches them to website rows and returns
    ''' internal-id to external-id pairs, and each pair is written back to NetSuite with retries.
    ''' Individual write failures are logged and counted, and the loop continues.
    ''' </summary>
    Protected Overridable Function UpdateSerialIDs(ByRef pwProgressWindow As RalleBex.ProgressWindow) As TransferStatus
        Try
            Dim iSerialSearchID As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.serial_search_id.Value

            If iSerialSearchID = 0 Then
                ' A saved search id of 0 switches this phase off, and RunFunction then returns
                ' NOT_ENABLED.
                Return TransferStatus.NOT_ENABLED
            End If

            Dim SuccessStatus As TransferStatus = Not TransferStatus.FAILED

            If bolGlobalCancel = True Then
                ' A cancel carried over from the stock-location phase is caught here and turned
                ' into FAILED.
                Return TransferStatus.FAILED
            End If

            Dim clMyPurchase As New clsPurchase_Serial
            clMyPurchase._ConnectedDatabase = MYSQLDB

            Dim clMyNSSerial As New Tables.NetsuiteTables.SerializedNetsuiteItem
            clMyNSSerial._NetSuiteConnection = NETSUITE_CONNECTION

            'Reset progress bar info
            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = "Updating Serial Records"
            pwProgressWindow.ProcessTask.Text = "Getting Serial List from Netsuite"

            Application.DoEvents()

            Dim clInvSearch As New com.netsuite.webservices.InventoryNumberSearchAdvanced
            clInvSearch.savedSearchId = iSerialSearchID

            ' The results come back as SearchRow entries, and each one is read below as an
            ' InventoryNumberSearchRow.
            Dim clInvCollection As SearchRow() = clMyNSSerial.getSearchResults(clInvSearch, 5)

            Dim dsInvCollection As New Dictionary(Of String, String)
            If IsNothing(clInvCollection) Then

                ' When the search returns Nothing, the messages logged by the serial table object
                ' are added to the warning, each with a leading comma, giving text like "Unable to
                ' get list of Serials from Netsuite ,msg1,msg2".
                Dim strErrors As String = ""
                If Not IsNothing(clMyNSSerial.LogErrors) Then
                    For Each ler As RalleBex.ErrorLogEntry In clMyNSSerial.LogErrors.LogEntries
                        strErrors &= "," & ler.Message
                    Next
                End If

                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, Trim("Unable to get list of Serials from Netsuite " & strErrors), "")
                Return TransferStatus.FAILED
            End If

            For Each InvItem As InventoryNumberSearchRow In clInvCollection
                ' The key is serial and item id joined by ":", for example "SN100:WIDGET", and the
                ' value is the inventory number's internal id. The first row for a key wins, and
                ' later duplicates and Nothing rows are skipped.
                If Not IsNothing(InvItem) AndAlso Not dsInvCollection.ContainsKey(InvItem.basic.inventoryNumber(0).searchValue & ":" & InvItem.itemJoin.itemId(0).searchValue) Then
                    dsInvCollection.Add(InvItem.basic.inventoryNumber(0).searchValue & ":" & InvItem.itemJoin.itemId(0).searchValue, InvItem.basic.internalId(0).searchValue.internalId)
                End If
            Next

            ' With no serials found, nothing is sent, and the phase returns the success value.
            If dsInvCollection.Count > 0 Then

                ' SetExternalIDs receives the serial:item map and returns the pairs to push, keyed
                ' by NetSuite internal id, with the website id as the value. A Nothing result
                ' skips the update loop.
                Dim dsResults As Dictionary(Of Integer, Integer) = clMyPurchase.SetExternalIDs(dsInvCollection)

                If Not IsNothing(dsResults) Then

                    ' Format progess bar
                    With pwProgressWindow.ProcessTaskProgressBar
                        .Value = 0
                        .Maximum = dsResults.Count
                        pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessName.Text & " (" & .Value & "/" & .Maximum & ")"
                        Application.DoEvents()
                    End With

                    For Each kvResult As KeyValuePair(Of Integer, Integer) In dsResults
                        ' A new InventoryNumber holding only internal and external id makes this a
                        ' sparse update that changes nothing else on the record.
                        Dim clWMSSerial As New com.netsuite.webservices.InventoryNumber
                        clWMSSerial.internalId = kvResult.Key
                        clWMSSerial.externalId = kvResult.Value

                        ' Retry loop for the update: a failing call is retried while iRetries is
                        ' 0, 1 or 2, so there are at most four calls. A NOTRETRY answer from the
                        ' error handler logs the error and fails the whole phase immediately.
                        Dim iRetries As Integer = 0
                        Dim rwResponse As com.netsuite.webservices.WriteResponse
                        Do
                            Try
                                rwResponse = NETSUITE_CONNECTION.RunUpdate(clWMSSerial)
                                Exit Do
                            Catch ex As Exception
                                If iRetries > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.NOTRETRY Then
                                    _LogErrors.AddGenericError(ex, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error, "Unhandled Error", "")
                                    Return TransferStatus.FAILED
                                Else
                                    iRetries += 1
                                End If
                            End Try
                        Loop

                        ' A rejected write counts as failed and sets SuccessStatus to FAILED, but
                        ' the loop goes on to the remaining serials.
                        If rwResponse.status.isSuccess = True Then
                            pwProgressWindow.Succeeded += 1
                        Else
                            pwProgressWindow.Failed += 1
                            Dim clStatusDetail As StatusDetail
                            For Each clStatusDetail In rwResponse.status.statusDetail
                                Dim SerialSku As String = ""
                                Dim info As KeyValuePair(Of String, String)
                                ' Linear search for the map entry whose internal id matches, so
                                ' the log can show the serial and sku. When there is no match, the
                                ' extra text is left out.
                                For Each info In dsInvCollection
                                    If info.Value = clWMSSerial.internalId Then
                                        SerialSku = info.Key
                                        Exit For
                                    End If
                                Next
                                If Not SerialSku = "" Then
                                    SerialSku = ", Serial/Sku: " & SerialSku
                                End If
                                ' One error entry is logged per status detail that NetSuite
                                ' returned for the rejected write.
                                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to update serial record, " & clStatusDetail.message, "Internal ID: " & clWMSSerial.internalId & ", External ID: " & clWMSSerial.externalId & SerialSku)
                            Next
                            SuccessStatus = TransferStatus.FAILED
                        End If

                        ' A cancel ends the loop, but the method returns SuccessStatus rather than
                        ' CANCELLED.
                        If bolGlobalCancel = True Then
                            Exit For
                        End If

                    Next

                End If

            End If

            'Update progress bar
            pwProgressWindow.ProcessTaskProgress.Text = "Done"

            Return SuccessStatus

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error", "")
            Return TransferStatus.FAILED
        End Try
    End Function


    ''' <summary>
    ''' Loads sku and bin pairs for non-serialized stock from a NetSuite item saved search into
    ''' clsNonSerialBin, adding only pairs not already stored, then calls RemoveOldIDs. Returns
    ''' CANCELLED on cancel during the fetch, FAILED on a load or store failure, and the success
    ''' value otherwise, including when no search is configured.
    ''' </summary>
    Protected Overridable Function TransferNonSerialStockLocations(ByRef pwProgressWindow As RalleBex.ProgressWindow) As TransferStatus
        Try
            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = "Transferring Non-Serialized Stock Locations"

            Dim SuccessStatus As TransferStatus = Not TransferStatus.FAILED

            ' Get a list of items that just need to update bin information
            Dim iInventoryCheckSearchID As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.noserial_inventory_transfer_search_id.Value

            If iInventoryCheckSearchID = 0 Then
                ' With no saved search configured, the phase returns the success value rather than
                ' NOT_ENABLED, so RunFunction goes on to the serialized phase.
                Return Not TransferStatus.FAILED
            End If

            Dim clItemsearch As New com.netsuite.webservices.ItemSearchAdvanced
            clItemsearch.savedSearchId = iInventoryCheckSearchID

            Dim clMyNonSerial As New Tables.NetsuiteTables.NonSerializedNetsuiteItem
            clMyNonSerial._NetSuiteConnection = NETSUITE_CONNECTION

            pwProgressWindow.ProcessTask.Text = "Loading Items from Netsuite"
            Application.DoEvents()

            ' retries is raised twice per pass. After a first Nothing result it goes to 1 and then
            ' 2; the second pass raises it to 3, the 3 < 3 test fails and the loop ends. The
            ' search therefore runs at most twice. A non-Nothing result ends the loop after the
            ' first pass.
            Dim retries As Integer = 0
            Dim clSearchCollection As SearchRow()
            Do
                retries += 1
                clSearchCollection = clMyNonSerial.getItemsFromSavedSearch(clItemsearch, 1)
                Application.DoEvents()
                If bolGlobalCancel = True Then
                    ' RunFunction stops on CANCELLED as well as FAILED.
                    Return TransferStatus.CANCELLED
                End If
                If Not (IsNothing(clSearchCollection) And retries < 3) Then
                    Exit Do
                End If
                retries += 1
            Loop

            ' Both attempts returned Nothing, so the phase logs a warning and fails.
            If IsNothing(clSearchCollection) Then
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unable to load Non-Serialized Stock Locations from Netsuite", "")
                Return TransferStatus.FAILED
            End If

            ' Format progess bar
            pwProgressWindow.ProcessTask.Text = pwProgressWindow.ProcessName.Text

            ' Maximum is the number of search rows. The label uses ProcessTask's text, which was
            ' just set to the process name.
            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                .Maximum = clSearchCollection.Count
                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & .Value & "/" & .Maximum & ")"
                Application.DoEvents()
            End With

            ' One object is reused for every row; sku, bin fields and id are all reset per row.
            Dim clNonSerialBin As New clsNonSerialBin
            clNonSerialBin._ConnectedDatabase = MYSQLDB

            If clSearchCollection.Count > 0 Then
                For Each clItem As ItemSearchRow In clSearchCollection
                    With clNonSerialBin
                        ' Each row holds one sku and one bin from the bin-on-hand join. Only the
                        ' first value of each field is read.
                        .sku = clItem.basic.itemId(0).searchValue
                        .bin_external_id = clItem.binOnHandJoin.binNumber(0).searchValue.internalId
                        .bin_number = clItem.binOnHandJoin.binNumber(0).searchValue.name
                        ' getID matches on sku and bin external id. A pair already stored is
                        ' counted as skipped and left unchanged, so a renamed bin with the same id
                        ' keeps its stored name.
                        .id = .getID(.sku, .bin_external_id)
                        If .id = 0 Then
                            If Not .Store(True, "", False) Then
                                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error, "Can't save non-serial record", "Sku:" & .sku)
                                pwProgressWindow.Failed += 1
                                SuccessStatus = TransferStatus.FAILED
                            Else
                                pwProgressWindow.Succeeded += 1
                            End If
                        Else
                            pwProgressWindow.Skipped += 1
                        End If

                    End With
                Next

                ' RemoveOldIDs is called only when the search returned rows, so an empty result
                ' leaves the stored bin table untouched.
                clNonSerialBin.RemoveOldIDs()

            End If

            'Update progress bar
            pwProgressWindow.ProcessTaskProgress.Text = "Done"

            Return SuccessStatus

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unhandled Error", "")
            Return TransferStatus.FAILED
        End Try
    End Function

    ''' <summary>
    ''' Loads serialized stock movements from a NetSuite transaction saved search and sends each row
    ''' by type to the adjustment, bin-transfer or inventory-transfer handler. The phase stops at
    ''' the first failure or on cancel, so the remaining transactions are handled by a later run.
    ''' </summary>
    Protected Overridable Function TransferStockLocations(ByRef pwProgressWindow As RalleBex.ProgressWindow) As TransferStatus

        'Reset progress bar info
        Try


            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = "Transferring Stock Locations"
            pwProgressWindow.ProcessTask.Text = "Loading Transactions from Netsuite"

            Dim SuccessStatus As TransferStatus = Not TransferStatus.FAILED


            Dim iInventoryTransfersSearchID As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.inventory_transfer_search_id.Value

            If iInventoryTransfersSearchID = 0 Then
                ' NOT_ENABLED here does not stop RunFunction, which goes on to the serial sync.
                Return TransferStatus.NOT_ENABLED
            End If

            ' Get a list of inventory transfers
            Dim clTransactionSearch As New com.netsuite.webservices.TransactionSearchAdvanced
            clTransactionSearch.savedSearchId = iInventoryTransfersSearchID

            ' The adjustment table object is used only to run the transaction saved search. Each
            ' handler fetches its own full record.
            Dim clTransNetsuiteTable As Tables.NetsuiteTables.NetsuiteTable = New Tables.NetsuiteTables.NetsuiteInventoryAdjustment
            clTransNetsuiteTable._NetSuiteConnection = NETSUITE_CONNECTION

            Application.DoEvents()

            ' If the search returns Nothing, reading Count below throws, and the outer Catch
            ' returns FAILED.
            Dim TransactionCollection As SearchRow() = clTransNetsuiteTable.getTransactionsFromSavedSearch(clTransactionSearch, 1)

            ' Format progess bar
            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                .Maximum = TransactionCollection.Count
                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & .Value & "/" & .Maximum & ")"
                Application.DoEvents()
            End With

            For Each TransItem As TransactionSearchRow In TransactionCollection

                ' The transaction type is lower-cased before matching, so "_binTransfer" matches
                ' "_bintransfer". Any other type is passed over without counting as success or
                ' failure.
                Select Case TransItem.basic.type(0).searchValue.ToString.ToLower
                    Case "_inventoryadjustment"
                        ' The internal id arrives as text and is converted with CInt. A handler's
                        ' returned status is tested directly as a condition.
                        If TransferInventoryAdjustment(CInt(TransItem.basic.internalId(0).searchValue.internalId)) Then
                            pwProgressWindow.Succeeded += 1
                        Else
                            SuccessStatus = TransferStatus.FAILED
                            pwProgressWindow.Failed += 1
                        End If
                    Case "_bintransfer"
                        If TransferBinTransfer(CInt(TransItem.basic.internalId(0).searchValue.internalId)) Then
                            pwProgressWindow.Succeeded += 1
                        Else
                            SuccessStatus = TransferStatus.FAILED
                            pwProgressWindow.Failed += 1
                        End If
                    Case "_inventorytransfer"
                        If TransferInventoryTransfer(CInt(TransItem.basic.internalId(0).searchValue.internalId)) Then
                            pwProgressWindow.Succeeded += 1
                        Else
                            SuccessStatus = TransferStatus.FAILED
                            pwProgressWindow.Failed += 1
                        End If
                End Select

                If bolGlobalCancel Then
                    ' CANCELLED makes RunFunction go on to UpdateSerialIDs, which then returns
                    ' FAILED because the cancel flag is set.
                    Return TransferStatus.CANCELLED
                End If

                ' The Failed counter is read after this phase's own Reset, so one failed
                ' transaction ends the loop.
                If pwProgressWindow.Failed > 0 Then
                    ' Stop trying if there is a failure
                    Exit For
                End If

            Next

            'Update progress bar
            pwProgressWindow.ProcessTaskProgress.Text = "Done"

            Return SuccessStatus

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unhandled Error", "")
            Return TransferStatus.FAILED
        End Try
    End Function

    ''' <summary>
    ''' Loads an inventory adjustment and collects, for each positive assignment with a receipt
    ''' serial and a bin, a "serial:item" key mapped to a Bin. SetBinExternalIDs applies that map to
    ''' the website serial rows. SaveInventoryTransferDetails then records the adjustment and marks
    ''' it in NetSuite.
    ''' </summary>
    Protected Function TransferInventoryAdjustment(ByVal iInternalID As Integer) As TransferStatus
        Try
            Dim dsSerialOrder As New Dictionary(Of String, com.netsuite.webservices.Bin)

            Dim clNSInventoryAdjustment As Tables.NetsuiteTables.NetsuiteTable = New Tables.NetsuiteTables.NetsuiteInventoryAdjustment
            clNSInventoryAdjustment._NetSuiteConnection = Me.NETSUITE_CONNECTION

            Dim clRecordRef As New com.netsuite.webservices.RecordRef

            clRecordRef.internalId = iInternalID
            clRecordRef.type = RecordType.inventoryAdjustment
            clRecordRef.typeSpecified = True

            ' If the adjustment cannot be loaded, reading inventoryList throws, and the Catch logs
            ' it and returns FAILED.
            Dim clNSAdjustment As com.netsuite.webservices.InventoryAdjustment = clNSInventoryAdjustment.getItem(clRecordRef)

            For Each InventoryItem As com.netsuite.webservices.InventoryAdjustmentInventory In clNSAdjustment.inventoryList.inventory
                ' Find positive stock adjustments with a bin number
                If Not IsNothing(InventoryItem.inventoryDetail) Then
                    For Each InventoryBatch In InventoryItem.inventoryDetail.inventoryAssignmentList.inventoryAssignment

                        ' Only assignments that add stock to a known bin count. Negative or zero
                        ' quantities leave the serial's stored bin unchanged.
                        If Not IsNothing(InventoryBatch.receiptInventoryNumber) AndAlso InventoryBatch.quantity > 0 And Not IsNothing(InventoryBatch.binNumber) Then
                            ' Create a new bin object

                            Dim clBin As New com.netsuite.webservices.Bin
                            clBin.internalId = InventoryBatch.binNumber.internalId
                            clBin.binNumber = InventoryBatch.binNumber.name

                            ' Dictionary.Add throws on a repeated "serial:item" key, so an
                            ' adjustment listing the same serial twice ends in the Catch and
                            ' returns FAILED. The transfer handlers below use the indexer instead,
                            ' where the last entry wins.
                            dsSerialOrder.Add(InventoryBatch.receiptInventoryNumber & ":" & InventoryItem.item.name, clBin)

                        End If
                    Next
                End If

            Next

            Dim clMySerialMain As New clsPurchase_Serial
            clMySerialMain._ConnectedDatabase = MYSQLDB

            ' Update serial records in database with bin details
            If Not clMySerialMain.SetBinExternalIDs(dsSerialOrder) Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to save serial numbers", "ID: " & iInternalID)
                Return TransferStatus.FAILED
            End If

            ' Compares the detail save's status with the success value. A CANCELLED or FAILED
            ' result therefore makes this comparison false.
            Return SaveInventoryTransferDetails(clNSAdjustment) = (Not TransferStatus.FAILED)

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error", "ID: " & iInternalID)
            Return TransferStatus.FAILED
        End Try
    End Function

    ''' <summary>
    ''' Loads a bin transfer, maps each positive issued serial to its destination bin by
    ''' "serial:item", applies the map through SetBinExternalIDs, and then saves and marks the
    ''' transfer through SaveInventoryTransferDetails.
    ''' </summary>
    Protected Function TransferBinTransfer(ByVal iInternalID As Integer) As TransferStatus
        Try

            ' Use this function in preference to the inventory transfer vs inventory adjustment options
            ' use the options below when direction is unknown or multiple

            ' Get inventory transfer for this bin transfer and update stock location info
            Dim dsSerialOrder As New Dictionary(Of String, com.netsuite.webservices.Bin)

            Dim clNSBinTransfer As Tables.NetsuiteTables.NetsuiteTable = New Tables.NetsuiteTables.NetsuiteBinTransfer
            clNSBinTransfer._NetSuiteConnection = Me.NETSUITE_CONNECTION

            Dim clRecordRef As New com.netsuite.webservices.RecordRef

            clRecordRef.internalId = iInternalID
            clRecordRef.type = RecordType.binTransfer
            clRecordRef.typeSpecified = True

            ' If the bin transfer cannot be loaded, reading inventoryList throws, and the Catch
            ' returns FAILED.
            Dim clNSTransfer As com.netsuite.webservices.BinTransfer = clNSBinTransfer.getItem(clRecordRef)

            ' A transfer with no inventory list still goes through SetBinExternalIDs with an empty
            ' map and is recorded and marked in NetSuite.
            If Not IsNothing(clNSTransfer.inventoryList) Then

                For Each InventoryItem As com.netsuite.webservices.BinTransferInventory In clNSTransfer.inventoryList.inventory
                    For Each InventoryBatch In InventoryItem.inventoryDetail.inventoryAssignmentList.inventoryAssignment

                        ' The serial comes from issueInventoryNumber, a record reference whose
                        ' name is the serial text. The bin taken is the destination bin.
                        If Not IsNothing(InventoryBatch.issueInventoryNumber) AndAlso _
                            InventoryBatch.quantity > 0 And Not IsNothing(InventoryBatch.toBinNumber) Then              ' Find positive stock adjustments with a bin number
                            ' Create a new bin object
                            Dim clBin As New com.netsuite.webservices.Bin
                            clBin.internalId = InventoryBatch.toBinNumber.internalId
                            clBin.binNumber = InventoryBatch.toBinNumber.name
                            Dim sKey As String = InventoryBatch.issueInventoryNumber.name & ":" & InventoryItem.item.name
                            ' If one serial and item appear in several assignments, the last
                            ' destination bin wins.
                            If dsSerialOrder.ContainsKey(sKey) Then
                                dsSerialOrder(sKey) = clBin
                            Else
                                dsSerialOrder.Add(sKey, clBin)
                            End If

                        End If
                    Next
                Next

            End If

            Dim clMySerialMain As New clsPurchase_Serial
            clMySerialMain._ConnectedDatabase = MYSQLDB

            ' Update serial records in database with bin details
            If Not clMySerialMain.SetBinExternalIDs(dsSerialOrder) Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to save serial numbers", "ID: " & iInternalID)
                Return TransferStatus.FAILED
            End If

            Return SaveInventoryTransferDetails(clNSTransfer) = (Not TransferStatus.FAILED)

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error", "ID: " & iInternalID)
            Return TransferStatus.FAILED
        End Try
    End Function

    ''' <summary>
    ''' Same flow as the bin transfer, for NetSuite inventory transfers: each positive issued serial
    ''' with a destination bin is mapped by "serial:item", applied to the website serial rows, and
    ''' the transfer is then saved and marked.
    ''' </summary>
    Protected Function TransferInventoryTransfer(ByVal iInternalID As Integer) As TransferStatus
        Try
            Dim dsSerialOrder As New Dictionary(Of String, com.netsuite.webservices.Bin)

            Dim clNSInventoryTransfer As Tables.NetsuiteTables.NetsuiteTable = New Tables.NetsuiteTables.NetsuiteInventoryTransfer
            clNSInventoryTransfer._NetSuiteConnection = Me.NETSUITE_CONNECTION

            Dim clRecordRef As New com.netsuite.webservices.RecordRef

            clRecordRef.internalId = iInternalID
            clRecordRef.type = RecordType.inventoryTransfer
            clRecordRef.typeSpecified = True

            ' The record is held as Object, so the members used below are resolved at run time. A
            ' missing member throws and ends in the Catch as FAILED.
            Dim clNSInventoryRecord As Object = clNSInventoryTransfer.getItem(clRecordRef)

            For Each InventoryItem In clNSInventoryRecord.inventoryList.inventory
                ' Find positive stock adjustments with a bin number
                If Not IsNothing(InventoryItem.inventoryDetail) Then
                    For Each InventoryBatch In InventoryItem.inventoryDetail.inventoryAssignmentList.inventoryAssignment

                        ' Both tests in the bracket are evaluated, but only after the serial check
                        ' passes. Assignments without a destination bin or with a zero or negative
                        ' quantity are ignored.
                        If Not IsNothing(InventoryBatch.issueInventoryNumber) AndAlso (InventoryBatch.quantity > 0 And Not IsNothing(InventoryBatch.toBinNumber)) Then
                            ' Create a new bin object
                            Dim clBin As New com.netsuite.webservices.Bin
                            clBin.internalId = InventoryBatch.toBinNumber.internalId
                            clBin.binNumber = InventoryBatch.toBinNumber.name

                            Dim sKey As String = InventoryBatch.issueInventoryNumber.name & ":" & InventoryItem.item.name
                            If dsSerialOrder.ContainsKey(sKey) Then
                                dsSerialOrder(sKey) = clBin
                            Else
                                dsSerialOrder.Add(sKey, clBin)
                            End If
                        End If
                    Next
                End If
            Next

            Dim clMySerialMain As New clsPurchase_Serial
            clMySerialMain._ConnectedDatabase = MYSQLDB

            ' Update serial records in database with bin details
            If Not clMySerialMain.SetBinExternalIDs(dsSerialOrder) Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to save serial numbers", "ID: " & iInternalID)
                Return TransferStatus.FAILED
            End If

            Return SaveInventoryTransferDetails(clNSInventoryRecord) = (Not TransferStatus.FAILED)

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error", "ID: " & iInternalID)
            Return TransferStatus.FAILED
        End Try
    End Function

    ''' <summary>
    ''' Stores or updates the clsInventoryTrans row for an adjustment, bin transfer or inventory
    ''' transfer, writes typeid 2 serial rows linked to that row's id, and then sends a sparse
    ''' update to NetSuite. That update sets the external id to the website id and either clears
    ''' custbody_modified or rewrites the memo. NetSuite is touched only after the website writes
    ''' succeed.
    ''' </summary>
    Protected Function SaveInventoryTransferDetails(ByVal NetsuiteRecord As Object) As TransferStatus
        Try

            Dim doTransfer As New clsInventoryTrans


            ' Check if I've already got the transfer record from the ID
            Dim clNSRecord As com.netsuite.webservices.Record

            Dim SuccessStatus As TransferStatus = Not TransferStatus.FAILED

            With doTransfer
                ._ConnectedDatabase = MYSQLDB

                ' Looking up by external_id finds the row from an earlier import of the same
                ' NetSuite record, so re-importing it updates that row.
                .id = .GetIDByField(NetsuiteRecord.internalid, "external_id")

                .external_id = NetsuiteRecord.internalid
                ' The stored type is the .NET class name of the NetSuite record, for example
                ' "InventoryAdjustment".
                .type = NetsuiteRecord.GetType.Name

                ' An empty record of the same type is created for the sparse update at the end. An
                ' unknown type fails here, before anything is stored.
                Select Case NetsuiteRecord.GetType.Name.ToLower
                    Case "inventoryadjustment"
                        clNSRecord = New com.netsuite.webservices.InventoryAdjustment
                    Case "bintransfer"
                        clNSRecord = New com.netsuite.webservices.BinTransfer
                    Case "inventorytransfer"
                        clNSRecord = New com.netsuite.webservices.InventoryTransfer
                    Case Else
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Record saved to DB but unable to set Netsuite external ID, unknown record type", "ID: " & NetsuiteRecord.internalid & ", Type: " & NetsuiteRecord.GetType.Name)
                        Return TransferStatus.FAILED
                End Select

                .tranid = NetsuiteRecord.tranId
                .trans_date = NetsuiteRecord.tranDate

                ' The header row is stored first, so its id exists for the serial rows' purchaseid
                ' and for the NetSuite external id.
                If Not .Store(True, "", False) Then

                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to save record to DB", "ID: " & NetsuiteRecord.internalid)
                    Return TransferStatus.FAILED
                Else

                    ' Update External ID in Netsuite record
                    Dim clEXTCustomField As New com.netsuite.webservices.BooleanCustomFieldRef
                    Select Case clNSRecord.GetType.Name.ToLower
                        Case "inventoryadjustment"
                            ' Late-bound assignment from Object. The record is known to be an
                            ' InventoryAdjustment because of the type check above.
                            Dim clInventoryAdjustment As com.netsuite.webservices.InventoryAdjustment = NetsuiteRecord

                            Dim iLineNumber As Integer = 0
                            ' Get purchases that I haven't already imported
                            Dim clMySerial As New clsPurchase_Serial
                            clMySerial._ConnectedDatabase = MYSQLDB

                            For Each InventoryItem As com.netsuite.webservices.InventoryAdjustmentInventory In clInventoryAdjustment.inventoryList.inventory
                                iLineNumber += 1
                                ' Here the offset restarts at 0 for each adjustment line, unlike
                                ' the receipt import, where it runs across the whole receipt.
                                Dim iOffsetNumber As Integer = 0

                                ' Find positive stock adjustments with a bin number
                                If InventoryItem.adjustQtyBy > 0 AndAlso Not IsNothing(InventoryItem.inventoryDetail) Then
                                    For Each InventoryBatch In InventoryItem.inventoryDetail.inventoryAssignmentList.inventoryAssignment
                                        If Not IsNothing(InventoryBatch.binNumber) Then
                                            iOffsetNumber += 1

                                            With clMySerial
                                                ' typeid 2 rows point through purchaseid to the
                                                ' clsInventoryTrans row, not to a purchase.
                                                .typeid = 2
                                                .purchaseid = doTransfer.id
                                                .myob_linenumber = iLineNumber
                                                .lineid = iLineNumber
                                                .line_offset_id = iOffsetNumber
                                                .bin_external_id = InventoryBatch.binNumber.internalId
                                                .bin_number = InventoryBatch.binNumber.name
                                                .sku = InventoryItem.item.name
                                                .serial_no = CStr(InventoryBatch.receiptInventoryNumber)
                                                .full_serial_no = .serial_no
                                                '  Cannot order exports if it doesn't reference a purchase
                                                ' Functionality removed to resolve legacy issue where inventory adjustment gets typeid 1.  This caused serial numbers to
                                                'get updated with incorrect lineid incorrectly updating latest serial with base sku
                                                'modified to check on serial and SKU and avoid duplicate errors
                                                .id = .GetIDBySerialSku(.serial_no, .sku)

                                                Application.DoEvents()

                                                If bolGlobalCancel = True Then
                                                    Return TransferStatus.CANCELLED
                                                End If

                                                ' Only serials with no existing row for this serial
                                                ' and sku are queued. Rows already stored are left
                                                ' as they are, unlike SaveInventoryDetails, which
                                                ' stores existing rows again.
                                                If .id = 0 Then
                                                    If Not .AddToBatch() Then
                                                        Return TransferStatus.FAILED
                                                    End If
                                                End If
                                            End With
                                        End If

                                        Application.DoEvents()

                                        If bolGlobalCancel = True Then
                                            ' A cancel returns before the batch is stored, so none
                                            ' of this adjustment's new serial rows are written.
                                            ' The header row stored above remains, and NetSuite is
                                            ' not marked.
                                            Return TransferStatus.CANCELLED
                                        End If

                                    Next
                                End If

                                Application.DoEvents()

                                If bolGlobalCancel Then
                                    Return TransferStatus.CANCELLED
                                End If
                            Next

                            ' Store batch items
                            If clMySerial.BatchCount() > 0 Then
                                If Not clMySerial.StoreBatch(False) Then
                                    SuccessStatus = TransferStatus.FAILED
                                End If
                            End If

                            CType(clNSRecord, com.netsuite.webservices.InventoryAdjustment).internalId = NetsuiteRecord.internalid
                            ' The external id becomes the website transfer id, tying the NetSuite
                            ' adjustment to its stored row.
                            CType(clNSRecord, com.netsuite.webservices.InventoryAdjustment).externalId = doTransfer.id
                            clEXTCustomField.scriptId = "custbody_modified"
                            clEXTCustomField.value = False

                            clCommon.AddToArray(Of com.netsuite.webservices.CustomFieldRef)(CType(clNSRecord, com.netsuite.webservices.InventoryAdjustment).customFieldList,
                                                                                            clEXTCustomField)


                        Case "bintransfer"
                            Dim sMemo As String = ""
                            Dim clNsTransfer As com.netsuite.webservices.BinTransfer = CType(NetsuiteRecord, com.netsuite.webservices.BinTransfer)

                            ' Get purchases that I haven't already imported
                            Dim iLineNumber As Integer = 0
                            If Not IsNothing(clNsTransfer.inventoryList) Then
                            For Each clInventoryItem As com.netsuite.webservices.BinTransferInventory In clNsTransfer.inventoryList.inventory
                                iLineNumber += 1
                                ' Each transfer line is saved through SaveInventoryDetails with
                                ' its position, counting from 1, as the line number. A false
                                ' result logs the item name and ends this method.
                                If Not SaveInventoryDetails(iLineNumber, clInventoryItem.inventoryDetail.inventoryAssignmentList.inventoryAssignment, clInventoryItem.item.name, doTransfer.id) Then
                                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to add/update serial records: " & clNSRecord.GetType.Name.ToLower, "ID: " & NetsuiteRecord.internalid & ", Item: " & clInventoryItem.item.name)
                                    Return TransferStatus.FAILED Or SuccessStatus = TransferStatus.FAILED
                                End If

                                Application.DoEvents()

                                ' SaveInventoryDetails returns True when it sees a cancel right
                                ' after a serial lookup. This check is what turns that case into
                                ' CANCELLED.
                                If bolGlobalCancel Then
                                    Return TransferStatus.CANCELLED
                                End If

                            Next
                            End If

                            If Not IsNothing(clNsTransfer.memo) Then
                                sMemo = clNsTransfer.memo
                            Else
                                sMemo = ""
                            End If

                            ' Check for retry before removing extra info
                            Dim iPos As Integer
                            ' The first "retry", matched without regard to case, is cut out and
                            ' the two sides are rejoined with one space. Example: "Move stock
                            ' RETRY T:old" becomes "Move stock T:old".
                            If sMemo.ToLower().Contains("retry") Then
                                iPos = sMemo.ToLower.IndexOf("retry")
                                If iPos >= 0 Then
                                    sMemo = Trim(Trim(sMemo.Substring(0, iPos)) & " " & Trim(sMemo.Substring(iPos + 5)))
                                End If
                            End If

                            ' Get rid of the text and remove any previous external ID, it's not important
                            If sMemo.Contains("T:") Then
                                ' Everything from the first "T:" is dropped, matched with case.
                                ' Continuing the example, "Move stock T:old" becomes "Move stock".
                                sMemo = Trim(sMemo.Substring(0, sMemo.IndexOf("T:")))
                            End If

                            ' Mark the record as imported by updating the memo and external ID
                            CType(clNSRecord, com.netsuite.webservices.BinTransfer).internalId = NetsuiteRecord.internalid
                            CType(clNSRecord, com.netsuite.webservices.BinTransfer).externalId = doTransfer.id
                            ' The memo then ends in " T:" followed by the current time as
                            ' formatted by clCommon.MYSQLDate, so a re-import replaces the old
                            ' stamp rather than adding another one.
                            CType(clNSRecord, com.netsuite.webservices.BinTransfer).memo = sMemo & " T:" & clCommon.MYSQLDate(Now)
                        Case "inventorytransfer"

                            ' Get purchases that I haven't already imported

                            Dim clInventoryTransfer As com.netsuite.webservices.InventoryTransfer = CType(NetsuiteRecord, com.netsuite.webservices.InventoryTransfer)

                            Dim iLineNumber As Integer = 0
                            ' Unlike the bin-transfer case, there is no check that inventoryList
                            ' is present. A transfer without one throws, and the Catch returns
                            ' FAILED.
                            For Each clInventoryItem As com.netsuite.webservices.InventoryTransferInventory In clInventoryTransfer.inventoryList.inventory
                                iLineNumber += 1

                                ' Each line's assignments are saved as typeid 2 serial rows under
                                ' this transfer's website id.
                                If Not SaveInventoryDetails(iLineNumber, clInventoryItem.inventoryDetail.inventoryAssignmentList.inventoryAssignment, clInventoryItem.item.name, doTransfer.id) Then
                                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to add/update serial records: " & clNSRecord.GetType.Name.ToLower, "ID: " & NetsuiteRecord.internalid & ", Item: " & clInventoryItem.item.name)
                                    Return TransferStatus.FAILED Or SuccessStatus = TransferStatus.FAILED
                                End If

                                Application.DoEvents()

                                If bolGlobalCancel Then
                                    Return TransferStatus.CANCELLED
                                End If

                            Next

                            CType(clNSRecord, com.netsuite.webservices.InventoryTransfer).internalId = NetsuiteRecord.internalid
                            CType(clNSRecord, com.netsuite.webservices.InventoryTransfer).externalId = doTransfer.id
                            clEXTCustomField.scriptId = "custbody_modified"
                            clEXTCustomField.value = False

                            clCommon.AddToArray(Of com.netsuite.webservices.CustomFieldRef)(CType(clNSRecord, com.netsuite.webservices.InventoryTransfer).customFieldList, clEXTCustomField)

                        Case Else
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to save record to Netsuite, unknown transaction type: " & clNSRecord.GetType.Name.ToLower, "ID: " & NetsuiteRecord.internalid)
                            Return TransferStatus.FAILED
                    End Select

                    ' Only the adjustment case can reach here with FAILED, after its batch store
                    ' failed. NetSuite is then left unmarked.
                    If SuccessStatus = TransferStatus.FAILED Then
                        Return SuccessStatus
                    End If

                    ' Attempt update 3x
                    Dim writeResponse As com.netsuite.webservices.WriteResponse
                    ' Retry loop: a failing call is retried while attempts is 0, 1 or 2, so there
                    ' are at most four RunUpdate calls. A NOTRETRY answer from the handler ends
                    ' with FAILED at once.
                    Dim attempts As Integer = 0
                    While True
                        Try
                            writeResponse = NETSUITE_CONNECTION.RunUpdate(clNSRecord)
                            Exit While
                        Catch nex As Exception
                            If attempts > 2 Or clNSErrorHandler.HandleNetsuiteError(nex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.NOTRETRY Then
                                _LogErrors.AddGenericError(nex, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Error, "Unhandled Error", "")
                                Return TransferStatus.FAILED
                            End If
                            attempts += 1
                        End Try
                    End While
                    If writeResponse.status.isSuccess Then

                        Return SuccessStatus

                    Else

                        ' Every status detail is logged. The website rows stay stored even though
                        ' the NetSuite record was not marked.
                        For Each clStatusDetail In writeResponse.status.statusDetail
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Record saved to DB but unable to set Netsuite external ID, " & clStatusDetail.message, "ID: " & NetsuiteRecord.internalid)
                        Next
                        Return TransferStatus.FAILED

                    End If

                End If

            End With

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error", "ID: " & NetsuiteRecord.internalid)
            Return TransferStatus.FAILED
        End Try
    End Function

    ''' <summary>
    ''' Writes typeid 2 serial rows for one transfer line's assignments. Assignments without an
    ''' issued serial are skipped, existing serial/sku rows are stored again at once, and new ones
    ''' are queued and stored in one batch at the end. Returns False on any store failure, on an
    ''' exception (without logging), or on a cancel seen at the end of an assignment.
    ''' </summary>
    Protected Overridable Function SaveInventoryDetails(ByVal iLineNumber As Integer, ByVal clInventoryAssignmentList() As com.netsuite.webservices.InventoryAssignment, ByVal sSKU As String, ByVal iPurchaseID As Integer) As Boolean
        Try

            Dim iOffsetNumber As Integer = 0
            Dim clMySerial As New clsPurchase_Serial
            clMySerial._ConnectedDatabase = MYSQLDB

            For Each InventoryBatch As com.netsuite.webservices.InventoryAssignment In clInventoryAssignmentList
                ' The offset advances for every assignment, including those skipped for having no
                ' serial, so line_offset_id is the assignment's position in the list, counting
                ' from 1.
                iOffsetNumber += 1
                If Not IsNothing(InventoryBatch.issueInventoryNumber) Then
                    With clMySerial
                        ' Modifications for serial warehouse transfers
                        .typeid = 2
                        .purchaseid = iPurchaseID
                        .myob_linenumber = iLineNumber
                        .lineid = iLineNumber
                        .line_offset_id = iOffsetNumber

                        If Not IsNothing(InventoryBatch.toBinNumber) Then
                            .bin_external_id = InventoryBatch.toBinNumber.internalId
                            .bin_number = InventoryBatch.toBinNumber.name
                        Else
                            ' With no destination bin, the serial row is stored with an empty bin
                            ' and external id 0.
                            .bin_external_id = 0
                            .bin_number = ""
                        End If

                        .sku = sSKU
                        .serial_no = InventoryBatch.issueInventoryNumber.name

                        .full_serial_no = .serial_no

                        ' Cannot order exports if it doesn't reference a purchase
                        ' Functionality removed to resolve legacy issue where inventory adjustment gets typeid 1.  This caused serial numbers to
                        'get updated with incorrect lineid incorrectly updating latest serial with base sku
                        'modified to check on serial and SKU and avoid duplicate errors

                        .id = .GetIDBySerialSku(.serial_no, .sku)

                        Application.DoEvents()

                        If bolGlobalCancel Then
                            ' Returning True here lets the caller reach its own cancel check and
                            ' return CANCELLED. Rows queued so far are not stored.
                            Return True
                        End If

                        ' Updates of existing serials are written immediately, while new serials
                        ' wait for the batch. Stopping partway therefore keeps earlier updates but
                        ' drops queued inserts.
                        If .id = 0 Then
                            If Not .AddToBatch() Then
                                Return False
                            End If
                        Else
                            If Not .Store(True, "", False) Then
                                Return False
                            End If
                        End If
                    End With
                End If

                Application.DoEvents()

                If bolGlobalCancel Then
                    ' A cancel noticed at the end of an assignment returns False, so the caller
                    ' logs it as a failure.
                    Return False
                End If

            Next

            ' Save Order Items
            If clMySerial.BatchCount() > 0 Then
                If Not clMySerial.StoreBatch(False) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            ' The exception is not logged here. The caller logs a failure naming the record and
            ' item.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds the NetSuite customer whose external id matches either a padded card id or the
    ''' configured cash customer, chosen by the cash-customer option. When no match is found, a
    ''' cash-customer lookup returns an empty Customer, and every other case returns Nothing.
    ''' </summary>
    Public Overridable Function getCustomerRecord(ByVal sCardIdentification As String, ByVal sHeader As String, ByVal sOrderID As String, ByVal bGuest As Boolean, Optional ByVal sCustomerID As String = "") As com.netsuite.webservices.Customer
        ' Current customer ID coming from:
        ' oi.customerid & "-" & oi.customerid2

        Try
            Dim clNSCustomer As com.netsuite.webservices.Customer
            Dim clRecordRef As com.netsuite.webservices.RecordRef

            ' Prepare default company number
            Try
                ' Pads the card id so that header and number together are eight characters.
                ' Example: header "C" and card "123" give "0000000123", whose last seven
                ' characters give "C0000123". A header longer than eight makes Right throw, and
                ' the empty Catch keeps the value as passed.
                sCardIdentification = sHeader & Right("0000000" & sCardIdentification, 8 - Len(sHeader))
                If sCustomerID.Trim.Length > 0 Then
                    ' A non-empty sCustomerID replaces the padded card id entirely.
                    sCardIdentification = sCustomerID
                End If
            Catch ex As Exception

            End Try

            ' Val reads the leading number from the option text, so a non-numeric value gives 0
            ' before CInt.
            Dim iCashCustomer As Integer = CInt(Val(VALRALIA_OPTIONS.Accounting.Current.Sales.cash_customer))
            Dim sCashCustomerID As String = VALRALIA_OPTIONS.Accounting.Current.Sales.cash_customer_id.Trim
            Dim bolIsCashCustomer As Boolean = False

            ' Instead of using 0 use the cash customer choices rather than the naming conventions as it's does not provide enough flexibility
            Dim clMyCustomer As New Tables.NetsuiteTables.NetsuiteCustomer
            clMyCustomer._NetSuiteConnection = NETSUITE_CONNECTION

            Dim clCustomerSearch As New com.netsuite.webservices.CustomerSearchBasic
            clCustomerSearch.externalId = New com.netsuite.webservices.SearchMultiSelectField
            ' The customer search is an anyOf match on external id, against the single reference
            ' built below.
            clCustomerSearch.externalId.operator = SearchMultiSelectFieldOperator.anyOf
            clCustomerSearch.externalId.operatorSpecified = True

            clRecordRef = New com.netsuite.webservices.RecordRef
            Select Case iCashCustomer
                ' With the "always" option, every sale resolves to the configured cash customer's
                ' external id, whatever card was passed.
                Case RalleBex.Tables.GenericEntites.GEAccountingSystem.CashCustomerOption.CASH_CUST_OPT_ALWAYS
                    clRecordRef.externalId = sCashCustomerID
                    bolIsCashCustomer = True
                Case RalleBex.Tables.GenericEntites.GEAccountingSystem.CashCustomerOption.CASH_CUST_OPT_CASH_SALES
                    ' With the cash-sales option, only guest orders use the cash customer; other
                    ' orders match on their card id.
                    If bGuest Then
                        clRecordRef.externalId = sCashCustomerID
                        bolIsCashCustomer = True
                    Else
                        clRecordRef.externalId = sCardIdentification
                    End If
                Case RalleBex.Tables.GenericEntites.GEAccountingSystem.CashCustomerOption.CASH_CUST_OPT_NEVER
                    clRecordRef.externalId = sCardIdentification
                Case RalleBex.Tables.GenericEntites.GEAccountingSystem.CashCustomerOption.CASH_CUST_OPT_NOT_IN_MYOB
                    clRecordRef.externalId = sCardIdentification
                    ' The not-in-accounting-system option is handled as a direct card match, with
                    ' a warning logged on each call.
                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Sorry, not in Netsuite is not an option for Netsuite at the moment, using direct match (" & sCardIdentification & ")", "")
                Case RalleBex.Tables.GenericEntites.GEAccountingSystem.CashCustomerOption.CASH_CUST_OPT_GENERATE
                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Sorry, generate is not an option for Netsuite (" & sCardIdentification & ")", "")
                    ' The generate option returns Nothing before any search is made.
                    Return Nothing
            End Select

            clCustomerSearch.externalId.searchValue = {clRecordRef}
            clNSCustomer = clMyCustomer.getCustomerBySearch(clCustomerSearch, False)
            If IsNothing(clNSCustomer) Then
                If bolIsCashCustomer Then
                    ' An empty Customer lets callers tell "cash customer not found" apart from the
                    ' Nothing returned for other misses.
                    Return New Customer
                Else
                    Return Nothing
                End If
            End If

            Return clNSCustomer
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Every call returns an empty string.
    ''' </summary>
    Protected Function getNetsuiteTermsID(ByVal drDataRow As DataRow) As String
        Try
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Holds the four values parsed from one product attribute entry of a website order line.
    ''' </summary>
    Protected Class VirutemartSaleItemAttributes
        Public id As Double
        Public unknown_field As Double
        Public customfieldtype As String
        Public customsforall_id As Double

        Public Function ParseParams(ByVal sAttribute As String) As Boolean
            Try
                ' The fields are reset first, so a parse that fails partway keeps only the values
                ' read before the failure, never values from an earlier call.
                id = 0
                unknown_field = 0
                customfieldtype = ""
                customsforall_id = 0

                ' Braces and double quotes are removed and the rest is split on ":". Example:
                ' {"12":"0":"S":"34"} becomes 12:0:S:34, giving id 12, unknown_field 0,
                ' customfieldtype "S" and customsforall_id 34. Fewer than four parts, or a
                ' non-numeric part, make ParseParams return False.
                sAttribute = sAttribute.Replace("{", "").Replace("}", "").Replace("""", "")
                Dim arrValues() As String = sAttribute.Split(":")

                id = CDbl(arrValues(0))
                unknown_field = CDbl(arrValues(1))
                customfieldtype = arrValues(2)
                customsforall_id = CDbl(arrValues(3))

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Splits one order line into the base item plus one extra line per priced attribute. Each
    ''' extra line gets the attribute price times the line quantity, and that amount is taken off
    ''' the base line. The base line and then the extras are appended to the ByRef clItemList.
    ''' Returns False on any exception.
    ''' </summary>
    Protected Function SplitOrderItemByAttributes(ByRef clItemList() As com.netsuite.webservices.SalesOrderItem, ByVal CurrentItemLine As com.netsuite.webservices.SalesOrderItem, _
                                                    ByVal drDataRow As DataRow, ByVal VirtuemartUserID As Integer, ByVal dblRate As Double) As Boolean
        Try
            Dim clMyNSItem As New Tables.NetsuiteTables.SerializedNetsuiteItem
            clMyNSItem._NetSuiteConnection = NETSUITE_CONNECTION

            ' Get the additional product attributes
            Dim arrProductAttributes() As String = drDataRow.Item("product_attribute").ToString.Split(",")

            Dim dblTotalPrice As Double = Val(drDataRow.Item("product_item_price"))

            Dim dblAdditionalCharges As Double = 0

            Dim clMyProductPriceInfo As New VM2_ProductPrice
            clMyProductPriceInfo._ConnectedDatabase = MYSQLDB

            ' Added quantity to price call
            clMyProductPriceInfo.getProductPrice(drDataRow.Item("virtuemart_product_id"), VirtuemartUserID, drDataRow.Item("product_quantity"))

            Dim clMyAttribute As New VirutemartSaleItemAttributes
            Dim clMyCustomField As New VM2_ProductCustomFields
            clMyCustomField._ConnectedDatabase = MYSQLDB

            Dim clMyCF As New VM2_ProductCustomPlgCustomsforall
            clMyCF._ConnectedDatabase = MYSQLDB

            Dim clMyCVs As New VM2_CustomsforAllValues
            clMyCVs._ConnectedDatabase = MYSQLDB

            Dim clSearchItem As New com.netsuite.webservices.ItemSearchBasic
            Dim clAdditionalItems() As com.netsuite.webservices.SalesOrderItem = Nothing

            For Each sAttrib As String In arrProductAttributes
                ' Entries that fail to parse are skipped and add no line or charge.
                If clMyAttribute.ParseParams(sAttrib) Then
                    ' Add surcharge
                    clMyCF.Load(clMyAttribute.customsforall_id, "")
                    clMyCVs.Load(Val(clMyCF.customsforall_value_id), "")
                    clMyCustomField.Load(Val(clMyCF.customfield_id), "")


                    ' Only attributes with a positive price become separate lines. Free attributes
                    ' stay part of the base item.
                    If Val(clMyCustomField.customfield_price) > 0 Then

                        clSearchItem.itemId = New com.netsuite.webservices.SearchStringField
                        clSearchItem.itemId.searchValue = clMyCVs.customsforall_value_label
                        clSearchItem.itemId.operator = com.netsuite.webservices.SearchStringFieldOperator.[is]
                        clSearchItem.itemId.operatorSpecified = True

                        ' The NetSuite item is found by an exact match on the value label. If
                        ' nothing is found, reading its internal id throws and the method returns
                        ' False.
                        Dim clMyNSSaleItem As Object = clMyNSItem.getItemBySearch(clSearchItem)

                        ' Add item to item list
                        Dim clNewSaleInvoiceItem As New com.netsuite.webservices.SalesOrderItem
                        ' Example: an attribute price of 5 on a line of quantity 2 adds 10 to the
                        ' charges taken off the base line.
                        dblAdditionalCharges += Val(clMyCustomField.customfield_price) * CurrentItemLine.quantity

                        ' Split item

                        ' New item with price increase
                        With clNewSaleInvoiceItem
                            .item = New com.netsuite.webservices.RecordRef
                            .item.internalId = clMyNSSaleItem.internalID
                            .description = clMyCVs.customsforall_value_name & " for " & drDataRow.Item("order_item_sku").ToString
                            .quantity = CurrentItemLine.quantity
                            .quantitySpecified = True
                            .quantityCommitted = CurrentItemLine.quantity
                            .quantityCommittedSpecified = True
                            ' The price is formatted to two decimals without digit grouping, so
                            ' 1234.5 becomes "1234.50". The amount is that price times the
                            ' quantity, formatted the same way.
                            .vsoePrice = FormatNumber(Val(clMyCustomField.customfield_price), 2, , , TriState.False)
                            .amount = FormatNumber(Val(.vsoePrice) * .quantity, 2, , , TriState.False)
                            .amountSpecified = True
                            ' Tax on each extra line is its amount times dblRate, and the extra
                            ' line uses the base line's tax code.
                            .taxAmount = .amount * dblRate
                            .taxAmountSpecified = True
                            .taxCode = CurrentItemLine.taxCode
                        End With

                        AddToArray(Of com.netsuite.webservices.SalesOrderItem)(clAdditionalItems, clNewSaleInvoiceItem)

                    End If

                End If

            Next

            If dblAdditionalCharges > 0 Then
                ' Reduce price charged
                CurrentItemLine.amount -= dblAdditionalCharges
                CurrentItemLine.taxAmount = CurrentItemLine.amount * dblRate

            End If

            ' The base line is appended before its extra lines, so each attribute line follows the
            ' item it belongs to in clItemList.
            AddToArray(Of com.netsuite.webservices.SalesOrderItem)(clItemList, CurrentItemLine)

            ' Add sub sale items to list
            If Not IsNothing(clAdditionalItems) Then
                For Each clSplitSaleItem As com.netsuite.webservices.SalesOrderItem In clAdditionalItems
                    AddToArray(Of com.netsuite.webservices.SalesOrderItem)(clItemList, clSplitSaleItem)
                Next
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
