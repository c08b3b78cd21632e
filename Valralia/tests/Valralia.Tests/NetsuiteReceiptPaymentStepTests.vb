Imports RalleBex.com.netsuite.webservices

''' <summary>
''' The NetSuite-to-VirtueMart item receipt and payment steps against the NetSuite stand-in (stubs/HostStandIn on
''' 127.0.0.1:8085) and a VirtueMart shop of their own on the local MariaDB (stubs/mariadb/virtuemart.sql, virtuemart_netsuite.sql).
''' </summary>
Public Class NetsuiteReceiptPaymentStepTests
    Private Const DATABASE As String = "valralia_ns_receipt_tests"
    ''' <summary>
    ''' Setup assigns this field and RunStep reads it, so each test calls Setup first. xUnit creates
    ''' a new instance of the class for each test.
    ''' </summary>
    Private _MySQL As RalleBex.Tables.clsMYSQL_NET

    <Fact>
    Public Sub AnItemReceiptOfAPurchaseBecomesAWebsiteReceiptWithItsSerials()
        ' iID is both the profile id and the id of the saved searches each test adds.
        Dim iID As Integer = New Random().Next(1000, 1000000)
        Dim oNetsuite = Setup(iID)
        With Valralia.VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts
            .transfer_receipt = True
            .receipt_saved_search = iID
            ' The stock location and serial stages are off, as the option form stores them when unset.
            .noserial_inventory_transfer_search_id = 0
            .inventory_transfer_search_id = 0
            .serial_search_id = 0
        End With
        ' The three-part key path puts enable_transfer_receipts under the profile's custom\landera
        ' key.
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "custom", "landera"}, "enable_transfer_receipts", "true")

        ' A purchase order in NetSuite, received with one line of two units, one of them serialised into a bin.
        ' (The proxy's RecordType holds no purchaseOrder, so the add's reply can't be read here: the order is found as the step finds it.)
        Try
            ' Only InvalidOperationException is caught. Any other failure of the add still fails
            ' the test.
            oNetsuite.RunAdd(New PurchaseOrder With {.externalId = "PO" & iID})
        Catch ex As InvalidOperationException
        End Try
        ' The purchase order is looked up by its externalId to obtain the internal id that the
        ' receipt is created from.
        Dim sPurchase As String = New RalleBex.Tables.NetsuiteTables.NetsuitePurchaseOrder With {._NetSuiteConnection = oNetsuite}.getPurchase(New TransactionSearchBasic With {
            .externalId = New SearchMultiSelectField With {.searchValue = {New RecordRef With {.externalId = "PO" & iID}}, .operator = SearchMultiSelectFieldOperator.anyOf, .operatorSpecified = True}}).internalId
        ' The receipt comes from that purchase. It has one line of 2 units, one assignment with
        ' serial "SN" & iID in bin A1, and custbody_modified set to true.
        Dim oReceipt As WriteResponse = oNetsuite.RunAdd(New ItemReceipt With {
            .createdFrom = New RecordRef With {.internalId = sPurchase, .name = "Purchase Order #" & sPurchase},
            .itemList = New ItemReceiptItemList With {.item = {New ItemReceiptItem With {.item = New RecordRef With {.internalId = "9", .name = "SKU-" & iID}, .description = "Widget", .quantity = 2,
                .inventoryDetail = New InventoryDetail With {.inventoryAssignmentList = New InventoryAssignmentList With {.inventoryAssignment = {
                    New InventoryAssignment With {.receiptInventoryNumber = "SN" & iID, .binNumber = New RecordRef With {.internalId = "55", .name = "A1"}}}}}}}},
            .customFieldList = {New BooleanCustomFieldRef With {.scriptId = "custbody_modified", .value = True}}})
        Assert.True(oReceipt.status.isSuccess)
        Dim sReceipt As String = CType(oReceipt.baseRef, RecordRef).internalId
        ' The search with id iID selects exactly this receipt by its internal id.
        NetsuiteCustomerStockStepTests.AddSavedSearches(<savedSearch internalId=<%= iID %> searchType="transaction" name="Receipts to copy">
                           <internalId operator="anyOf"><searchValue internalId=<%= sReceipt %>/></internalId></savedSearch>)

        ' No serial search is set, so the last stage reports NOT_ENABLED (and nothing failed).
        Assert.Equal(IxraVel.TransferStatus.NOT_ENABLED, RunStep(New Valralia.clsVM_to_NS_TransferItemReceipts, oNetsuite, iID))
        ' Expected "purchase id/2/A1": the purchase's internal id, the line's 2 units and the
        ' bin's name. Scalar binds the receipt id to @name and the serial to @serial.
        Assert.Equal(sPurchase & "/2/A1", Scalar("SELECT CONCAT(r.purchasenumber, '/', r.total_products, '/', s.bin_number) FROM jos_us_purchase_receive r " &
                                                 "JOIN jos_us_purchase_serial s ON s.purchaseid = r.purchase_id WHERE r.receipt_external_id = @name AND s.serial_no = @serial", sReceipt, "SN" & iID))
        ' The receipt is read back from NetSuite after the run.
        Dim oBack As ItemReceipt = oNetsuite.RunGet(New RecordRef With {.internalId = sReceipt, .type = RecordType.itemReceipt, .typeSpecified = True}).record
        ' After the step, the receipt's externalId is expected to begin with "IR".
        Assert.StartsWith("IR", oBack.externalId)
    End Sub

    <Fact>
    Public Sub APaidInvoiceOfAWebsiteOrderSetsTheOrdersPayment()
        Dim iID As Integer = New Random().Next(1000, 1000000)
        Dim oNetsuite = Setup(iID)
        With Valralia.VALRALIA_OPTIONS.Accounting.Netsuite.GetSalesOpts
            .transfer_payments = True
            ' The paid search is iID and the partly paid search is iID + 1; both are added below.
            .paid_invoice_search_id = iID
            .partially_paid_invoice_search_id = iID + 1
        End With

        ' The website order in NetSuite, invoiced for 36.50, and the same order in the shop, not yet paid.
        Dim sOrder As String = CType(oNetsuite.RunAdd(New SalesOrder With {.externalId = "W" & iID, .entity = New RecordRef With {.internalId = "7"}}).baseRef, RecordRef).internalId
        ' The invoice is created from the sales order, with one line of 36.50.
        Dim oInvoice As WriteResponse = oNetsuite.RunAdd(New Invoice With {.entity = New RecordRef With {.internalId = "7"}, .createdFrom = New RecordRef With {.internalId = sOrder},
            .itemList = New InvoiceItemList With {.item = {New InvoiceItem With {.item = New RecordRef With {.internalId = "9"}, .quantity = 1, .amount = 36.5, .amountSpecified = True}}}})
        Assert.True(oInvoice.status.isSuccess)
        Dim sInvoice As String = CType(oInvoice.baseRef, RecordRef).internalId
        ' Scalar's second value fills @serial, so order_number becomes "W" & iID and external_id
        ' becomes the NetSuite order's internal id. order_payment starts at 0.
        Scalar("INSERT INTO jos_virtuemart_orders (order_number, order_total, order_payment, external_id) VALUES (@serial, 36.5, 0, @name)", sOrder, "W" & iID)
        NetsuiteCustomerStockStepTests.AddSavedSearches(<savedSearch internalId=<%= iID %> searchType="transaction" name="Paid invoices">
                           <internalId operator="anyOf"><searchValue internalId=<%= sInvoice %>/></internalId></savedSearch>)
        ' The partly paid search points at internal id "0" rather than at the invoice, so only the
        ' paid search returns it.
        NetsuiteCustomerStockStepTests.AddSavedSearches(<savedSearch internalId=<%= iID + 1 %> searchType="transaction" name="Partly paid invoices">
                           <internalId operator="anyOf"><searchValue internalId="0"/></internalId></savedSearch>)

        Assert.Equal(IxraVel.TransferStatus.Success, RunStep(New Valralia.clsVM_to_NS_TransferPayments, oNetsuite, iID))
        ' The payment is read back through external_id, the NetSuite order's internal id, and must
        ' equal the invoiced 36.50.
        Assert.Equal(36.5D, CDec(Scalar("SELECT order_payment FROM jos_virtuemart_orders WHERE external_id = @name", sOrder)))
        Dim oBack As Invoice = oNetsuite.RunGet(New RecordRef With {.internalId = sInvoice, .type = RecordType.invoice, .typeSpecified = True}).record
        ' Single fails if the invoice lacks the custbody_payment_transferred field or has it
        ' twice; the field must also be true.
        Assert.True(oBack.customFieldList.OfType(Of BooleanCustomFieldRef).Single(Function(f) f.scriptId = "custbody_payment_transferred").value)
    End Sub

    <Fact>
    Public Sub ADashboardSearchIsCountedUnderItsNetsuiteName()
        Dim iID As Integer = New Random().Next(1000, 1000000)
        Dim oNetsuite = Setup(iID)
        With Valralia.VALRALIA_OPTIONS.Accounting.Netsuite.Dashboard
            ' No item searches are set; the only transaction search is iID.
            .dashboard_item_search_ids = ""
            .dashboard_transaction_search_ids = iID.ToString
        End With
        Dim sOrder As String = CType(oNetsuite.RunAdd(New SalesOrder With {.externalId = "D" & iID, .entity = New RecordRef With {.internalId = "7"}}).baseRef, RecordRef).internalId
        ' The search's name includes iID, and that name is what the log entry is expected to
        ' carry.
        NetsuiteCustomerStockStepTests.AddSavedSearches(<savedSearch internalId=<%= iID %> searchType="transaction" name=<%= "Open orders " & iID %>>
                           <internalId operator="anyOf"><searchValue internalId=<%= sOrder %>/></internalId></savedSearch>)

        Dim oStep As New Valralia.clsVM_to_NS_DashboardReports
        Assert.Equal(IxraVel.TransferStatus.Success, RunStep(oStep, oNetsuite, iID))
        ' The log entry is named "Dashboard: " plus the search name. Its Explanation holds "1",
        ' the one sales order the search returns.
        Assert.Equal("1", oStep.LogErrors.LogEntries.Single(Function(e) e.FunctionName = "Dashboard: Open orders " & iID).Explanation)
    End Sub

    ''' <summary>A profile of NetSuite and a fresh VirtueMart shop brought up to the program's version; NetSuite connected as the run connects it.</summary>
    Private Function Setup(iID As Integer) As RalleBex.clsUSNetsuiteService
        ' New Object(-1, -1) {} is an empty two-dimensional array, so the shop gets no extra
        ' options.
        _MySQL = NetsuiteCustomerStockStepTests.NewProfileAndShop(iID, DATABASE, New Object(-1, -1) {})
        Return NetsuiteCustomerStockStepTests.ConnectNetsuite()
    End Function

    ''' <summary>The step as RunTransfer hands it its connections and runs it; its log goes to the console.</summary>
    Private Function RunStep(oStep As IxraVel.clsUSTransfer, oNetsuite As RalleBex.clsUSNetsuiteService, iID As Integer) As IxraVel.TransferStatus
        ' The connections, table prefix and profile are all set before SetupCustomLists and
        ' RunFunction.
        oStep.NETSUITE_CONNECTION = oNetsuite
        oStep.JOOMLA_TABLE_HEADER = "jos_"
        oStep.MYSQLDB = _MySQL
        oStep.PROFILE_ID = iID
        oStep.SetupCustomLists()
        Dim txResult = oStep.RunFunction(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel)
        ' The log is written out whether or not the test's asserts pass, and before the status is
        ' returned.
        Console.WriteLine(String.Join(vbLf, oStep.LogErrors.LogEntries.Select(Function(e) e.FunctionName & ": " & e.Message & " " & e.InnerException?.Message)))
        Return txResult
    End Function

    Private Function Scalar(sSql As String, oValue As Object, Optional oSerial As Object = Nothing) As Object
        ' Both parameters are added to every statement. @serial is Nothing when oSerial is
        ' omitted.
        Return NetsuiteOrderStepTests.RunSql(DATABASE, New Dictionary(Of String, Object) From {{"@name", oValue}, {"@serial", oSerial}}, sSql)
    End Function

End Class
