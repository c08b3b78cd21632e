Imports RalleBex.com.netsuite.webservices

''' <summary>
''' The NetSuite-to-VirtueMart pricing steps on a VirtueMart shop of their own (local MariaDB, stubs/mariadb/virtuemart.sql)
''' and the NetSuite stand-in (stubs/HostStandIn on 127.0.0.1:8085); set up as NetsuiteCustomerStockStepTests sets up its steps.
''' </summary>
Public Class NetsuitePricingStepTests
    ''' <summary>
    ''' Every test here hands this name to NewProfileAndShop and to RunSql. Random profile ids in
    ''' the 3000000–3899999 range keep their rows apart.
    ''' </summary>
    Private Const DATABASE As String = "valralia_ns_pricing_tests"

    ' Runs the step as an automatic run, asking nothing before the prices are carried (set back after: the main window
    ' ends the program on it).
    Private Shared Function RunAutomatically(oStep As Valralia.clsVM_to_NS_TransferPricing) As IxraVel.TransferStatus
        ' The custom lists are set up before the run, as in the other step tests.
        oStep.SetupCustomLists()
        ' With bolAutomatic set, the step runs without asking anything before the prices are
        ' carried.
        Valralia.bolAutomatic = True
        Try
            Return oStep.RunFunction(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel)
        Finally
            ' The flag is reset in Finally, so it is cleared even when RunFunction throws and no
            ' later test runs as automatic.
            Valralia.bolAutomatic = False
        End Try
    End Function

    ' A profile and shop with the Wholesale shopper group, the AUD currency (as the sync options name it) and one product.
    Private Shared Function NewShopWithWholesaleProduct(iID As Integer, sSku As String) As RalleBex.Tables.clsMYSQL_NET
        ' The options' special schedule is another schedule than the item's, so the item's price levels are carried as they are.
        Dim oShop = NetsuiteCustomerStockStepTests.NewProfileAndShop(iID, DATABASE, {{"Items", "special_qty_schedule", CStr(iID + 1)}})
        ' The inserts add a shopper group named Wholesale to match the NetSuite price level name,
        ' currency row 47 coded AUD, and one published top-level product with the given SKU.
        NetsuiteOrderStepTests.RunSql(DATABASE, New Dictionary(Of String, Object) From {{"@sku", sSku}},
            "INSERT INTO jos_virtuemart_shoppergroups (shopper_group_name, published) VALUES ('Wholesale', 1)",
            "INSERT INTO jos_virtuemart_currencies (virtuemart_currency_id, currency_code_3, published) VALUES (47, 'AUD', 1)",
            "INSERT INTO jos_virtuemart_products (product_sku, published, product_parent_id) VALUES (@sku, 1, 0)")
        ' The currency code is set in memory after the profile is loaded. The expected price rows
        ' carry currency id 47, the AUD row above.
        Valralia.VALRALIA_OPTIONS.Transfers.currency_code = "AUD"
        Return oShop
    End Function

    <Fact>
    Public Sub NetsuiteQuantityPricesBecomeTheProductsPrices()
        ' iID is the profile id and also the base for the schedule ids iID + 1 (special) and iID +
        ' 2 (the item's).
        Dim iID As Integer = New Random().Next(3000000, 3900000)
        Dim sSku As String = "NSPRICE-" & iID
        Dim oShop = NewShopWithWholesaleProduct(iID, sSku)
        Dim dValues As New Dictionary(Of String, Object) From {{"@sku", sSku}}

        ' The price level and the online item in NetSuite, its wholesale prices from 1 and from 10 units.
        Dim ns = NetsuiteCustomerStockStepTests.ConnectNetsuite()
        ' The price level is named Wholesale so that it pairs with the shopper group of the same
        ' name.
        Dim sLevelId = CType(ns.RunAdd(New PriceLevel With {.name = "Wholesale"}).baseRef, RecordRef).internalId
        ' The item is online, not call-for-pricing and on schedule iID + 2, which is not the
        ' special schedule. It has two wholesale breaks: 20 from 1 unit and 18 from 10.
        Assert.True(ns.RunAdd(New InventoryItem With {.itemId = sSku, .isOnline = True, .isOnlineSpecified = True, .quantityPricingSchedule = New RecordRef With {.internalId = CStr(iID + 2)},
            .customFieldList = {New BooleanCustomFieldRef With {.scriptId = "custitem_call_for_pricing", .value = False}},
            .pricingMatrix = New PricingMatrix With {.pricing = {New Pricing With {.currency = New RecordRef With {.internalId = "1"}, .priceLevel = New RecordRef With {.internalId = sLevelId, .name = "Wholesale"},
                .priceList = {New Price With {.value = 20, .valueSpecified = True, .quantity = 1, .quantitySpecified = True}, New Price With {.value = 18, .valueSpecified = True, .quantity = 10, .quantitySpecified = True}}}}}}).status.isSuccess)

        Dim oStep As New Valralia.clsVM_to_NS_TransferPricing With {.NETSUITE_CONNECTION = ns, .MYSQLDB = oShop, .JOOMLA_TABLE_HEADER = "jos_", .PROFILE_ID = iID}
        ' The run must report Success outright. If it does not, LogText explains why.
        Assert.True(IxraVel.TransferStatus.Success = RunAutomatically(oStep), NetsuiteCustomerStockStepTests.LogText(oStep))
        ' Each break runs up to one below the next break's start, and the last one ends at 99999.
        ' The breaks at 1 and 10 therefore become 1-9 and 10-99999. Prices are shown to two
        ' decimals, followed by currency id 47.
        Assert.Equal("Wholesale 1-9 20.00 47; Wholesale 10-99999 18.00 47", NetsuiteOrderStepTests.RunSql(DATABASE, dValues,
            "SELECT GROUP_CONCAT(g.shopper_group_name, ' ', r.price_quantity_start, '-', r.price_quantity_end, ' ', FORMAT(r.product_price, 2), ' ', r.product_currency ORDER BY r.price_quantity_start SEPARATOR '; ') " &
            "FROM jos_virtuemart_product_prices r JOIN jos_virtuemart_products p ON p.virtuemart_product_id = r.virtuemart_product_id " &
            "JOIN jos_virtuemart_shoppergroups g ON g.virtuemart_shoppergroup_id = r.virtuemart_shoppergroup_id WHERE p.product_sku = @sku"))
    End Sub

    <Fact>
    Public Sub AnItemOfAnotherTypeDoesNotStopTheItemsAfterIt()
        Dim iID As Integer = New Random().Next(3000000, 3900000)
        Dim sSku As String = "NSPRICESVC-" & iID
        Dim oShop = NewShopWithWholesaleProduct(iID, sSku)
        Dim dValues As New Dictionary(Of String, Object) From {{"@sku", sSku}}

        ' NetSuite's online items: a service item, listed without its prices, then an inventory item with its wholesale price.
        Dim oStep As New Valralia.clsVM_to_NS_TransferPricing With {.NETSUITE_CONNECTION = NetsuiteCustomerStockStepTests.ConnectNetsuite(), .MYSQLDB = oShop, .JOOMLA_TABLE_HEADER = "jos_", .PROFILE_ID = iID}
        ' The step is handed its items directly. The service item comes first, so the inventory
        ' item after it shows whether pricing carries on past an item of another type.
        oStep.SelectedItems = New List(Of Object) From {New ServiceSaleItem With {.internalId = CStr(iID), .itemId = "Fitting " & iID}, New InventoryItem With {.itemId = sSku, .quantityPricingSchedule = New RecordRef With {.internalId = CStr(iID + 2)},
            .customFieldList = {New BooleanCustomFieldRef With {.scriptId = "custitem_call_for_pricing", .value = False}},
            .pricingMatrix = New PricingMatrix With {.pricing = {New Pricing With {.currency = New RecordRef With {.internalId = "1"}, .priceLevel = New RecordRef With {.name = "Wholesale"},
                .priceList = {New Price With {.value = 20, .valueSpecified = True, .quantity = 1, .quantitySpecified = True}}}}}}}
        ' The run's status is not checked; only the prices written for the inventory item are.
        RunAutomatically(oStep)
        ' A single break from 1 unit runs to 99999. This query leaves the currency out.
        Assert.Equal("Wholesale 1-99999 20.00", NetsuiteOrderStepTests.RunSql(DATABASE, dValues,
            "SELECT GROUP_CONCAT(g.shopper_group_name, ' ', r.price_quantity_start, '-', r.price_quantity_end, ' ', FORMAT(r.product_price, 2)) " &
            "FROM jos_virtuemart_product_prices r JOIN jos_virtuemart_products p ON p.virtuemart_product_id = r.virtuemart_product_id " &
            "JOIN jos_virtuemart_shoppergroups g ON g.virtuemart_shoppergroup_id = r.virtuemart_shoppergroup_id WHERE p.product_sku = @sku").ToString)
    End Sub

    <Fact>
    Public Sub ItemsWithoutCustomFieldsArePricedAndOneThatFailsToLoadIsNamed()
        Dim iID As Integer = New Random().Next(3000000, 3900000)
        Dim sSku As String = "NSPRICENOCF-" & iID
        Dim oShop = NewShopWithWholesaleProduct(iID, sSku)
        ' @special is the SKU of a second product, whose item sits on the special schedule.
        Dim dValues As New Dictionary(Of String, Object) From {{"@sku", sSku}, {"@special", sSku & "-S"}}
        NetsuiteOrderStepTests.RunSql(DATABASE, dValues, "INSERT INTO jos_virtuemart_products (product_sku, published, product_parent_id) VALUES (@special, 1, 0)")

        ' An item NetSuite no longer has, then two items with no custom fields: one on the special schedule, one on another.
        Dim oStep As New Valralia.clsVM_to_NS_TransferPricing With {.NETSUITE_CONNECTION = NetsuiteCustomerStockStepTests.ConnectNetsuite(), .MYSQLDB = oShop, .JOOMLA_TABLE_HEADER = "jos_", .PROFILE_ID = iID}
        ' This item's internal id was never added to NetSuite, so loading it fails. The log is
        ' expected to name that failure.
        oStep.SelectedItems = New List(Of Object) From {New InventoryItem With {.internalId = "9" & iID, .itemId = "Gone " & iID}}
        ' Each tuple is a SKU and a schedule id. The "-S" item uses iID + 1, the special schedule;
        ' the plain SKU uses iID + 2. Neither item has custom fields.
        For Each aItem In {(sSku & "-S", iID + 1), (sSku, iID + 2)}
            oStep.SelectedItems.Add(New InventoryItem With {.itemId = aItem.Item1, .quantityPricingSchedule = New RecordRef With {.internalId = CStr(aItem.Item2)},
                .pricingMatrix = New PricingMatrix With {.pricing = {New Pricing With {.currency = New RecordRef With {.internalId = "1"}, .priceLevel = New RecordRef With {.name = "Wholesale"},
                    .priceList = {New Price With {.value = 20, .valueSpecified = True, .quantity = 1, .quantitySpecified = True}}}}}})
        Next
        RunAutomatically(oStep)
        ' The failed load must appear in the log under RunFunction, while the items after it are
        ' still priced.
        Assert.Contains("RunFunction: Can't load item", NetsuiteCustomerStockStepTests.LogText(oStep))
        ' The expected "1 20.00" means the special-schedule product has exactly one price row and
        ' the other product's price is 20.00.
        Assert.Equal("1 20.00", NetsuiteOrderStepTests.RunSql(DATABASE, dValues,
            "SELECT CONCAT((SELECT COUNT(*) FROM jos_virtuemart_product_prices r JOIN jos_virtuemart_products p ON p.virtuemart_product_id = r.virtuemart_product_id WHERE p.product_sku = @special), ' ', " &
            "(SELECT FORMAT(r.product_price, 2) FROM jos_virtuemart_product_prices r JOIN jos_virtuemart_products p ON p.virtuemart_product_id = r.virtuemart_product_id WHERE p.product_sku = @sku))").ToString)
    End Sub

    <Fact>
    Public Sub EverySkuWithDuplicatePricesIsNamedByTheIntegrityCheck()
        Dim iID As Integer = New Random().Next(3000000, 3900000)
        ' Only the special schedule option is passed; no shopper group row is inserted, and the
        ' prices below refer to group id 1.
        Dim oShop = NetsuiteCustomerStockStepTests.NewProfileAndShop(iID, DATABASE, {{"Items", "special_qty_schedule", CStr(iID + 1)}})
        ' Two products each priced twice for the same group from 1 unit; the second SKU ends the first one.
        Dim dValues As New Dictionary(Of String, Object) From {{"@long", "XP1-" & iID}, {"@short", "P1-" & iID}}
        ' UNION ALL gives each product two rows for group 1 starting at 1 unit, at prices 10 and
        ' 11. Every product therefore has a duplicate start.
        NetsuiteOrderStepTests.RunSql(DATABASE, dValues,
            "INSERT INTO jos_virtuemart_currencies (virtuemart_currency_id, currency_code_3, published) VALUES (47, 'AUD', 1)",
            "INSERT INTO jos_virtuemart_products (product_sku, published, product_parent_id) VALUES (@long, 1, 0), (@short, 1, 0)",
            "INSERT INTO jos_virtuemart_product_prices (virtuemart_product_id, virtuemart_shoppergroup_id, price_quantity_start, price_quantity_end, product_price, product_currency) " &
            "SELECT virtuemart_product_id, 1, 1, 99999, 10, 47 FROM jos_virtuemart_products UNION ALL SELECT virtuemart_product_id, 1, 1, 99999, 11, 47 FROM jos_virtuemart_products")
        Valralia.VALRALIA_OPTIONS.Transfers.currency_code = "AUD"

        Dim oStep As New Valralia.clsVM_to_NS_TransferPricing With {.NETSUITE_CONNECTION = NetsuiteCustomerStockStepTests.ConnectNetsuite(), .MYSQLDB = oShop, .JOOMLA_TABLE_HEADER = "jos_", .PROFILE_ID = iID}
        RunAutomatically(oStep)
        ' The SKUs are checked as one comma-joined string ending in a period. A match on "P1-…"
        ' alone would also be found inside "XP1-…", so this string requires both SKUs, XP1 first.
        Assert.Contains("quantity start: XP1-" & iID & ",P1-" & iID & ".", NetsuiteCustomerStockStepTests.LogText(oStep))
    End Sub

    <Fact>
    Public Sub SettingTheSpecialsOfTheirProductsIsASuccess()
        Dim iID As Integer = New Random().Next(3000000, 3900000)
        Dim oShop = NetsuiteCustomerStockStepTests.NewProfileAndShop(iID, DATABASE, {{"Items", "special_qty_schedule", CStr(iID + 1)}})
        Dim dValues As New Dictionary(Of String, Object) From {{"@sku", "NSSPECIAL-" & iID}}
        ' Both statements run on one connection, so LAST_INSERT_ID() returns the new product's id.
        Dim iProduct = CInt(NetsuiteOrderStepTests.RunSql(DATABASE, dValues, "INSERT INTO jos_virtuemart_products (product_sku, published, product_parent_id) VALUES (@sku, 1, 0)", "SELECT LAST_INSERT_ID()"))

        ' The special prices of the step, keyed by product id, as it hands them on after resetting the specials.
        Assert.True(New Valralia.VM2_Product With {._ConnectedDatabase = oShop}.SetSpecials(True, New Collections.Specialized.NameValueCollection From {{CStr(iProduct), "15"}}))
        ' After SetSpecials, the product's has_discount flag must be 1.
        Assert.Equal(1, CInt(NetsuiteOrderStepTests.RunSql(DATABASE, dValues, "SELECT has_discount FROM jos_virtuemart_products WHERE product_sku = @sku")))
    End Sub

End Class
