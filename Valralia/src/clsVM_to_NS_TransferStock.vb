' Pulls item stock levels from NetSuite saved searches into the website product table, then sets
' expected arrival dates for published products that are out of stock. RunFunction loads inventory
' items and non-inventory items with fixed quantities, and sends them through
' VM2_Product.UpdateStockFromNetsuite. When a kit search is configured, it also builds kit stock
' from the website's own stock levels and sends that through the same call. Only if no step failed
' does it call TransferETAs. TransferETAs clears dicSKUETADetails, fills it from inbound
' shipments, and then lets GetETADatesForItems pick each product's date from that dictionary, so
' the dictionary must be filled before the lookup runs.
Option Strict Off

Imports IxraVel
Imports PrisaVel
Imports RalleBex
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common
Imports UnifiedShoppingCarts
Imports RalleBex.Tables
Imports RalleBex.Tables.NetsuiteTables

Public Class clsVM_to_NS_TransferStock
    Inherits clsUSTransfer
    ''' <summary>
    ''' RunFunction and TransferETAs cast this to VM2_Product. Assigning another table type would
    ''' raise a cast error, which RunFunction catches and reports as Failure.
    ''' </summary>
    Public DatabaseItemRecord As Tables.GenericTable
    ''' <summary>
    ''' Passed unchanged to both UpdateStockFromNetsuite calls in RunFunction, for the main item
    ''' list and for the kit list.
    ''' </summary>
    Protected nvcNonSellableItemQty As Specialized.NameValueCollection
    'Track Inbound is last in First out
    Protected dicSKUETADetails As New Dictionary(Of String, List(Of InboundDetails))
    Sub New()
        DatabaseItemRecord = New VM2_Product
        _Description = "Stock"
    End Sub

    Public Enum InboundType
        Unknown = 0
        InboundShipment = 1
        Purchase = 2
    End Enum
    ''' <summary>
    ''' One expected arrival of a SKU. For inbound shipments, PurchaseID holds the linked purchase
    ''' order's internal ID; for purchases, it holds the transaction's own internal ID.
    ''' </summary>
    Public Class InboundDetails
        Public Type As InboundType
        Public QtyExpected As Integer
        Public ETADate As Date
        Public PurchaseID As Integer
    End Class

    Public Overrides ReadOnly Property IsEnabled As Boolean
        Get
            Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_stock
        End Get
    End Property

    ''' <summary>
    ''' Status is set by the main stock update. The kit step can lower it to Failure, cancellation
    ''' overrides it with Cancelled, and, when nothing failed, the ETA step's result replaces it.
    ''' </summary>
    Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
        Try
            Dim Status As TransferStatus
            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = _Description
            pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left
            pwProgressWindow.ProcessImage.Image = My.Resources.transfer_stock

            Dim clsConnect As New Common.clsMYSQLNetConnection
            Dim NSProduct As New SerializedNetsuiteItem
            Dim intInvSavedSearchID As Integer = modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.inventory_saved_search_id.Value
            Dim intNonInvSavedSearchID As Integer = modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.non_inventory_saved_search_id.Value
            ' Only the inventory search is required. A kit search ID of 0 skips the kit step
            ' entirely, while the non-inventory ID is used as it stands.
            If intInvSavedSearchID = 0 Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.SevereError, "Can't sync Stock, please select your saved search for inventory (Options > Netsuite > Item > Inv Saved Search)", "")
                Return TransferStatus.Failure
            End If
            Dim intKitSavedSearchID As Integer = modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.kit_saved_search_id.Value

            'Load List of items from Netsuite
            Dim NSProducts As List(Of SerializedNetsuiteItem.StockLevelResult)
            Dim NSKitProducts As List(Of SerializedNetsuiteItem.StockLevelResult) = Nothing

            pwProgressWindow.ProcessTask.Text = "Loading list of items from Netsuite"
            Application.DoEvents()
            ' The same NSProduct object serves all three searches. When a search returns Nothing,
            ' the entries in its LogErrors are copied into this transfer's log, or a generic error
            ' is logged if none exist.
            NSProduct = New Tables.NetsuiteTables.SerializedNetsuiteItem With {._NetSuiteConnection = NETSUITE_CONNECTION}
            Dim oSealedAdvSearch As New ItemSearchAdvanced
            oSealedAdvSearch.savedSearchId = intInvSavedSearchID
            NSProducts = NSProduct.getAllItemsFromSavedSearch(oSealedAdvSearch)
            If IsNothing(NSProducts) Then
                'Failed to get products, Log Error
                If NSProduct.LogErrors.LogEntries.Count > 0 Then
                    For Each LogEntry In NSProduct.LogErrors.LogEntries
                        clCommon.AddToArray(_LogErrors.LogEntries, LogEntry)
                    Next
                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.SevereError, "Unknown error loading stock list", "")
                End If
            Else
                ' Reuses the same search object and changes only the saved search ID, so the
                ' second call runs the non-inventory search.
                oSealedAdvSearch.savedSearchId = intNonInvSavedSearchID
                'load non-inventory items
                Dim nonInvItems = NSProduct.getAllItemsFromSavedSearch(oSealedAdvSearch)

                If IsNothing(nonInvItems) Then
                    'error or no changes
                    If NSProduct.LogErrors.LogEntries.Count > 0 Then
                        For Each LogEntry In NSProduct.LogErrors.LogEntries
                            clCommon.AddToArray(_LogErrors.LogEntries, LogEntry)
                        Next
                    Else
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.SevereError, "Unknown error loading stock list", "")
                    End If
                Else
                    'Add items to netsuite stock list so they are set to be not visible
                    For Each nonInvItem In nonInvItems
                        ' Non-inventory items have no real stock, so each one gets 0 on order and
                        ' 9999 available and on hand. It is then appended to the inventory list,
                        ' so both kinds go through the same update call.
                        nonInvItem.quantityOnOrder = 0
                        nonInvItem.quantityAvailable = 9999
                        nonInvItem.quantityOnHand = 9999
                        NSProducts.Add(nonInvItem)
                    Next
                End If
            End If

            pwProgressWindow.ProcessTask.Text = "Transferring Stock..."
            Application.DoEvents()
            ' The last argument is True for this combined list and False for the kit list below.
            Status = (If(CType(DatabaseItemRecord, VM2_Product).UpdateStockFromNetsuite(NSProducts, FormProgressBar, lblStatusLabel, nvcNonSellableItemQty, True), TransferStatus.Success, TransferStatus.Failure))

            '2. Sync Kit stock
            pwProgressWindow.ProcessTask.Text = "Transferring Kit Item Stock"
            Application.DoEvents()
            ' With no kit search configured, NSKitProducts stays Nothing and the ElseIf below is
            ' not taken, so a skipped kit step logs nothing and does not affect Status.
            If intKitSavedSearchID > 0 Then
                'Load website stock levels into memory
                Dim WebsiteStockLevels As New Dictionary(Of Integer, RalleBex.Tables.NetsuiteTables.SerializedNetsuiteItem.StockLevelResult)
                Dim clWSProducts As Tables.GenericTable = New UnifiedShoppingCarts.Virtuemart.V2.vm_product(JOOMLA_TABLE_HEADER) With {._ConnectedDatabase = MYSQLDB}
                Dim WSProducts As DataTable = clWSProducts.GetDataRecords("", "", True)

                'Add in Items Stock Level
                If Not IsNothing(WSProducts) Then
                    For Each WSProduct As DataRow In WSProducts.Rows
                        ' Rows are keyed by external_id, and only the first row for each ID is
                        ' kept. Available and on hand both take product_in_stock, and committed is
                        ' 0.
                        If Not WebsiteStockLevels.ContainsKey(WSProduct("external_id")) Then
                            WebsiteStockLevels.Add(WSProduct("external_id"), _
                                    New SerializedNetsuiteItem.StockLevelResult With {.quantityAvailable = WSProduct("product_in_stock"), _
                                    .quantityCommitted = 0, _
                                    .quantityOnHand = WSProduct("product_in_stock")})
                        End If
                    Next
                Else
                    'Unable to load product stock levels from Website, cannot transfer kit items
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Unable to load product stock levels from Website, cannot transfer kit items", "")
                    ' The kit search still runs after this, but with an empty set of website stock
                    ' levels.
                    Status = TransferStatus.Failure
                End If
                'Load Kit Items

                Dim NSadvKitSearch As New ItemSearchAdvanced
                NSadvKitSearch.savedSearchId = intKitSavedSearchID
                ' The kit quantities returned depend on the website stock levels passed in.
                NSKitProducts = NSProduct.getKitItems(NSadvKitSearch, WebsiteStockLevels)
            End If
            If Not IsNothing(NSKitProducts) Then
                ' A failed kit update lowers Status to Failure but does not undo the main stock
                ' update already written.
                If Not CType(DatabaseItemRecord, VM2_Product).UpdateStockFromNetsuite(NSKitProducts, FormProgressBar, lblStatusLabel, nvcNonSellableItemQty, False) Then
                    Status = TransferStatus.Failure
                End If
            ElseIf intKitSavedSearchID > 0 Then
                'error or no changes
                If NSProduct.LogErrors.LogEntries.Count > 0 Then
                    For Each LogEntry In NSProduct.LogErrors.LogEntries
                        clCommon.AddToArray(_LogErrors.LogEntries, LogEntry)
                    Next
                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.SevereError, "Unknown error loading stock list", "")
                End If
                ' Reached only when a kit search is configured but returned no list.
                Status = TransferStatus.Failure
            End If

            ' Checked only after all stock writes. A cancel returns Cancelled even when an earlier
            ' step set Failure, and it skips the ETA step.
            If bolGlobalCancel Then
                Return TransferStatus.Cancelled
            End If

            ' A Success or Cancelled status from the stock steps is replaced by the ETA result.
            If Status <> TransferStatus.Failure Then
                Status = TransferETAs(pwProgressWindow)
            End If

            Return Status
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unhandled Error", "")
            Return TransferStatus.Failure
        End Try
    End Function

    ''' <summary>
    ''' Returns Failure only when the shipment load or the ETA write fails, or when an exception
    ''' occurs. Exceptions rethrown by GetETADatesForItems are logged here.
    ''' </summary>
    Protected Function TransferETAs(ByRef pwProgressWindow As ProgressWindow) As TransferStatus
        Try
            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = "Transfer ETAs"
            Dim Status = TransferStatus.Success
            ' Cleared so that arrivals from a previous run cannot add to this run's totals.
            dicSKUETADetails = New Dictionary(Of String, List(Of InboundDetails))
            'Get Inbound Shipments ETA
            If GetISETADates(pwProgressWindow) = TransferStatus.Failure Then Return TransferStatus.Failure

            pwProgressWindow.ProcessTask.Text = "Setting new ETAs"
            Application.DoEvents()
            ' With no arrivals loaded, no product query or ETA write happens.
            If dicSKUETADetails.Count > 0 Then
                Dim clProducts As New VM2_Product() With {._ConnectedDatabase = MYSQLDB}
                Dim oETADates = GetETADatesForItems(pwProgressWindow, clProducts)
                If Not clProducts.setETAs(oETADates) Then Status = TransferStatus.Failure
            End If

            pwProgressWindow.ProcessTaskProgress.Text = "Done"
            Return Status
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unhandled Error", "")
            Return TransferStatus.Failure
        End Try

    End Function

    ''' <summary>
    ''' Adds one InboundShipment entry per search row to dicSKUETADetails. It returns Cancelled when
    ''' no search ID is set or the search returns Nothing.
    ''' </summary>
    Protected Function GetISETADates(ByRef pwProgressWindow As ProgressWindow) As TransferStatus
        Try
            'Get Inbound Shipments where Available Date (expected date) is after now
            Dim ISSearchID As Integer = modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.stock_inbound_shipment_eta_search_id.Value
            ' 0 means no shipment search is configured.
            If ISSearchID = 0 Then Return TransferStatus.Cancelled

            Dim oInboundAdvSearch As New InboundShipmentSearchAdvanced With {.savedSearchId = ISSearchID}
            Dim oNSInboundShipment As New Tables.NetsuiteTables.NetsuiteInboundShipment With {._NetSuiteConnection = NETSUITE_CONNECTION}
            pwProgressWindow.ProcessTask.Text = "Loading list of Inbound Shipments from Netsuite"
            Application.DoEvents()
            Dim SearchResults As List(Of InboundShipmentSearchRow) = oNSInboundShipment.GetAllShipmentsFromSearch(oInboundAdvSearch, True)

            Dim ETADate As DateTime = Date.MinValue
            Dim strSKU As String = ""
            Dim intQtyExpected As Integer = 0
            Dim intPurchaseID As Integer = 0

            If Not IsNothing(SearchResults) Then
                For Each ISResult As InboundShipmentSearchRow In SearchResults
                    ' Reset for each row so that a row without the date field does not inherit the
                    ' previous row's date.
                    ETADate = Date.MinValue
                    ' Only the first value of each column is read: SKU, remaining quantity and
                    ' purchase order internal ID.
                    strSKU = ISResult.itemJoin.itemId(0).searchValue
                    intQtyExpected = ISResult.basic.quantityRemaining(0).searchValue
                    intPurchaseID = ISResult.basic.purchaseOrder(0).searchValue.internalId

                    If Not IsNothing(ISResult.basic.customFieldList) Then
                        For Each customfield As SearchColumnCustomField In ISResult.basic.customFieldList
                            If customfield.scriptId = "custrecord_expected_available_date" Then
                                ETADate = CType(customfield, SearchColumnDateCustomField).searchValue
                                Exit For
                            End If
                        Next
                    End If
                    ' A row without the custom date keeps Date.MinValue, year 1, and is dropped by
                    ' the year test below. Because only the year is compared, a date earlier in
                    ' the current year is still kept.
                    If Not IsNothing(ETADate) Then
                        'Exclude Old ETA Dates
                        If ETADate.Year >= Now.Year Then
                            ' Several shipments for one SKU build up in that SKU's list.
                            If dicSKUETADetails.ContainsKey(strSKU) Then
                                dicSKUETADetails.Item(strSKU).Add(New InboundDetails With {.Type = InboundType.InboundShipment, .ETADate = ETADate, .PurchaseID = intPurchaseID, .QtyExpected = intQtyExpected})
                            Else
                                dicSKUETADetails.Add(strSKU, New List(Of InboundDetails) From {New InboundDetails With {.Type = InboundType.InboundShipment, .ETADate = ETADate, .PurchaseID = intPurchaseID, .QtyExpected = intQtyExpected}})
                            End If
                        End If
                    End If
                    Application.DoEvents()
                Next
            Else
                Return TransferStatus.Cancelled
            End If

            Return TransferStatus.Success
        Catch ex As Exception
            ' The error is logged here. The caller only sees Failure and stops the ETA step.
            _LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.SevereError, "Unhandled Error", "")
            Return TransferStatus.Failure
        End Try

    End Function

    ''' <summary>
    ''' Works like GetISETADates but reads purchase transactions and tags entries as Purchase. It
    ''' has no year filter, and exceptions return Failure without being logged.
    ''' </summary>
    Protected Function GetPurchaseETADates(ByRef pwProgressWindow As ProgressWindow) As TransferStatus
        'get Purchases with ETA field
        Try
            Dim ISSearchID As Integer = modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.stock_eta
            'If Purchase ETA is not defined done need to do anyhting
            If ISSearchID = 0 Then Return TransferStatus.Cancelled

            Dim oTransactionSearchAdvanced As New TransactionSearchAdvanced With {.savedSearchId = ISSearchID}
            Dim oNSPurchaseOrder As New Tables.NetsuiteTables.NetsuitePurchaseOrder With {._NetSuiteConnection = NETSUITE_CONNECTION}
            pwProgressWindow.ProcessTask.Text = "Loading list of Purchases from Netsuite"
            Application.DoEvents()
            Dim SearchResults As TransactionSearchRowBasic() = oNSPurchaseOrder.GetAllPurchasesFromSearch(oTransactionSearchAdvanced, True)


            Dim ETADate As DateTime = Date.MinValue
            Dim strSKU As String = ""
            Dim intQtyExpected As Integer = 0
            If Not IsNothing(SearchResults) Then
                For Each ponv In SearchResults
                    ' The SKU comes from the item's name on the first item column, and the
                    ' quantity from the first quantity column.
                    strSKU = ponv.item(0).searchValue.name
                    intQtyExpected = ponv.quantity(0).searchValue
                    For Each customfield As SearchColumnCustomField In ponv.customFieldList()
                        If customfield.scriptId = "custbody_eta" Then
                            ETADate = CType(customfield, SearchColumnDateCustomField).searchValue
                            Exit For
                        End If
                    Next
                    If Not IsNothing(ETADate) Then
                        If dicSKUETADetails.ContainsKey(strSKU) Then
                            dicSKUETADetails.Item(strSKU).Add(New InboundDetails With {.Type = InboundType.Purchase, .ETADate = ETADate, .PurchaseID = ponv.internalId(0).searchValue.internalId, .QtyExpected = intQtyExpected})
                        Else
                            dicSKUETADetails.Add(strSKU, New List(Of InboundDetails) From {New InboundDetails With {.Type = InboundType.Purchase, .ETADate = ETADate, .PurchaseID = ponv.internalId(0).searchValue.internalId, .QtyExpected = intQtyExpected}})
                        End If
                    End If
                    Application.DoEvents()
                Next
            Else
                Return TransferStatus.Cancelled
            End If
            Return TransferStatus.Success
        Catch ex As Exception
            ' The exception is not logged here, so the caller sees only Failure.
            Return TransferStatus.Failure
        End Try
    End Function

    ''' <summary>
    ''' Returns product external_id mapped to its ETA. An error part way through is passed up to the
    ''' caller, so no partial set of dates is returned.
    ''' </summary>
    Protected Function GetETADatesForItems(ByRef pwProgressWindows As ProgressWindow, ByRef clProduct As VM2_Product) As Dictionary(Of Integer, Date)
        ' Holds one entry per product external_id whose SKU has at least one arrival. Products
        ' without arrivals get no entry.
        Dim dateETAs As New Dictionary(Of Integer, Date)

        Try
            'Load all products that are out of stock or are on backorder
            Dim oItems = clProduct.GetDataRecords("WHERE product_in_stock < 1 AND published = 1", "ORDER BY product_sku", True)
            With pwProgressWindows
                .ResetValues()
                .ProcessTaskProgressBar.Maximum = oItems.Rows.Count
                For Each oItem As DataRow In oItems.Rows
                    Dim intProductID As Integer = oItem("external_id")
                    Dim strSKU As String = oItem("product_sku")
                    ' Backorders deepen the shortfall. For example, 0 in stock with 5 backordered
                    ' gives -5.
                    Dim intAvailable As Integer = (oItem("product_in_stock") - oItem("product_backordered"))
                    Dim ETA As Date = Nothing
                    ' Only the first row seen for each external_id is used.
                    If dateETAs.ContainsKey(intProductID) = False Then
                        If dicSKUETADetails.ContainsKey(strSKU) Then
                            'sort by earliest ETA date.
                            'Loops through the list in order until there is enough items to fulfill the stock count
                            For Each det In dicSKUETADetails(strSKU).OrderBy(Function(x) x.ETADate).ToList
                                ' Expected quantities are added in date order until the shortfall
                                ' turns positive. For example, -5 plus a first arrival of 3 gives
                                ' -2, so the loop continues; plus a second arrival of 4 gives 2,
                                ' so the second arrival's date is taken.
                                intAvailable += det.QtyExpected
                                If intAvailable > 0 Then
                                    ETA = det.ETADate
                                    Exit For
                                End If
                            Next
                            ' When all arrivals together do not cover the shortfall, ETA keeps the
                            ' default Date value and is still stored.
                            dateETAs.Add(intProductID, ETA)
                        End If
                    End If

                    Application.DoEvents()
                Next
            End With
        Catch ex As Exception
            ' Rethrows with the original stack. TransferETAs logs the exception and returns
            ' Failure, and setETAs is never called with a partial dictionary.
            Throw
        End Try
        Return dateETAs
    End Function

End Class
