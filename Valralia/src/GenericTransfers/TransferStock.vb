' Reads items from the connected accounting product, compares their stock on hand with stock
' records that a subclass fetches from the website, and sends back only the levels that differ.
' RunFunction runs the steps in a fixed order. It loads the local items, passes them to
' GetProductStockItems, and indexes the returned records by sku. It then builds one update record
' per differing item and hands plain items to UpdateProductStockLevels and items with a parent sku
' to UpdateChildStockLevels. Subclasses supply those three abstract members and may set
' _transferlogo.
Imports RalleBex
Imports RalleBex.Tables.GenericEntites
Imports IxraVel

Namespace GenericTransfers
    Public MustInherit Class TransferStock
        Inherits clsTransferStock
        Protected _transferlogo As Image
        ''' <summary>
        ''' Receives only records built by RunFunction for skus whose website record has no
        ''' non-blank parent_sku. Each record carries the sku, the new quantityAvailableField, the
        ''' internal and external ids, version and pricing. Called only when at least one such
        ''' record exists.
        ''' </summary>
        Public MustOverride Function UpdateProductStockLevels(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByVal clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
        ''' <summary>
        ''' Receives child records, which carry the same fields as the plain update plus the
        ''' parent_sku copied from the website record. Runs after the plain update, and when it runs
        ''' its status is the one RunFunction returns.
        ''' </summary>
        Public MustOverride Function UpdateChildStockLevels(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByVal clProductsToUpdate As List(Of GEItem), ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
        ''' <summary>
        ''' Gets the full local item list and returns the website's stock records for those items.
        ''' Returning Nothing makes RunFunction log a severe error and return FAIL. An empty list
        ''' matches no sku, so nothing is sent and the result stays SUCCESS.
        ''' </summary>
        Protected MustOverride Function GetProductStockItems(clItemList As List(Of GEItem)) As List(Of GEItem)

        Public Overridable ReadOnly Property TransferLogo As Image
            Get
                Return _transferlogo
            End Get

        End Property

        Public Sub New()
            REGISTRY_KEY = modTransfer.clCommon.RegistryKey
        End Sub


        Public Overloads Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
            Try

                ' Clears the shared progress window and relabels it for this transfer. Each
                ' Application.DoEvents call lets pending window messages run so the labels repaint
                ' during the long work.
                pwProgressWindow.Reset()
                pwProgressWindow.ProcessName.Text = "Transferring Stock Levels"
                pwProgressWindow.ProcessImage.Image = My.Resources.transfer_stock
                pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left
                Application.DoEvents()
                ' Starts as SUCCESS, so a run that finds every level already equal still reports
                ' success.
                Dim enmStatus As TransferStatus = TransferStatus.SUCCESS


                Dim bolUpdateStock As Boolean

                'StockLevels
                Dim d_MYOB_Stock As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
                ' Both maps are keyed by sku and filled from the website records, not the local
                ' list. The stock map holds each record's net availability. This map holds the
                ' record's internalIdField, which later becomes the update's externalIdField.
                Dim d_MYOB_Item As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)

                Dim list_updated_items = New List(Of RalleBex.Tables.GenericEntites.GEItem)

                Dim list_updated_child_items = New List(Of RalleBex.Tables.GenericEntites.GEItem)

                ' Holds website records that carry a non-blank parent_sku. Whether a sku is in
                ' this map decides which update list its record joins.
                Dim d_items As New Dictionary(Of String, RalleBex.Tables.GenericEntites.GEItem)


                ' A zero id for the category list means none is configured, so the run stops with
                ' FAIL before any items are loaded.
                Dim intCustomListID As Integer = modTransfer.GetCustomListNumberID("Item Category")
                Dim intManufacturerListID As Integer = modTransfer.GetCustomListNumberID("Item Manufacturer")
                Dim intParentSKUchoiceID As Integer = modTransfer.GetCustomFieldNumberID("Parent SKU")


                If intCustomListID = 0 Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unable to transfer items.  You haven't selected a custom list in MYOB for the categories", "")
                    Return TransferStatus.FAIL
                End If
                Dim CategoryListID As Integer = modTransfer.GetCustomListNumberID("Item Category")

                Dim ItemParams As GEItemParams = New GEItemParams
                With ItemParams
                    .ProgramDataPath = VALRALIA_TEMP_PATH
                    ' The item criteria are built from the category list id and the Parent SKU
                    ' field id. A zero Parent SKU id is not checked here.
                    .Criteria = _ConnectedAccountingProduct.GetItemCriteria(intCustomListID, intParentSKUchoiceID, Nothing)
                    .ItemCategory = CategoryListID
                    .CategoryListID = CategoryListID
                End With

                Dim pricingMatrix As New RalleBex.Tables.CYMELIA_Brivodex.ItemPrice
                pricingMatrix._ConnectedDatabase = MYOBDB

                ' Supplies an ItemPrice bound to MYOBDB only when the params object does not
                ' already carry a pricing matrix.
                If IsNothing(ItemParams.PricingMatrix) Then
                    ItemParams.PricingMatrix = pricingMatrix
                End If

                pwProgressWindow.ProcessTask.Text = "Loading Item list from " & _ConnectedAccountingProduct.AccountingName
                Application.DoEvents()
                Dim clItemList As List(Of GEItem) = _ConnectedAccountingProduct.GetItems(ItemParams)
                ' Both Nothing and an empty list end the run as NOTHING before the website is
                ' contacted.
                If IsNothing(clItemList) Then
                    'Nothing in this update
                    Return TransferStatus.NOTHING
                End If
                If clItemList.Count = 0 Then
                    'Nothing in this update
                    Return TransferStatus.NOTHING
                End If

                'Get the online stock levels
                pwProgressWindow.ProcessTask.Text = "Loading Stock list from Website"

                Application.DoEvents()
                Dim clRemoteRecords As List(Of GEItem) = GetProductStockItems(clItemList)
                If clRemoteRecords Is Nothing Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unable to retrieve the stock list from the website, cannot transfer stock", "")
                    Return TransferStatus.FAIL

                End If

                'get the stock nd item ids
                For Each retail_item As RalleBex.Tables.GenericEntites.GEItem In clRemoteRecords
                    ' A record without quantityAvailableField gets no stock entry, so its local
                    ' item is never updated, although its id and parent are still recorded below.
                    ' Net availability is available minus on order, with a missing on-order value
                    ' counted as 0. For example, 10 available and 3 on order stores 7. A repeated
                    ' sku overwrites the value with the later record.
                    If Not IsNothing(retail_item.quantityAvailableField) Then

                        Dim retail_on_order As Integer = 0
                        If Not IsNothing(retail_item.quantityOnOrderField) Then
                            retail_on_order = retail_item.quantityOnOrderField
                        End If

                        If d_MYOB_Stock.ContainsKey(retail_item.sku) Then
                            d_MYOB_Stock(retail_item.sku) = retail_item.quantityAvailableField - retail_on_order
                        Else
                            d_MYOB_Stock.Add(retail_item.sku, retail_item.quantityAvailableField - retail_on_order)
                        End If
                    End If
                    ' For ids and parent records, the first record seen for a sku is kept and
                    ' later duplicates are ignored.
                    If Not d_MYOB_Item.ContainsKey(retail_item.sku) Then
                        d_MYOB_Item.Add(retail_item.sku, retail_item.internalIdField)
                    End If

                    If Not IsNothing(retail_item.parent_sku) Then
                        If retail_item.parent_sku.Trim.Length > 0 Then
                            If Not d_items.ContainsKey(retail_item.sku) Then
                                d_items.Add(retail_item.sku, retail_item)
                            End If
                        End If
                    End If
                Next
                Dim POS_StockLevel As Integer
                pwProgressWindow.ProcessTaskProgressBar.Maximum = clItemList.Count
                pwProgressWindow.ProcessTask.Text = "Transferring Stock...preparing records"
                Application.DoEvents()
                For Each clProduct As RalleBex.Tables.GenericEntites.GEItem In clItemList

                    ' Cancelling stops building further records, but the records already built are
                    ' still sent below.
                    If bolGlobalCancel Then
                        Exit For
                    End If
                    ' Only local items whose sku has a website stock entry are considered. Items
                    ' the website lacks are passed over silently.
                    If d_MYOB_Stock.ContainsKey(clProduct.sku) Then
                        If clProduct.is_inventoried Then
                            ' The configured quantity option selects which local figure counts as
                            ' stock. Non-inventoried items are compared using the fixed value
                            ' 99999.
                            POS_StockLevel = clProduct.getStockLevel(VALRALIA_OPTIONS.Accounting.Current.Items.qty_stock_on_hand)
                        Else
                            POS_StockLevel = "99999"
                        End If

                        ' An update is built only when the levels differ. A website net of 7
                        ' against a local 7 skips the item, while against a local 5 it sends 5.
                        bolUpdateStock = True
                        If d_MYOB_Stock.ContainsKey(clProduct.sku) Then
                            If d_MYOB_Stock(clProduct.sku) = POS_StockLevel Then
                                bolUpdateStock = False
                            End If
                        Else
                            If POS_StockLevel = 0 Then
                                bolUpdateStock = False
                            End If
                        End If


                        If bolUpdateStock Then
                            ' The new record carries the local stock level, the local ids, version
                            ' and pricing. The website's id is added as externalIdField when one
                            ' was recorded.
                            Dim product_stock = New RalleBex.Tables.GenericEntites.GEItem
                            product_stock.sku = clProduct.sku
                            product_stock.quantityAvailableField = POS_StockLevel
                            If d_MYOB_Item.ContainsKey(clProduct.sku) Then
                                product_stock.externalIdField = d_MYOB_Item(clProduct.sku)
                            End If
                            product_stock.internalIdField = clProduct.internalIdField
                            product_stock.version = clProduct.version
                            product_stock.pricing = clProduct.pricing

                            ' If the website record for this sku has a parent sku, the update is
                            ' copied that parent and routed to the child list.
                            If d_items.ContainsKey(product_stock.sku) Then
                                product_stock.parent_sku = d_items(product_stock.sku).parent_sku
                                list_updated_child_items.Add(product_stock)
                            Else
                                list_updated_items.Add(product_stock)
                            End If


                        End If
                    End If
                Next

                ' Each list is sent only if it is non-empty. When both are sent, the child
                ' update's status replaces the plain one as the returned value.
                If list_updated_items.Count > 0 Then
                    enmStatus = UpdateProductStockLevels(pwProgressWindow, list_updated_items, FormProgressBar, lblStatusLabel)
                Else
                    pwProgressWindow.ProcessTask.Text = "Transferring Stock done (no records to update)"
                End If

                If list_updated_child_items.Count > 0 Then
                    enmStatus = UpdateChildStockLevels(pwProgressWindow, list_updated_child_items, FormProgressBar, lblStatusLabel)
                Else
                    pwProgressWindow.ProcessTask.Text = "Transferring Stock done (no records to update)"
                End If

                Application.DoEvents()
                Return enmStatus
            Catch ex As Exception
                ' Any exception thrown in the run, including from the subclass calls, is logged as
                ' severe and ends the run as FAIL.
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error", "")
                Return TransferStatus.FAIL
            End Try

        End Function

    End Class
End Namespace
