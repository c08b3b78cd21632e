' Copies item pricing from NetSuite into the VirtueMart price tables. RunFunction drives the whole
' run. It parses the configured quantity-schedule IDs, maps VirtueMart shopper groups by name and
' gets the active online items, or uses the caller's SelectedItems. Each item whose schedule ID is
' in the configured set becomes a special: one price row, plus a discount calculation built by
' CreatePriceCalc. Every other item has its currency-1 price levels expanded into quantity bands,
' which are queued through AddNetsuitePrice and stored in batches. SelectedItemID and
' SelectedItems must be set before RunFunction; SelectedItemID chooses between a whole-catalogue
' run with a progress window and a run for a single product.
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports IxraVel
Imports RalleBex
Imports RalleBex.com.netsuite.webservices

Public Class clsVM_to_NS_TransferPricing
    Inherits clsTransferPricing

#Region "Variables"

    ''' <summary>
    ''' Holds one quantity band of one product for one shopper group. RunFunction fills it, and
    ''' AddNetsuitePrice reads the product ID, ExPrice, shopper group and the two quantity bounds
    ''' from it.
    ''' </summary>
    Protected Class ProductPriceInput
        Public VirtuemartProductID As Integer
        Public ProductSku As String
        ''' <summary>
        ''' The bounds are inclusive. QtyEnd is the next price break minus one, or 99999 for the
        ''' last break.
        ''' </summary>
        Public QtyStart As Integer
        Public QtyEnd As Integer
        Public ExBasePrice As Double
        Public ExPrice As Double
        Public incPrice As Double
        Public ShopperGroupID As Integer
    End Class

    ''' <summary>
    ''' An empty string means the currency ID has not been looked up yet. AddNetsuitePrice fills it
    ''' on its first call and reuses it for the rest of this instance's life.
    ''' </summary>
    Protected _CURRENCY_CODE As String = ""

#End Region

    Public Overrides ReadOnly Property IsEnabled As Boolean
        Get
            ' The same option is read in RunFunction as a comma-separated list of NetSuite
            ' quantity pricing schedule IDs.
            Return VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.special_qty_schedule > 0
        End Get
    End Property

#Region "Transfer functions"

    ''' <summary>
    ''' Gets pricing from Netsuite and transfers to Virtuemart
    ''' </summary>
    Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow,
                                          ByRef FormProgressBar As ProgressBar,
                                          ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
        Try
            ' The running result starts as -1 cast to TransferStatus. Per-item problems overwrite
            ' it with Failed, and the loop still goes on, so the final value reports whether
            ' anything failed along the way.
            RunFunction = CType(-1, TransferStatus)

            'Transfer Header
            If IsNothing(pwProgressWindow.ProcessTask) Then pwProgressWindow.ProcessTask = New System.Windows.Forms.Label
            If IsNothing(pwProgressWindow.ProcessName) Then pwProgressWindow.ProcessName = New System.Windows.Forms.Label
            ' Only a whole-catalogue run (SelectedItemID = 0) resets and labels the progress
            ' window; a single-product run leaves it as it is.
            If SelectedItemID = 0 Then
                pwProgressWindow.Reset()
                pwProgressWindow.ProcessName.Text = "Transferring Pricing"
                pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left
                pwProgressWindow.ProcessImage.Image = My.Resources.transfer_tax
            End If

            'Get the price levels from the options
            Dim strItemQtyPriceSched As String = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.special_qty_schedule

            ' The dictionary is used as a set of schedule IDs, so duplicates collapse: "3,5,3"
            ' yields keys 3 and 5. A non-numeric entry makes CInt throw, and the outer Catch then
            ' returns Failed.
            Dim strNetsuiteQtyPriceIDs As New Dictionary(Of Integer, Boolean)
            For Each strQtyPriceSched As String In strItemQtyPriceSched.Split(",")
                If Not strNetsuiteQtyPriceIDs.ContainsKey(CInt(strQtyPriceSched)) Then
                    strNetsuiteQtyPriceIDs.Add(CInt(strQtyPriceSched), True)
                End If
            Next
            Application.DoEvents()

            Dim mysqlConnection As New RalleBex.Common.clsMYSQLNetConnection
            mysqlConnection.BindDB(MYSQLDB)

            'Objects
            Dim clItemPrice As New VMProductPrice,
                clProduct As New VMProduct("vm_product", "product_id", "vm_product"),
                clItemPriceTable As New VMProductPrice,
                ProcessAll As Boolean = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.discount_as_group
            ' The variables are declared with the base VM types but are replaced here with the VM2
            ' implementations, which every later call runs against.
            clProduct = New VM2_Product
            clItemPriceTable = New VM2_ProductPrice
            clItemPrice = New VM2_ProductPrice

            ' SetupVolumeDiscountShopperGroups below returns True, so this guard only matters if
            ' that method changes.
            If ProcessAll AndAlso Not SetupVolumeDiscountShopperGroups() Then
                Return TransferStatus.Failed
            End If

            clItemPriceTable._ConnectedDatabase = MYSQLDB
            ' The default shopper group is loaded before any price work uses this table object.
            clItemPriceTable.GetDefaultShopperGroup()

            Dim clProductDiscount As New VMProductDiscount,
                ProcessAllItems As Boolean = False

            'GetItemOptions
            Dim IsFeaturedItem As Boolean = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.special_is_featured,
                specialList As New Specialized.NameValueCollection,
                errMessage As String = ""

            'Ask the user if they want to process all items
            If bolAutomatic = False And SelectedItemID = 0 Then
                If ProcessAllItems = False Then
                    ' If the user declines, no prices are transferred. The existing data is still
                    ' checked, and the run reports OK only when IntegrityCheck returns an empty
                    ' message.
                    If MsgBox("Transfer pricing may take some time, continue?", vbYesNo) = vbNo Then
                        errMessage = clItemPriceTable.IntegrityCheck
                        If errMessage = "" Then
                            Return TransferStatus.OK
                        Else
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                               ErrorSeverity.EmergencyErrors, errMessage, "")
                            Return TransferStatus.Failed
                        End If
                    End If
                End If
            End If

            'Database
            clItemPrice._ConnectedDatabase = MYSQLDB

            'Netsuite Price Levels
            pwProgressWindow.ProcessTask.Text = "Loading Pricing Levels from Netsuite"
            System.Windows.Forms.Application.DoEvents()
            Dim nsPricing As New RalleBex.Tables.NetsuiteTables.NetsuitePricingLevel()
            nsPricing._NetSuiteConnection = NETSUITE_CONNECTION
            ' Only active NetSuite price levels are requested.
            nsPricing.getItems(New String() {"isInactive eq False"})

            'Virtuemart Shopper Group
            pwProgressWindow.ProcessTask.Text = "Loading Pricing Levels from Virtuemart"
            System.Windows.Forms.Application.DoEvents()
            Dim rsVirtuemartShopperGroups As DataTable = clItemPrice.GetShopperGroup
            ' Keys are "SG:" plus the trimmed, upper-cased group name, built the same way as the
            ' lookup inside the price loop. A missing key returns Nothing, which CInt turns into
            ' 0, the "unmapped" marker. Two groups with the same name would join their IDs with a
            ' comma, and CInt would then throw inside the per-item Try.
            Dim nvVirtuemartShopperGroups As New Specialized.NameValueCollection
            For Each rowShopperGroup As Object In rsVirtuemartShopperGroups.Rows
                nvVirtuemartShopperGroups.Add("SG:" + rowShopperGroup("shopper_group_name").ToString.Trim.ToUpper,
                                             rowShopperGroup("virtuemart_shoppergroup_id").ToString)
            Next

            'Get product prices from Netsuite
            If SelectedItemID = 0 Then
                pwProgressWindow.ProcessTask.Text = "Loading Pricing from Netsuite"
                System.Windows.Forms.Application.DoEvents()
                pwProgressWindow.ProcessTaskProgressBar.Value = 0
                System.Windows.Forms.Application.DoEvents()
            Else
                ' A single-product run clears that product's existing prices before any are
                ' rebuilt.
                clItemPriceTable.RemoveItemPrices(SelectedItemID)
            End If

            pwProgressWindow.ProcessTask.Text = "Loading Cached IDs from Virtuemart"
            System.Windows.Forms.Application.DoEvents()
            ' Loads the product ID cache that the later GetProductID calls look SKUs up in.
            clProduct.GetCacheProductIDs()

            'Just going to pull inventory items
            Dim nsItem As New ItemSearchBasic
            ' The item search is limited to items that are active and shown online.
            nsItem.isInactive = New SearchBooleanField
            nsItem.isInactive.searchValue = False
            nsItem.isInactive.searchValueSpecified = True

            nsItem.isOnline = New SearchBooleanField With {
                .searchValue = True,
                .searchValueSpecified = True
            }

            pwProgressWindow.ProcessTask.Text = "Loading Item List from Netsuite"
            System.Windows.Forms.Application.DoEvents()

            ' A search runs only when the caller supplied no items, whether the list is Nothing or
            ' empty. The result is stored back into SelectedItems, so a later run on the same
            ' instance reuses it.
            If SelectedItems Is Nothing Then
                SelectedItems = (New RalleBex.Tables.NetsuiteTables.SerializedNetsuiteItem With {
                    ._NetSuiteConnection = NETSUITE_CONNECTION
                }).getItems(nsItem, FormProgressBar, True)
            ElseIf SelectedItems.Count = 0 Then
                SelectedItems = (New RalleBex.Tables.NetsuiteTables.SerializedNetsuiteItem With {
                    ._NetSuiteConnection = NETSUITE_CONNECTION
                }).getItems(nsItem, FormProgressBar, True)
            End If

            ' A search that returns Nothing is treated as having nothing to transfer.
            If IsNothing(SelectedItems) Then
                Return TransferStatus.OK
            End If


            If SelectedItemID = 0 Then
                FormProgressBar.Value = 0
                FormProgressBar.Maximum = SelectedItems.Count
                System.Windows.Forms.Application.DoEvents()
            End If

            'Save to database
            Dim nsItemPrice = Nothing
            For Each selectedItem In SelectedItems
                ' Each item runs in its own Try, so one bad item is logged and marks the run
                ' Failed without stopping the loop.
                Try


                    'Get the pricing
                    If IsNothing(selectedItem.pricingMatrix) Then
                        Dim nsItem1 As New RalleBex.Tables.NetsuiteTables.SerializedNetsuiteItem With {
                            ._NetSuiteConnection = NETSUITE_CONNECTION
                        }
                        Dim nsItemRef As New RecordRef() With {
                            .internalId = selectedItem.internalID
                        }
                        Select Case selectedItem.GetType()
                            Case GetType(InventoryItem)
                                nsItemRef.type = RecordType.inventoryItem
                            Case GetType(SerializedInventoryItem)
                                nsItemRef.type = RecordType.serializedInventoryItem
                            Case GetType(NonInventoryResaleItem)
                                nsItemRef.type = RecordType.noninventoryResaleItem
                            Case GetType(NonInventorySaleItem)
                                nsItemRef.type = RecordType.noninventorySaleItem
                            Case Else
                                RunFunction = TransferStatus.Failed
                                Continue For
                        End Select
                        If Not IsNothing(nsItemRef) Then
                            nsItemRef.typeSpecified = True
                            nsItemPrice = nsItem1.getItem(nsItemRef)
                        End If
                    Else
                        nsItemPrice = selectedItem
                    End If
                    Dim callForPricing As Boolean = False
                    ' A null custom field list is treated as empty through If(...,{}). The flag
                    ' field is assumed to be a boolean custom field, so a different field type
                    ' would throw into the per-item Catch.
                    For Each customField As CustomFieldRef In If(nsItemPrice?.customFieldList, {})
                        If customField.scriptId = "custitem_call_for_pricing" Then
                            If DirectCast(customField, BooleanCustomFieldRef).value Then
                                callForPricing = True
                                Exit For
                            End If
                        End If
                    Next
                    ' Select Case True takes the first case that is true. The three missing-data
                    ' cases each log a warning and mark Failed; then comes the special-schedule
                    ' case, and finally the normal per-level pricing.
                    Select Case True
                        Case IsNothing(nsItemPrice)
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warnings,
                                                                    "Can't load item ", "Item: " & selectedItem.itemId)
                            RunFunction = TransferStatus.Failed
                        Case IsNothing(nsItemPrice.pricingmatrix)
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                ErrorSeverity.Warnings, "Unable no pricing found for item " & selectedItem.itemId)
                            RunFunction = TransferStatus.Failed
                        Case IsNothing(nsItemPrice.quantityPricingSchedule)
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warnings,
                                                                    "Item does not have a quantity pricing schedule set ", "Item: " & selectedItem.itemId)
                            RunFunction = TransferStatus.Failed
                        ' The item's schedule reference holds its internal ID as a string, which
                        ' CInt converts before the lookup in the configured set.
                        Case strNetsuiteQtyPriceIDs.ContainsKey(CInt(CType(nsItemPrice.quantityPricingSchedule, RecordRef).internalId))
                            'Process this item, it's a special
                            Dim itemPrice As Double = 0
                            If Not IsNothing(nsItemPrice.externalid) Then
                                ' externalid holds the VirtueMart product ID with an "M:" prefix,
                                ' for example "M:123" becomes 123. That product's old prices are
                                ' removed before new ones are written.
                                clItemPriceTable.RemoveItemPrices(CInt(nsItemPrice.externalid.ToString.Replace("M:", "")))
                            End If

                            'Get the base price from src/base price
                            For Each itemCustomField As CustomFieldRef In If(nsItemPrice.customFieldList, {})
                                Select Case itemCustomField.scriptId
                                    Case "custitem_standard_base_price"
                                        ' Val returns 0 for text it cannot parse. If the base
                                        ' price field is absent, itemPrice stays 0.
                                        itemPrice = Val(CType(itemCustomField, DoubleCustomFieldRef).value)
                                        Exit For
                                End Select
                            Next

                            Dim clVM_Price As New VM2_ProductPriceStandAlone
                            With clVM_Price
                                ._ConnectedDatabase = MYSQLDB
                                clProduct._ConnectedDatabase = MYSQLDB
                                .virtuemart_product_id = clProduct.GetProductID(nsItemPrice.itemId, True)
                                .product_price = itemPrice
                                ' A special is stored as a single band from 1 to 99999 on shopper
                                ' group 0.
                                .price_quantity_start = 1
                                .virtuemart_shoppergroup_id = 0
                                .price_quantity_end = 99999
                                ' The normal price is the base price field, and the special price
                                ' is the first price of the first pricing entry. For example, a
                                ' base of 50 and a first price of 40 give a calculation that
                                ' subtracts 10. A failure here is only logged, and the price row
                                ' is still stored.
                                If Not CreatePriceCalc(.virtuemart_product_id, itemPrice, CType(nsItemPrice.pricingMatrix, PricingMatrix).pricing(0).priceList(0).value) Then
                                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warnings,
                                         "Unable to get set calculations for special on item " & nsItemPrice.itemId)
                                End If
                            End With
                            ' Maps product ID to special price; SetSpecials reads this list after
                            ' the loop.
                            specialList.Add(clVM_Price.virtuemart_product_id, clVM_Price.product_price)
                            ' Special prices are stored straight away instead of going through the
                            ' batch.
                            If clVM_Price.Store(True, "", False) Then
                                If SelectedItemID = 0 Then pwProgressWindow.Succeeded += 1
                            Else
                                If SelectedItemID = 0 Then pwProgressWindow.Failed += 1
                            End If
                        Case Else
                            If Not IsNothing(nsItemPrice.externalid) Then
                                clItemPriceTable.RemoveItemPrices(CInt(nsItemPrice.externalid.ToString.Replace("M:", "")))
                            End If
                            Dim dblItemBasePrice As Double = 0
                            Try
                                If Not nsItemPrice.pricesIncludeTax Then
                                    ' The base price is the first listed price, made ex-tax. When
                                    ' NetSuite prices include tax it is divided by 1 +
                                    ' gstrate/100, where gstrate comes from the registry with a
                                    ' default of 15: 115 becomes 100. If this fails, the base
                                    ' price stays 0.
                                    dblItemBasePrice = nsItemPrice.pricingMatrix.pricing(0).priceList(0).value
                                Else

                                    dblItemBasePrice = nsItemPrice.pricingMatrix.pricing(0).priceList(0).value / (1 + (clCommon.GetRegValue({sProfile, "General"}, "gstrate", "15") / 100))
                                End If
                            Catch ex As Exception
                                _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warnings,
                                    "Unable to get base price for item " & nsItemPrice.itemId)
                            End Try

                            'Place the Netsuite pricing into Virtuemart
                            'Default Price and Quantity
                            If callForPricing = False Then
                                For Each itemPricing As Pricing In nsItemPrice.pricingMatrix.pricing
                                    ' Only pricing entries whose currency internal ID is 1 are
                                    ' transferred.
                                    If itemPricing.currency.internalId = 1 Then
                                        For iPrice As Integer = itemPricing.priceList.GetLowerBound(0) To itemPricing.priceList.GetUpperBound(0)
                                            Dim priceLevel As Price = itemPricing.priceList(iPrice)
                                            ' Price entries with a quantity of zero or less
                                            ' produce no band.
                                            If priceLevel.quantity > 0 Then
                                                Dim priceInput = New ProductPriceInput
                                                With priceInput
                                                    .ProductSku = nsItemPrice.itemId
                                                    clProduct._ConnectedDatabase = MYSQLDB
                                                    .VirtuemartProductID = clProduct.GetProductID(.ProductSku, True)
                                                    .ExBasePrice = dblItemBasePrice
                                                    .QtyStart = priceLevel.quantity
                                                    .ShopperGroupID = CInt(nvVirtuemartShopperGroups("SG:" + itemPricing.priceLevel.name.ToUpper.Trim))
                                                    ' A price level with no matching shopper group is
                                                    ' skipped, except BASE PRICE, which goes through
                                                    ' with group 0; AddNetsuitePrice then swaps 0 for
                                                    ' the default price level. Continue For moves on to
                                                    ' the next iPrice.
                                                    If .ShopperGroupID = 0 And itemPricing.priceLevel.name.ToUpper.Trim <> "BASE PRICE" Then 'NS Price level doesn't map to VM shopper group on the website
                                                        Continue For 'Skip this price, not going to map here
                                                    Else
                                                        ' Each band ends one below the next break in the
                                                        ' same price list. Breaks of 1, 10 and 50 give 1–9,
                                                        ' 10–49 and 50–99999.
                                                        If iPrice = itemPricing.priceList.GetUpperBound(0) Then  'Last Item
                                                            .QtyEnd = 99999
                                                        Else
                                                            .QtyEnd = itemPricing.priceList(iPrice + 1).quantity - 1
                                                        End If
                                                        ' Both ex and inc prices are derived with the same
                                                        ' GST rate. With a rate of 15, an ex price of 100
                                                        ' gives an inc price of 115, and an inc price of 115
                                                        ' gives an ex price of 100.
                                                        If Not nsItemPrice.pricesIncludeTax Then
                                                            .ExPrice = priceLevel.value
                                                            .incPrice = .ExPrice * (1 + (clCommon.GetRegValue({sProfile, "General"}, "gstrate", "15") / 100))
                                                        Else
                                                            .ExPrice = priceLevel.value / (1 + (clCommon.GetRegValue({sProfile, "General"}, "gstrate", "15") / 100))
                                                            .incPrice = priceLevel.value
                                                        End If
                                                    End If
                                                End With
                                                ' A zero ex price is counted as skipped and is not
                                                ' queued.
                                                If priceInput.ExPrice = 0 Then
                                                    If SelectedItemID = 0 Then
                                                        pwProgressWindow.Skipped += 1
                                                    End If
                                                Else


                                                    ' This only adds the band to the batch; nothing is
                                                    ' written to the database until StoreBatch runs.
                                                    If AddNetsuitePrice(clItemPriceTable, priceInput) Then
                                                        If SelectedItemID = 0 Then pwProgressWindow.Succeeded += 1
                                                    Else
                                                        If SelectedItemID = 0 Then pwProgressWindow.Failed += 1
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                            ' Only whole-catalogue runs flush the batch partway through, and only
                            ' after it passes 100 entries. The batch is emptied even when the
                            ' store fails, and the failure is only logged.
                            If SelectedItemID = 0 AndAlso clItemPriceTable.BatchCount() > 100 Then
                                'save the batch of prices so far
                                If Not clItemPriceTable.StoreBatch(False) Then
                                    _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                            ErrorSeverity.EmergencyErrors, "Unknown error saving batch of items")
                                End If

                                clItemPriceTable.EmptyBatch()

                            End If
                    End Select
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                    ErrorSeverity.EmergencyErrors, "Unhandled Error Saving Items")
                    ' Any exception for this item marks the run Failed; processing goes on with
                    ' the next item.
                    RunFunction = TransferStatus.Failed
                End Try
                ' Cancelling returns OK at once, without storing the pending batch or running the
                ' final steps.
                If bolGlobalCancel Then Return TransferStatus.OK
            Next
            If bolGlobalCancel Then Return TransferStatus.OK

            ' Stores whatever is left in the batch once the loop ends. A failed store here marks
            ' the run Failed.
            With clItemPriceTable
                If .BatchCount() > 0 Then
                    If Not .StoreBatch(False) Then
                        'Some prices didn't store
                        _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferPricing", "RunFunction",
                                        ErrorSeverity.Warnings, "Error saving last batch of items")
                        RunFunction = TransferStatus.Failed
                    End If
                    .EmptyBatch()
                End If
                .SetParentNoPrice()
            End With

            ' Any pending discount batch is stored and emptied the same way.
            With clProductDiscount
                If .BatchCount() > 0 Then
                    If Not .StoreBatch(False) Then
                        'Some prices didn't store
                        _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferPricing", "RunFunction",
                                                  ErrorSeverity.Warnings, "Error saving discounts")
                        RunFunction = TransferStatus.Failed
                    End If
                    .EmptyBatch()
                End If
            End With

            ' Runs after every price store, so it sees the complete set of rows.
            clItemPriceTable.CorrectBlankPrices()

            ' In a whole-catalogue run, specials are reset and reapplied only when the
            ' featured-special option is on. The integrity check then decides between the running
            ' result and Failed.
            If SelectedItemID = 0 Then
                If Not bolGlobalCancel Then
                    clProduct._ConnectedDatabase = MYSQLDB
                    If VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.special_is_featured Then
                        clProduct.ResetSpecials(IsFeaturedItem, 0)
                        clProduct.SetSpecials(IsFeaturedItem, specialList)
                    End If
                    errMessage = clItemPriceTable.IntegrityCheck
                    If errMessage = "" Then
                        Return RunFunction
                    Else
                        _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferPricing", "RunFunction",
                                                ErrorSeverity.Warnings, "Failed Integrity Check - " + errMessage)
                        Return TransferStatus.Failed
                    End If
                End If
            Else
                'Create specials for this item, even if not qty pricing schedule
                clProduct.ResetSpecials(IsFeaturedItem, SelectedItemID)
                clProduct.SetSpecials(IsFeaturedItem, specialList)
            End If

            If SelectedItemID = 0 Then
                pwProgressWindow.ProcessTaskProgress.Text = "Done"
            End If
        Catch ex As Exception
            ' Any exception outside the per-item Try ends the run as Failed, and the exception
            ' object is not passed to the log.
            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                           ErrorSeverity.EmergencyErrors, "Unhandled Error")
            RunFunction = TransferStatus.Failed
        End Try
    End Function

#End Region


    ''' <summary>
    ''' Always returns Failed; this transfer takes no action for a single inventory item.
    ''' </summary>
    Public Overrides Function RunBrivodexFunction(ByRef oItem As Inventory.Item,
                     ByRef FormProgressBar As ProgressBar,
                     ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
        Return TransferStatus.Failed
    End Function
    ''' <summary>
    ''' Always succeeds, so the discount_as_group check in RunFunction never stops the run.
    ''' </summary>
    Protected Function SetupVolumeDiscountShopperGroups() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Builds a special in four dependent steps: an unpublished category for the product, a
    ''' calculation that subtracts normal minus special, a link between that calculation and the
    ''' category, and the product's membership of the category. Each step runs only if the previous
    ''' Store succeeded, and the result is the last Store's outcome. Any exception returns False.
    ''' </summary>
    Protected Function CreatePriceCalc(ByVal iProductID As Integer, ByVal dNormalPrice As Double, ByVal dSpecialPrice As Double) As Boolean
        Try
            CreatePriceCalc = True

            Dim Product As VM2_Product = New VM2_Product
            With Product
                ._ConnectedDatabase = MYSQLDB
                ' The product is loaded so its SKU can be used in the category and calculation
                ' names.
                .Load(CStr(iProductID), Nothing)
            End With
            'Create the special calculation, if there is one
            Dim oCalc As New vm2_Calcs
            With oCalc
                Dim oSpecialCat As VM2_Category = New VM2_Category
                With oSpecialCat
                    ._ConnectedDatabase = MYSQLDB
                    ' Any existing special category for the product is looked up and reused. An ID
                    ' of 0 means a new record, and only then is created_on set.
                    .virtuemart_category_id = .getSpecialCategoryID(iProductID)
                    .category_name = "Special Category for " & Product.product_sku
                    .category_description = .category_name
                    ' The parameters tag the category with its type and product ID, for example
                    ' virtuemart_product_id="42" for product 42.
                    .cat_params = "type=""product_special_category""|virtuemart_product_id=""" & iProductID & """|"
                    .category_publish = 0
                    If .virtuemart_category_id = 0 Then .created_on = Now()
                    .modified_on = Now()
                    CreatePriceCalc = .Store(True, "", False)
                End With

                If CreatePriceCalc Then
                    With oCalc
                        ._ConnectedDatabase = MYSQLDB
                        ' An existing special calculation for the product is reused in the same
                        ' way, with 0 meaning a new record.
                        .virtuemart_calc_id = .getSpecialCalcID(iProductID)
                        .virtuemart_vendor_id = 1
                        .calc_params = "type=""product_special_calc""|virtuemart_product_id=""" & iProductID & """|"
                        .calc_name = "Special Calculation for " & Product.product_sku
                        .calc_descr = .calc_name
                        .calc_kind = "DBTax"
                        .calc_value_mathop = "-"
                        ' The value is the amount subtracted: a normal price of 50 and a special
                        ' of 40 give 10.
                        .calc_value = dNormalPrice - dSpecialPrice
                        .calc_currency = .getCurrency()
                        .has_categories = 1
                        .published = 1
                        If .virtuemart_calc_id = 0 Then .created_on = Now()
                        .modified_on = Now()
                        CreatePriceCalc = .Store(True, "", False)
                    End With
                End If
                If CreatePriceCalc Then
                    'enter the calc relationship
                    Dim ocalcCats As New VM2_Calc_Categories
                    ocalcCats._ConnectedDatabase = MYSQLDB
                    With ocalcCats
                        .virtuemart_category_id = oSpecialCat.virtuemart_category_id
                        .virtuemart_calc_id = oCalc.virtuemart_calc_id
                        ' Looks up any existing link row for this calculation and category pair,
                        ' so that Store writes to that row rather than a new one.
                        .id = .getID(.virtuemart_calc_id, .virtuemart_category_id)
                        CreatePriceCalc = .Store(True, "", False)
                    End With
                End If
                If CreatePriceCalc Then
                    'add the product to the special category
                    Dim ProductCatXref As VM2_ProductCategoryXref = New VM2_ProductCategoryXref() With {._ConnectedDatabase = MYSQLDB}
                    With ProductCatXref
                        ' The same lookup is made for the product and category pair before the
                        ' membership row is stored.
                        .id = ProductCatXref.getID(iProductID, oSpecialCat.virtuemart_category_id)
                        .virtuemart_product_id = iProductID
                        .virtuemart_category_id = oSpecialCat.virtuemart_category_id
                        CreatePriceCalc = .Store(True)
                    End With
                End If
            End With
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only the discount batch, product ID, both prices and the GST flag are passed to
    ''' EnterProductDiscount, with the previous price as the old price.
    ''' </summary>
    Protected Function CreateDiscounts(ByRef clItemPrice As VMProductPrice,
                                       ByRef clProductDiscount As VMProductDiscount,
                                       ByRef rstMYOBRecordset As ADODB.Recordset,
                                       ByVal intCurrentProductID As Integer,
                                       ByVal dblNewPrice As Double,
                                       ByVal dblPreviousPrice As Double,
                                       ByVal bolIncGST As Boolean,
                                       ByVal intStart As Integer,
                                       ByVal intEnd As Integer,
                                       ByVal ShopperGroupID As Integer) As Boolean
        Return EnterProductDiscount(clProductDiscount,
                                        intCurrentProductID,
                                        dblPreviousPrice,
                                        dblNewPrice,
                                        bolIncGST)
    End Function

    ''' <summary>
    ''' Queues a fixed-amount discount of old minus new price, each rounded to two decimals,
    ''' multiplied by 1 + gstrate/100 when bolIncGST is set. Old 20 and new 15 give 5, or 5.75 at
    ''' 15% GST. A positive amount is queued with no dates; a negative one is logged and returns
    ''' False. A zero amount matches neither branch, so the function returns its default of False.
    ''' </summary>
    Protected Function EnterProductDiscount(ByRef clProductDiscount As VMProductDiscount,
                                            ByVal ProductID As Integer,
                                            ByVal dblOldPrice As Double,
                                            ByVal dblNewPrice As Double,
                                            ByVal bolIncGST As Boolean) As Boolean
        Try
            With clProductDiscount
                If bolIncGST Then
                    .amount = (FormatNumber(dblOldPrice, 2) - FormatNumber(dblNewPrice, 2)) _
                              * (1 + (clCommon.GetRegValue({sProfile, "General"}, "gstrate", "15") / 100))
                Else
                    .amount = FormatNumber(dblOldPrice, 2) - FormatNumber(dblNewPrice, 2)
                End If
                If .amount > 0 Then
                    .is_percent = 0
                    .start_date = 0
                    .end_date = 0
                    .temp_product_id = ProductID
                    If .AddToBatch() Then
                        Return True
                    Else
                        _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferPricing", "EnterProductDiscount",
                                ErrorSeverity.Warnings, "Error creating discount, unable to add product to batch (Product: " & ProductID & ")")
                        Return False
                    End If
                ElseIf .amount < 0 Then
                    _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferPricing", "EnterProductDiscount",
                               ErrorSeverity.Warnings, "Error creating discount, discount amount would be negative (Product: " & ProductID & ")")
                    Return False
                End If
            End With
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferPricing", "EnterProductDiscount",
                ErrorSeverity.Warnings, "Unhandled Error (Product: " & ProductID & ")")
            Return False
        End Try
    End Function

    Protected Function AddNetsuitePrice(ByRef clItemPrice As VMProductPrice,
                                    ByVal clProductPriceInput As ProductPriceInput) As Boolean
        Try
            ' The currency ID is looked up once per instance from the configured currency code and
            ' then cached.
            If _CURRENCY_CODE = "" Then
                Dim oVM2Currencies As New VM2_Currencies
                oVM2Currencies._ConnectedDatabase = MYSQLDB
                _CURRENCY_CODE = oVM2Currencies.getID(VALRALIA_OPTIONS.Transfers.currency_code)
            End If
            With clItemPrice
                .product_id = clProductPriceInput.VirtuemartProductID
                .product_price = clProductPriceInput.ExPrice
                .product_currency = _CURRENCY_CODE
                ' The end date and both timestamps are written as 0 on every row.
                .product_price_edate = 0
                .c_date = 0
                .mdate = 0
                .shopper_group_id = clProductPriceInput.ShopperGroupID
                ' Group 0, meaning unmapped or BASE PRICE, falls back to the configured default
                ' price level. Val turns a non-numeric option into 0.
                If .shopper_group_id = 0 Then
                    .shopper_group_id = CInt(Val(VALRALIA_OPTIONS.Accounting.Current.Items.default_price_level))
                End If
                .price_quantity_start = clProductPriceInput.QtyStart
                .price_quantity_end = clProductPriceInput.QtyEnd
                ' The same price object is filled again for every band, and each band is appended
                ' to its batch here.
                Return .AddToBatch()
            End With
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferPricing", "AddNetsuitePrice",
                    ErrorSeverity.EmergencyErrors, "Unhandled Error")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 0 means a whole-catalogue run with the progress window, a confirmation prompt, batch
    ''' flushing and an integrity check. Any other value is the VirtueMart product whose prices are
    ''' cleared and whose specials are rebuilt.
    ''' </summary>
    Public SelectedItemID As Integer = 0

    ''' <summary>
    ''' Items to price. Nothing or an empty list makes RunFunction search NetSuite and store the
    ''' result here.
    ''' </summary>
    Public SelectedItems As New List(Of Object)

End Class
