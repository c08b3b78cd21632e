Imports Newtonsoft.Json.Linq
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' The sales step of a run for a WooCommerce shop with Xero as the accounting system, against the
''' host stand-in (stubs/HostStandIn on 127.0.0.1:8085).
''' </summary>
Public Class CartSalesRunTests

    <Fact>
    Public Sub WooCommerceOrderIsWrittenAsXeroInvoice()
        ' The order, seeded through the shop's own API under a status of its own.
        Dim sStatus = "csr" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim sNumber = New Random().Next(1000000, 9999999).ToString
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            wc.UploadString("http://127.0.0.1:8085/woo/wp-json/wc/v3/orders", "{""status"": """ & sStatus & """, ""number"": """ & sNumber & """, ""customer_id"": 7, ""billing"": {""first_name"": ""Cy"", ""last_name"": ""Ng"", ""email"": ""cy@example.com""}, ""shipping"": {""first_name"": ""Cy""}, ""shipping_total"": ""0.00"", ""shipping_tax"": ""0.00"", ""total"": ""10.00"", ""total_tax"": ""0.00"", ""meta_data"": [], ""line_items"": [{""product_id"": 11, ""sku"": ""WC-1"", ""name"": ""Jar"", ""quantity"": 4, ""price"": 2.5, ""subtotal"": ""10.00"", ""total"": ""10.00"", ""total_tax"": ""0.00""}]}")
        End Using

        ' The profile: WooCommerce with Xero, invoice numbers from the cart.
        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"
        Valralia.clCommon.SetRegValue({Valralia.sProfile}, "version", "4.1")
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting"}, "accounting_product", CInt(GEAccountingSystem.AccountingSystemType.Xero))
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Xero", "General"}, "id_header", "W")
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Xero", "Sales"}, "invoice_numbers", "C")
        Dim sCart = {"Profiles", "Profile" & Valralia.PROFILE_ID, "ShoppingCart"}
        Valralia.clCommon.SetRegValue(sCart, "cart_type", CInt(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.WooCommerce))
        For Each sKey In {"api_key", "wp_client_key", "wp_client_secret", "wp_oauth_token", "wp_oauth_secret"}
            Valralia.clCommon.SetRegValue(sCart.Concat({"WooCommerce", "Connection"}).ToArray, sKey, If(sKey = "api_key", "ck", ""))
        Next
        Valralia.clCommon.SetRegValue(sCart.Concat({"WooCommerce", "Connection"}).ToArray, "api_url", "http://127.0.0.1:8085/woo/wp-json/wc/v3/")
        Valralia.clCommon.SetRegValue(sCart.Concat({"WooCommerce", "Sales"}).ToArray, "order_status", sStatus)
        Valralia.clCommon.SetRegValue(sCart.Concat({"WooCommerce", "Sales"}).ToArray, "transferred_status", "completed")

        ' As RunTransfer does: the options, the cart's connection and the cart's sales step; the
        ' Xero connection as its sign-in leaves it (a token and the chosen organisation).
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(Valralia.PROFILE_ID)
        Assert.True(Valralia.WooCommerceConnection.NewConnect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Woocommerce._getCon))
        Dim oXero As New Xero.XeroAccountingSystem With {._ConnectedDatabase = New clsXero With {._XeroConnection = New RalleBex.clsUSXeroService With {.accessToken = Guid.NewGuid.ToString("N"), .tenantID = Guid.NewGuid.ToString}}}
        Dim oStep = New Valralia.GenericTransfers.Woocommerce.GCWooCommerce().getSaleClass
        oStep._ConnectedAccountingProduct = oXero
        Using pw As New RalleBex.ProgressWindow
            oStep.RunFunction(pw, New ProgressBar, New ToolStripStatusLabel)
            Assert.True(pw.Succeeded = 1, String.Join(vbLf, If(oStep.LogErrors.LogEntries, {}).Select(Function(e) e.Message & " " & e.InnerException?.ToString)))
        End Using

        Dim clSale = oXero.GetSales(New RalleBex.GESaleParams).Single(Function(s) s.document_number = "W" & sNumber)
        Assert.Equal(10.0, clSale.sale_exclusive_total)
    End Sub

End Class
