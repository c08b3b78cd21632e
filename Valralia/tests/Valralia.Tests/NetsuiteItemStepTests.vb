Imports MySql.Data.MySqlClient
Imports RalleBex.com.netsuite.webservices

''' <summary>
''' The NetSuite-to-VirtueMart item step against the NetSuite stand-in (stubs/HostStandIn on 127.0.0.1:8085,
''' saved searches from netsuite-saved-searches.xml in its data folder) and a VirtueMart shop of its own on the
''' local MariaDB (stubs/mariadb/virtuemart.sql, virtuemart_netsuite.sql), its images' FTP host on 127.0.0.1:2121 (stubs/ftp/start.sh).
''' </summary>
Public Class NetsuiteItemStepTests
    Private Const DATABASE As String = "valralia_ns_items_tests"

    ' Adds the item to NetSuite, flagged as modified, with the saved search that lists it, and runs the item step.
    Private Shared Sub RunItemStep(ns As RalleBex.clsUSNetsuiteService, oMySQL As RalleBex.Tables.clsMYSQL_NET, iID As Integer, sSku As String, ParamArray oMoreFields() As CustomFieldRef)
        Assert.True(ns.RunAdd(New InventoryItem With {
            .itemId = sSku, .displayName = "Display " & sSku, .storeDisplayName = "Store " & sSku, .quantityPricingSchedule = New RecordRef With {.internalId = "2"},
            .pricingMatrix = New PricingMatrix With {.pricing = {New Pricing With {.currency = New RecordRef With {.internalId = "1"}, .priceLevel = New RecordRef With {.name = "Base Price"},
                .priceList = {New Price With {.quantity = 1, .quantitySpecified = True, .value = 12.5, .valueSpecified = True}}}}},
            .customFieldList = (New CustomFieldRef() {New BooleanCustomFieldRef With {.scriptId = "custitem_item_modified", .value = True},
                                New MultiSelectCustomFieldRef With {.scriptId = "custitem_website_category", .value = {New ListOrRecordRef With {.internalId = "1"}}}}).Concat(oMoreFields).ToArray}).status.isSuccess)
        NetsuiteCustomerStockStepTests.AddSavedSearches(<savedSearch internalId=<%= iID %> searchType="item" name="Website items">
                                                            <itemId operator="is"><searchValue><%= sSku %></searchValue></itemId>
                                                        </savedSearch>)

        Dim oStep As New Valralia.clsVM_to_NS_TransferItems With {.NETSUITE_CONNECTION = ns, .MYSQLDB = oMySQL, .PROFILE_ID = iID}
        oStep.SetupCustomLists()
        Dim txResult = oStep.RunFunction(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel)
        Assert.True(IxraVel.TransferStatus.Success = txResult, NetsuiteCustomerStockStepTests.LogText(oStep))
    End Sub

    <Fact>
    Public Sub AnItemOfTheSavedSearchBecomesAVirtuemartProduct()
        Dim iID As Integer = New Random().Next(1000, 1000000)
        Dim sSku As String = "NSITEM-" & iID

        ' A shop of its own, brought up to the program's version of the VirtueMart tables; the profile: NetSuite with
        ' the item saved search (the item options as the options form saves them, its empty text boxes as ""),
        ' VirtueMart on that shop; both connections as the run makes them.
        Dim oMySQL = NetsuiteCustomerStockStepTests.NewProfileAndShop(iID, DATABASE, {{"Items", "item_saved_search_id", iID}, {"Items", "website_description_field_id", ""}, {"Items", "special_qty_schedule", "1"}}, True)
        Dim ns = NetsuiteCustomerStockStepTests.ConnectNetsuite()

        ' The item in NetSuite, flagged as modified, and the saved search that lists it.
        RunItemStep(ns, oMySQL, iID, sSku)
        Using oConnection As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;Database=" & DATABASE & ";")
            oConnection.Open()
            Dim oCommand As New MySqlCommand("SELECT e.product_name FROM jos_virtuemart_products p JOIN jos_virtuemart_products_en_gb e ON e.virtuemart_product_id = p.virtuemart_product_id WHERE p.product_sku = @sku", oConnection)
            oCommand.Parameters.AddWithValue("@sku", sSku)
            Assert.Equal("Store " & sSku, oCommand.ExecuteScalar())
        End Using
    End Sub

    <Fact>
    Public Sub ATextCustomFieldLinksOnlyTheValueItNames()
        Dim iID As Integer = New Random().Next(1000, 1000000)
        Dim sSku As String = "NSITEMCF-" & iID
        Dim oMySQL = NetsuiteCustomerStockStepTests.NewProfileAndShop(iID, DATABASE, {{"Items", "item_saved_search_id", iID}, {"Items", "website_description_field_id", ""}, {"Items", "special_qty_schedule", "1"}}, True)
        Dim ns = NetsuiteCustomerStockStepTests.ConnectNetsuite()
        ' The site's custom "Colour" paired with NetSuite's field by its id, with values Red and Blue; "Size" has a value of its own.
        Dim dValues As New Dictionary(Of String, Object) From {{"@sku", sSku}, {"@field", iID}}
        NetsuiteOrderStepTests.RunSql(DATABASE, dValues,
            "ALTER TABLE jos_virtuemart_customs ADD COLUMN IF NOT EXISTS external_id VARCHAR(38) NULL",
            "INSERT INTO jos_virtuemart_customs (virtuemart_custom_id, custom_title, external_id, published) VALUES (30, 'Colour', @field, 1), (31, 'Size', NULL, 1)",
            "INSERT INTO jos_virtuemart_custom_plg_customsforall_values (customsforall_value_name, virtuemart_custom_id, external_id) VALUES ('Red', 30, '1'), ('Blue', 30, '2'), ('Large', 31, '2')")

        ' The item in NetSuite, its text field naming the Blue value.
        RunItemStep(ns, oMySQL, iID, sSku, New StringCustomFieldRef With {.scriptId = "custitem_cust4all_colour", .internalId = CStr(iID), .value = "2"})
        Assert.Equal("Blue", NetsuiteOrderStepTests.RunSql(DATABASE, dValues,
            "SELECT GROUP_CONCAT(v.customsforall_value_name) FROM jos_virtuemart_product_custom_plg_customsforall l " &
            "JOIN jos_virtuemart_custom_plg_customsforall_values v ON v.customsforall_value_id = l.customsforall_value_id " &
            "JOIN jos_virtuemart_products p ON p.virtuemart_product_id = l.virtuemart_product_id WHERE p.product_sku = @sku"))
    End Sub

    <Fact>
    Public Sub ActivatingAnEmptyListOfProductsUnpublishesNone()
        Dim iID As Integer = New Random().Next(1000, 1000000)
        Dim oMySQL = NetsuiteCustomerStockStepTests.NewProfileAndShop(iID, DATABASE, {{"Items", "item_saved_search_id", iID}})
        Dim dValues As New Dictionary(Of String, Object) From {{"@sku", "NSACTIVE-" & iID}}
        NetsuiteOrderStepTests.RunSql(DATABASE, dValues, "INSERT INTO jos_virtuemart_products (product_sku, published, product_parent_id) VALUES (CONCAT(@sku, '-A'), 0, 0), (CONCAT(@sku, '-B'), 1, 0)")
        Dim oProduct As New Valralia.VM2_Product With {._ConnectedDatabase = oMySQL}

        ' No SKU listed, then A alone, as the items steps list the SKUs they carried.
        For Each aCase In {("", "0 1"), ("'NSACTIVE-" & iID & "-A'", "1 0")}
            oProduct.ActivateProducts(aCase.Item1)
            Assert.Equal(aCase.Item2, NetsuiteOrderStepTests.RunSql(DATABASE, dValues, "SELECT GROUP_CONCAT(published ORDER BY product_sku SEPARATOR ' ') FROM jos_virtuemart_products WHERE product_sku LIKE CONCAT(@sku, '-%')"))
        Next
    End Sub

    <Fact>
    Public Sub ActivatingProductsOnAShopNotConnectedIsAFailure()
        NetsuiteCustomerStockStepTests.NewProfileAndShop(New Random().Next(1000, 1000000), DATABASE, {{"Items", "item_saved_search_id", ""}})
        ' The shop's database before a connection is made: neither statement runs.
        For Each oProduct As Valralia.VMProduct In {New Valralia.VMProduct("vm_product", "product_id", "vm_product"), New Valralia.VM2_Product}
            oProduct._ConnectedDatabase = New RalleBex.Tables.clsMYSQL_NET
            Assert.False(oProduct.ActivateProducts("'NSACTIVE-A'"))
        Next
    End Sub

    <Fact>
    Public Sub ProductRecordsAreTheOnesTheCriteriaName()
        Dim iID As Integer = New Random().Next(1000, 1000000)
        Dim oMySQL = NetsuiteCustomerStockStepTests.NewProfileAndShop(iID, DATABASE, {{"Items", "item_saved_search_id", iID}})
        NetsuiteOrderStepTests.RunSql(DATABASE, New Dictionary(Of String, Object) From {{"@sku", "NSRECORD-" & iID}},
            "INSERT INTO jos_virtuemart_products (product_sku, published, product_parent_id) VALUES (CONCAT(@sku, '-A'), 1, 0), (CONCAT(@sku, '-B'), 1, 0)")

        Dim rstProducts = New Valralia.VM2_Product With {._ConnectedDatabase = oMySQL}.GetRecords(" WHERE product_sku = 'NSRECORD-" & iID & "-B' ")
        Assert.Equal("NSRECORD-" & iID & "-B", rstProducts.Fields("product_sku").Value.ToString)
        rstProducts.MoveNext()
        Assert.True(rstProducts.EOF)
    End Sub

End Class
