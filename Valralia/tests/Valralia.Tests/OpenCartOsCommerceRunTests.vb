''' <summary>
''' Sync runs through RunTransfer between MYOB AccountRight 19 (Classic: the ODBC stand-in over the MariaDB database
''' MYOB) and OpenCart or osCommerce, each on a MariaDB database of its own made from stubs/mariadb/*.sql (the set-up
''' of SqlShopSalesRunTests).
''' </summary>
Public Class OpenCartOsCommerceRunTests

    <Fact>
    Public Sub OpencartOrderBecomesMYOBClassicSale()
        ' The shop database name here differs from every other one in this file, so this test's
        ' seeded rows never share a database with another test's.
        Const SHOP_DATABASE As String = "valralia_sql_sales_oc_tests"
        Const iCustomer As Integer = 7330001
        ' The customer id and the model OCS-1 given here are the ones the order rows below point
        ' at: iCustomer fills customer_id, and OCS-1 is the order line's model.
        SqlShopSalesRunTests.NewShop(SHOP_DATABASE, "opencart.sql", iCustomer, "OCS-1")
        ' The step numbers the sale from the header and the order id.
        Dim iOrder = New Random().Next(1000000, 9999999)
        ' The three statements run as one command, with the order id filling @p0 in all of them
        ' and the customer filling @p1. The figures agree: 4 jars at 10 make the 40 sub_total, and
        ' 4 tax brings it to the 44 total.
        SqlShopSalesRunTests.ShopCommand(SHOP_DATABASE, "INSERT INTO oc_order (order_id, customer_id, firstname, lastname, email, shipping_address_1, shipping_address_2, shipping_city, shipping_postcode, shipping_country, shipping_method, total, order_status_id, date_added) VALUES (@p0, @p1, 'Sale', 'Buyer', 'buyer@example.com', '1 Quay St', '', 'Sydney', '2000', 'Australia', 'Post', 44, 2, NOW());" &
                    "INSERT INTO oc_order_product (order_id, product_id, name, model, quantity, price, total, tax) VALUES (@p0, 5, 'Sale jar', 'OCS-1', 4, 10, 40, 4);" &
                    "INSERT INTO oc_order_total (order_id, code, value) VALUES (@p0, 'sub_total', 40), (@p0, 'tax', 4), (@p0, 'total', 44)",
                    iOrder, iCustomer).ExecuteNonQuery()

        ' The warnings the run returns serve as the message of the assertions below, and they must
        ' come back empty.
        Dim sWarnings = SqlShopSalesRunTests.RunSales(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Opencart, "Opencart",
                                 SqlShopSalesRunTests.ShopConnection(SHOP_DATABASE, "oc_"), "2", "3")

        ' The sale is looked up by the header W followed by the order id, so order 4821907 is
        ' expected as W4821907.
        Dim oRow = SqlShopSalesRunTests.ImportedSale("W" & iOrder)
        Assert.True(oRow IsNot Nothing, sWarnings)
        ' Both values go through CStr, so the item number and the quantity compare as text: the
        ' model OCS-1 and the ordered quantity 4.
        Assert.Equal({"OCS-1", "4"}, {CStr(oRow("ItemNumber")), CStr(oRow("Quantity"))})
        Assert.Equal("", sWarnings)
    End Sub

    <Fact>
    Public Sub OscommerceOrderBecomesMYOBClassicSale()
        Const SHOP_DATABASE As String = "valralia_sql_sales_os_tests"
        Const iCustomer As Integer = 7340001
        SqlShopSalesRunTests.NewShop(SHOP_DATABASE, "oscommerce.sql", iCustomer, "OSS-1")
        Dim iOrder = New Random().Next(1000000, 9999999)
        ' This is the same order in osCommerce's tables: 5 jars at 10 give the 50 of ot_subtotal,
        ' and 5 tax makes the 55 in both ot_total and order_total.
        SqlShopSalesRunTests.ShopCommand(SHOP_DATABASE, "INSERT INTO orders (orders_id, customers_id, customers_name, delivery_street_address, delivery_suburb, delivery_city, delivery_postcode, delivery_country, shipping_method, date_purchased, orders_status, order_total) VALUES (@p0, @p1, 'Sale Buyer', '1 Quay St', '', 'Sydney', '2000', 'Australia', 'Post', NOW(), 2, 55);" &
                    "INSERT INTO orders_products (orders_products_id, orders_id, products_id, products_model, products_name, products_price, final_price, products_tax, products_quantity) VALUES (1, @p0, 5, 'OSS-1', 'Sale jar', 10, 10, 10, 5);" &
                    "INSERT INTO orders_total (orders_id, class, value) VALUES (@p0, 'ot_subtotal', 50), (@p0, 'ot_tax', 5), (@p0, 'ot_total', 55)",
                    iOrder, iCustomer).ExecuteNonQuery()

        ' osCommerce's tables here carry no prefix, so its connection gets an empty one where
        ' OpenCart's gets oc_.
        Dim sWarnings = SqlShopSalesRunTests.RunSales(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.OsCommerce, "OsCommerce",
                                 SqlShopSalesRunTests.ShopConnection(SHOP_DATABASE, ""), "2", "3")

        Dim oRow = SqlShopSalesRunTests.ImportedSale("W" & iOrder)
        Assert.True(oRow IsNot Nothing, sWarnings)
        Assert.Equal({"OSS-1", "5"}, {CStr(oRow("ItemNumber")), CStr(oRow("Quantity"))})
        Assert.Equal("", sWarnings)
    End Sub

    <Fact>
    Public Sub TheStockStepPutsTheMYOBQuantityIntoOpencart()
        Const SHOP_DATABASE As String = "valralia_stock_oc_tests"
        SqlShopSalesRunTests.NewShop(SHOP_DATABASE, "opencart.sql", 7350001, "OCK-1")
        ' In MYOB 17 of the item, in the category list; in the shop, its product with 3 and off.
        SqlShopSalesRunTests.ShopCommand("MYOB", "UPDATE Items SET CustomList3ID = 1, SellTaxCodeID = 0, QuantityOnHand = '17', QuantityAvailable = '17' WHERE ItemNumber = @p0", "OCK-1").ExecuteNonQuery()
        ' The shop's product starts at quantity 3 and status 0, and it is matched to the MYOB item
        ' because both its sku and its model are OCK-1.
        SqlShopSalesRunTests.ShopCommand(SHOP_DATABASE, "INSERT INTO oc_product (sku, model, quantity, status) VALUES (@p0, @p0, 3, 0)", "OCK-1").ExecuteNonQuery()

        ' Unlike the sales runs, both string arguments are empty here, and enable_stock is passed
        ' on top of them.
        Dim sWarnings = SqlShopSalesRunTests.RunSales(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Opencart, "Opencart",
                                 SqlShopSalesRunTests.ShopConnection(SHOP_DATABASE, "oc_"), "", "", "enable_stock")

        Dim oProduct As New DataTable
        oProduct.Load(SqlShopSalesRunTests.ShopCommand(SHOP_DATABASE, "SELECT quantity, status FROM oc_product WHERE sku = @p0", "OCK-1").ExecuteReader())
        ' Rows(0) relies on the one product row inserted above. The step must have copied MYOB's
        ' 17 into quantity and set status to 1.
        Assert.True({17, 1}.SequenceEqual({CInt(oProduct.Rows(0)("quantity")), CInt(oProduct.Rows(0)("status"))}), sWarnings)
        Assert.Equal("", sWarnings)
    End Sub

    ' With names updated on existing products, the items step renames the product that the shop has already.
    <Theory>
    <InlineData(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.OsCommerce, "OsCommerce", "oscommerce.sql", "")>
    <InlineData(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Zencart, "Zencart", "zencart.sql", "zen_")>
    Public Sub TheItemsStepRenamesTheExistingProduct(iCartType As Integer, sCart As String, sSchema As String, sPrefix As String)
        Const SHOP_DATABASE As String = "valralia_items_os_zc_tests"
        ' Unlike NewShop, only the schema is loaded here, so no product exists until the insert
        ' below.
        SqlShopSalesRunTests.NewShopDatabase(SHOP_DATABASE, sSchema)
        ' The DELETE before each INSERT lets ItemID 23101 be written again when the theory's
        ' second case reaches this line. The MYOB item carries the new name and a PLA price of 11.
        SqlShopSalesRunTests.ShopCommand("MYOB", "DELETE FROM Items WHERE ItemID = @p0; INSERT INTO Items (ItemID, ItemNumber, ItemName, IsInactive, ItemIsSold, ItemIsInventoried, SellTaxCodeID, CustomList3ID, ChangeControl) VALUES (@p0, @p1, 'New name', 'N', 'Y', 'Y', 0, 1, 'v2');" &
                    "DELETE FROM ItemPrices WHERE ItemID = @p0; INSERT INTO ItemPrices (ItemID, QuantityBreak, QuantityBreakAmount, PriceLevelNameID, SellingPrice, PriceIsInclusive) VALUES (@p0, 1, 0, 'PLA', 11, 'Y')", 23101, "OSZ-1").ExecuteNonQuery()
        ' Product 5 gets model OSZ-1 and the name Old name. The table names are built from the
        ' case's prefix, which is empty for osCommerce and zen_ for Zen Cart.
        SqlShopSalesRunTests.ShopCommand(SHOP_DATABASE, "INSERT INTO " & sPrefix & "products (products_id, products_model) VALUES (5, @p0); INSERT INTO " & sPrefix & "products_description (products_id, language_id, products_name) VALUES (5, 1, 'Old name')", "OSZ-1").ExecuteNonQuery()

        ' The returned setter writes under the new profile, taking a path, a key and a value.
        Dim SetReg = SqlShopSalesRunTests.NewMYOBClassicProfile(iCartType, sCart, SqlShopSalesRunTests.ShopConnection(SHOP_DATABASE, sPrefix))
        SetReg("Accounting\MYOB19\Items", "custom_list_3", 1)
        SetReg("Accounting\MYOB19\Items", "update_names", True)
        SetReg("Transfers", "enable_items", True)

        Dim sWarnings = SqlShopSalesRunTests.RunTransferClosingDialogs()

        ' ExecuteScalar reads the first column of the first row, which is product 5's name after
        ' the run.
        Assert.True("New name" = CStr(SqlShopSalesRunTests.ShopCommand(SHOP_DATABASE, "SELECT products_name FROM " & sPrefix & "products_description WHERE products_id = 5").ExecuteScalar()), sWarnings)
        ' Only a warning that mentions this item fails the test here, not every warning.
        Assert.DoesNotContain("OSZ-1", sWarnings)
    End Sub

End Class
