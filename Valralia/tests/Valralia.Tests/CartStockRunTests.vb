Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json.Linq
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' The stock step of a sync run from MYOB AccountRight 19 (Classic: the ODBC stand-in over the MariaDB database MYOB)
''' to a WooCommerce shop (the host stand-in on 127.0.0.1:8085). The pricing step does no work for the REST shops:
''' WooCommerce hands out no pricing step, and Magento 2's and Shopify's keep the base RunFunction, which returns 0.
''' </summary>
Public Class CartStockRunTests

    <Fact>
    Public Sub TheStockStepPutsTheMYOBQuantityOnHandIntoWooCommerce()
        Dim iItemID = New Random().Next(250000, 259999)
        Dim sSku = "STK-" & iItemID
        ' The item in MYOB, in the category list (custom list 3 in this profile), 17 on hand.
        Using con As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;Database=MYOB;")
            con.Open()
            Dim cmd As New MySqlCommand("DELETE FROM Items WHERE ItemID = @id; INSERT INTO Items (ItemID, ItemNumber, ItemName, IsInactive, ItemIsSold, ItemIsInventoried, SellTaxCodeID, CustomList3ID, QuantityOnHand, QuantityAvailable) VALUES (@id, @sku, 'Stock jar', 'N', 'Y', 'Y', 0, 1, '17', '12')", con)
            cmd.Parameters.AddWithValue("@id", iItemID) : cmd.Parameters.AddWithValue("@sku", sSku)
            cmd.ExecuteNonQuery()
        End Using
        ' The product in the shop, seeded through the shop's own API with 3 in stock.
        Dim oProduct As JObject
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            oProduct = JObject.Parse(wc.UploadString("http://127.0.0.1:8085/woo/wp-json/wc/v3/products", "{""sku"": """ & sSku & """, ""name"": ""Stock jar"", ""type"": ""simple"", ""manage_stock"": true, ""stock_quantity"": 3, ""attributes"": [], ""meta_data"": []}"))
        End Using

        ' The profile: MYOB Classic with WooCommerce, stock levels as MYOB's quantity on hand.
        Dim SetReg = SqlShopSalesRunTests.NewMYOBClassicProfile(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.WooCommerce, "WooCommerce", New Dictionary(Of String, String) From {
            {"api_key", "ck"}, {"wp_client_key", ""}, {"wp_client_secret", ""}, {"wp_oauth_token", ""}, {"wp_oauth_secret", ""}, {"api_url", "http://127.0.0.1:8085/woo/wp-json/wc/v3/"}})
        SetReg("Accounting\MYOB19\Items", "custom_list_3", 1)
        SetReg("Accounting\MYOB19\Items", "qty_stock_on_hand", CInt(RalleBex.QuantityStockOnHandOptions.stock_on_hand))

        ' As RunTransfer does: the options, both connections and the cart's stock step.
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(Valralia.PROFILE_ID)
        Dim oMYOB As New RalleBex.Tables.clsMYOBClassic
        Assert.True(oMYOB.NewConnect(New RalleBex.GEMYOB19Params With {.Location = "MYOB", .Driver = "MYOB ODBC", .Username = "backend", .Password = "backend"}))
        Assert.True(Valralia.WooCommerceConnection.NewConnect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Woocommerce._getCon))
        Dim oStep = New Valralia.GenericTransfers.Woocommerce.GCWooCommerce().getStockClass
        oStep.MYOBDB = oMYOB
        oStep._ConnectedAccountingProduct = New MYOB19.MYOB19AccountingSystem With {._ConnectedDatabase = oMYOB}
        Using pw As New RalleBex.ProgressWindow
            oStep.RunFunction(pw, New ProgressBar, New ToolStripStatusLabel)
            Assert.True(pw.Failed = 0 AndAlso pw.Succeeded > 0, String.Join(vbLf, If(oStep.LogErrors.LogEntries, {}).Select(Function(e) e.Message & " " & e.InnerException?.ToString)))
        End Using

        Using wc As New Net.WebClient
            Dim oSaved = JObject.Parse(wc.DownloadString("http://127.0.0.1:8085/woo/wp-json/wc/v3/products/" & CStr(oProduct("id"))))
            Assert.Equal(17, CInt(oSaved("stock_quantity")))
        End Using
        Using con As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;Database=MYOB;")
            con.Open()
            Dim cmd As New MySqlCommand("DELETE FROM Items WHERE ItemID = @id", con)
            cmd.Parameters.AddWithValue("@id", iItemID)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
