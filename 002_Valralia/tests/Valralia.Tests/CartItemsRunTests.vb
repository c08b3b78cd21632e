
''' <summary>
''' The items step of a sync run from MYOB AccountRight 19 (Classic: the ODBC stand-in over the MariaDB database MYOB)
''' to VirtueMart (prefix jos_, on a MariaDB database of its own made from stubs/mariadb/virtuemart.sql, so the run's
''' shop upgrades start from a fresh shop).
''' </summary>
Public Class CartItemsRunTests
    Private Const SHOP_DATABASE As String = "valralia_cart_items_tests"

    <Fact>
    Public Sub TheItemsStepPutsTheMYOBItemIntoVirtuemart()
        SqlShopSalesRunTests.NewShopDatabase(SHOP_DATABASE, "virtuemart.sql")
        ' The categories are custom list 3 in this profile (below), so this is the one item the step reads.
        Dim cmdItem = SqlShopSalesRunTests.ShopCommand("MYOB", "DELETE FROM Items WHERE ItemID = @id; INSERT INTO Items (ItemID, ItemNumber, ItemName, IsInactive, ItemIsSold, ItemIsInventoried, SellTaxCodeID, CustomList3ID) VALUES (@id, @sku, @name, 'N', 'Y', 'Y', 0, 1)")
        cmdItem.Parameters.AddWithValue("@id", 23001) : cmdItem.Parameters.AddWithValue("@sku", "CART-23001") : cmdItem.Parameters.AddWithValue("@name", "Cart widget")
        cmdItem.ExecuteNonQuery()

        Dim SetReg = SqlShopSalesRunTests.NewMYOBClassicProfile(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart, "Virtuemart", SqlShopSalesRunTests.ShopConnection(SHOP_DATABASE, "jos_"))
        SetReg("Accounting\MYOB19\Items", "custom_list_3", 1)
        SetReg("Transfers", "enable_items", True)

        Dim sWarnings = SqlShopSalesRunTests.RunTransferClosingDialogs()

        Dim cmdRead = SqlShopSalesRunTests.ShopCommand(SHOP_DATABASE, "SELECT l.product_name FROM jos_virtuemart_products p JOIN jos_virtuemart_products_en_gb l ON l.virtuemart_product_id = p.virtuemart_product_id WHERE p.product_sku = 'CART-23001'")
        Assert.True("Cart widget" = CStr(cmdRead.ExecuteScalar()), sWarnings)
        Assert.Equal("", sWarnings)
    End Sub

End Class
