Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json.Linq
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' The customers and tax steps of a run for a web shop, against the host stand-in
''' (stubs/HostStandIn on 127.0.0.1:8085).
''' </summary>
Public Class CartCustomersRunTests

    <Fact>
    Public Sub WooCommerceCustomerBecomesXeroContact()
        ' The customer and an order of theirs, seeded through the shop's own API under a status of its own.
        Dim sStatus = "ccr" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim sLast = "Lee" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim iCustomer As Integer
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            iCustomer = JObject.Parse(wc.UploadString("http://127.0.0.1:8085/woo/wp-json/wc/v3/customers", "{""first_name"": ""Ada"", ""last_name"": """ & sLast & """, ""email"": ""ada@example.com"", ""role"": ""customer"", ""billing"": {""company"": """", ""phone"": ""0299990000"", ""email"": ""ada@example.com"", ""address_1"": ""1 Quay St"", ""city"": ""Sydney""}, ""shipping"": {""first_name"": ""Ada"", ""last_name"": """ & sLast & """, ""address_1"": ""1 Quay St""}, ""meta_data"": []}"))("id")
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            wc.UploadString("http://127.0.0.1:8085/woo/wp-json/wc/v3/orders", "{""status"": """ & sStatus & """, ""customer_id"": " & iCustomer & ", ""billing"": {""first_name"": ""Ada"", ""last_name"": """ & sLast & """}, ""shipping"": {""first_name"": ""Ada""}, ""shipping_total"": ""0.00"", ""shipping_tax"": ""0.00"", ""total"": ""0.00"", ""total_tax"": ""0.00"", ""meta_data"": [], ""line_items"": []}")
        End Using

        ' The profile: WooCommerce with Xero, customer cards headed "W".
        NewWooCommerceXeroProfile(sStatus)

        ' As the main window (clearing the cancel flag) and RunTransfer do: the options, the cart's connection and the cart's customers step.
        Valralia.bolGlobalCancel = False
        Dim oXero = RunWithXero(Function(oCart) oCart.getCustomerClass)

        Dim clCard = oXero.GetCustomers(New RalleBex.GECustomerParams).Single(Function(c) c.last_name = sLast)
        Assert.Equal("W" & Right("0000000" & iCustomer, 7), clCard.entity_number)
        Assert.Equal("Ada", clCard.first_name)
    End Sub

    <Fact>
    Public Sub WooCommerceShippingAttentionKeepsALastNameWithoutAFirstName()
        Dim sLast = "Lee" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim iCustomer As Integer
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            iCustomer = JObject.Parse(wc.UploadString("http://127.0.0.1:8085/woo/wp-json/wc/v3/customers", "{""first_name"": """", ""last_name"": """ & sLast & """, ""billing"": {}, ""shipping"": {""company"": ""Acme"", ""first_name"": """", ""last_name"": """ & sLast & """}, ""meta_data"": []}"))("id")
        End Using

        Dim oCustomer As New UnifiedShoppingCarts.WooCommerce.Customer With {._WooCommerceService = New WooCommerceNET.RestAPI("http://127.0.0.1:8085/woo/wp-json/wc/v3/", "ck", "cs")}
        Dim lCustomers = oCustomer.getItems(New Dictionary(Of String, String) From {{"include", iCustomer.ToString}}, New RalleBex.clsErrorLogging, New RalleBex.GECustomerParams)

        Assert.Equal("Acme " & sLast, lCustomers.Single.shipping_addresses(0).attn_name)
    End Sub

    <Fact>
    Public Sub TheTaxStepPutsTheMYOBTaxCodeIntoVirtuemart()
        ' VirtueMart on a database of its own made from stubs/mariadb/virtuemart.sql; MYOB 19 (Classic) holds the tax code.
        Const SHOP_DATABASE As String = "valralia_cart_tax_tests"
        SqlShopSalesRunTests.NewShopDatabase(SHOP_DATABASE, "virtuemart.sql")
        SqlShopSalesRunTests.ShopCommand("MYOB", "DELETE FROM TaxCodes WHERE TaxCodeID = '24001'; INSERT INTO TaxCodes (TaxCodeID, TaxCode, TaxCodeDescription, TaxPercentageRate) VALUES ('24001', 'T24', 'Goods tax 24', '12.5')").ExecuteNonQuery()
        ' The shop's vendor, and two tax rules made by hand in the shop (linked to no tax code).
        SqlShopSalesRunTests.ShopCommand(SHOP_DATABASE, "INSERT INTO jos_virtuemart_vendors (virtuemart_vendor_id, vendor_name, vendor_currency) VALUES (1, 'Shop', 47); INSERT INTO jos_virtuemart_calcs (calc_name, calc_value, calc_value_mathop, calc_kind, published) VALUES ('VAT', 20, '+%', 'VatTax', 1), ('Eco', 1, '+', 'Tax', 1)").ExecuteNonQuery()

        Dim SetReg = SqlShopSalesRunTests.NewMYOBClassicProfile(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart, "Virtuemart", SqlShopSalesRunTests.ShopConnection(SHOP_DATABASE, "jos_"))
        SetReg("Transfers", "enable_tax", True)

        Dim sWarnings = SqlShopSalesRunTests.RunTransferClosingDialogs()

        Dim rdCalc = SqlShopSalesRunTests.ShopCommand(SHOP_DATABASE, "SELECT calc_name, calc_descr, calc_value, calc_value_mathop FROM jos_virtuemart_calcs WHERE external_id = '24001'").ExecuteReader()
        Assert.True(rdCalc.Read(), sWarnings)
        Assert.Equal({"T24", "Goods tax 24", "12.5", "+%"}, {rdCalc(0), rdCalc(1), CDbl(rdCalc(2)).ToString(Globalization.CultureInfo.InvariantCulture), rdCalc(3)}.Select(Function(o) CStr(o)))
        Assert.Equal("", sWarnings)
    End Sub

    ''' <summary>A profile of the stand-in's WooCommerce shop (its orders of status sStatus) with Xero, customer cards headed "W"; returns the cart's registry path.</summary>
    Friend Shared Function NewWooCommerceXeroProfile(sStatus As String) As String()
        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"
        Valralia.clCommon.SetRegValue({Valralia.sProfile}, "version", "4.1")
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting"}, "accounting_product", CInt(GEAccountingSystem.AccountingSystemType.Xero))
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Xero", "General"}, "id_header", "W")
        Dim sCart = {"Profiles", "Profile" & Valralia.PROFILE_ID, "ShoppingCart"}
        Valralia.clCommon.SetRegValue(sCart, "cart_type", CInt(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.WooCommerce))
        For Each sKey In {"api_key", "wp_client_key", "wp_client_secret", "wp_oauth_token", "wp_oauth_secret"}
            Valralia.clCommon.SetRegValue(sCart.Concat({"WooCommerce", "Connection"}).ToArray, sKey, If(sKey = "api_key", "ck", ""))
        Next
        Valralia.clCommon.SetRegValue(sCart.Concat({"WooCommerce", "Connection"}).ToArray, "api_url", "http://127.0.0.1:8085/woo/wp-json/wc/v3/")
        Valralia.clCommon.SetRegValue(sCart.Concat({"WooCommerce", "Sales"}).ToArray, "order_status", sStatus)
        Return sCart
    End Function

    ''' <summary>As RunTransfer does: the options, the cart's connection and the cart's step, with the Xero connection as its sign-in leaves it
    ''' (a token and the chosen organisation); the step must succeed once. Returns that Xero.</summary>
    Friend Shared Function RunWithXero(GetStep As Func(Of Valralia.GenericTransfers.Woocommerce.GCWooCommerce, IxraVel.clsUSTransfer)) As Xero.XeroAccountingSystem
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(Valralia.PROFILE_ID)
        Assert.True(Valralia.WooCommerceConnection.NewConnect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Woocommerce._getCon))
        Dim oXero As New Xero.XeroAccountingSystem With {._ConnectedDatabase = New clsXero With {._XeroConnection = New RalleBex.clsUSXeroService With {.accessToken = Guid.NewGuid.ToString("N"), .tenantID = Guid.NewGuid.ToString}}}
        Dim oStep = GetStep(New Valralia.GenericTransfers.Woocommerce.GCWooCommerce())
        oStep._ConnectedAccountingProduct = oXero
        Using pw As New RalleBex.ProgressWindow
            oStep.RunFunction(pw, New ProgressBar, New ToolStripStatusLabel)
            Assert.True(pw.Succeeded = 1, String.Join(vbLf, If(oStep.LogErrors.LogEntries, {}).Select(Function(e) e.Message & " " & e.InnerException?.ToString)))
        End Using
        Return oXero
    End Function

End Class
