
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

    <Fact>
    Public Sub ThePricingStepSkipsAMYOBItemThatIsNotOnVirtuemart()
        SqlShopSalesRunTests.NewShopDatabase(SHOP_DATABASE, "virtuemart.sql")
        ' An item of the category list that the shop does not sell yet.
        SqlShopSalesRunTests.ShopCommand("MYOB", "DELETE FROM Items WHERE ItemID = @p0; INSERT INTO Items (ItemID, ItemNumber, ItemName, IsInactive, ItemIsSold, ItemIsInventoried, SellTaxCodeID, CustomList3ID, SellingPrice) VALUES (@p0, @p1, 'Unlisted widget', 'N', 'Y', 'Y', 0, 1, '9.5')", 23002, "CART-23002").ExecuteNonQuery()

        Dim SetReg = SqlShopSalesRunTests.NewMYOBClassicProfile(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart, "Virtuemart", SqlShopSalesRunTests.ShopConnection(SHOP_DATABASE, "jos_"))
        SetReg("Accounting\MYOB19\Items", "custom_list_3", 1)
        SetReg("Transfers", "enable_pricing", True)

        Dim sWarnings = SqlShopSalesRunTests.RunTransferClosingDialogs()

        ' The Pricing row reads done.
        Assert.True(2 = SqlShopSalesRunTests.StepImages.Last, sWarnings)
        Assert.Equal("", sWarnings)
    End Sub

    <Fact>
    Public Sub TheItemPictureIsResizedWithinTheImageWidthAndHeight()
        ' Resize on, full images at most 300 wide and 100 high, a 400 x 200 MYOB picture.
        Dim SetReg = SqlShopSalesRunTests.NewMYOBClassicProfile(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart, "Virtuemart", SqlShopSalesRunTests.ShopConnection(SHOP_DATABASE, "jos_"))
        Dim sTemp = IO.Path.Combine(IO.Path.GetTempPath, "valralia-images-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(sTemp)
        SetReg("Transfers", "temp_path", sTemp)
        For Each kv In New Dictionary(Of String, Object) From {{"resize_images", True}, {"image_width", 300}, {"image_height", 100}, {"thumbnail_width", 100}, {"thumbnail_height", 100}}
            SetReg("ShoppingCart\Virtuemart\Items", kv.Key, kv.Value)
        Next
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(Valralia.PROFILE_ID)
        Valralia.bolGlobalCancel = False
        Dim sPicture = IO.Path.Combine(sTemp, "picture.png")
        Using oPicture As New Drawing.Bitmap(400, 200)
            oPicture.Save(sPicture, Drawing.Imaging.ImageFormat.Png)
        End Using

        Assert.True(Valralia.ResizeImage(sPicture))

        ' Read from the very path the resize wrote to.
        Using oOriginal As New Drawing.Bitmap(sTemp & "\original.jpg")
            Assert.Equal(New Drawing.Size(200, 100), oOriginal.Size)
        End Using
    End Sub

End Class
