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
        Dim sCart = CartCustomersRunTests.NewWooCommerceXeroProfile(sStatus)
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Xero", "Sales"}, "invoice_numbers", "C")
        Valralia.clCommon.SetRegValue(sCart.Concat({"WooCommerce", "Sales"}).ToArray, "transferred_status", "completed")

        ' As RunTransfer does: the options, the cart's connection and the cart's sales step.
        Dim oXero = CartCustomersRunTests.RunWithXero(Function(oCart) oCart.getSaleClass)

        Dim clSale = oXero.GetSales(New RalleBex.GESaleParams).Single(Function(s) s.document_number = "W" & sNumber)
        Assert.Equal(10.0, clSale.sale_exclusive_total)
    End Sub

    <Fact>
    Public Sub WooCommerceOrderWithAnUntaxedFeeIsWrittenAsXeroInvoice()
        ' A fee that carries no tax comes from the shop with an empty taxes list.
        Dim sStatus = "csr" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim sNumber = New Random().Next(1000000, 9999999).ToString
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            wc.UploadString("http://127.0.0.1:8085/woo/wp-json/wc/v3/orders", "{""status"": """ & sStatus & """, ""number"": """ & sNumber & """, ""customer_id"": 7, ""billing"": {""first_name"": ""Cy"", ""last_name"": ""Ng""}, ""shipping"": {""first_name"": ""Cy""}, ""shipping_total"": ""0.00"", ""shipping_tax"": ""0.00"", ""total"": ""12.00"", ""total_tax"": ""0.00"", ""meta_data"": [], ""fee_lines"": [{""name"": ""Handling"", ""total"": ""2.00"", ""taxes"": []}], ""line_items"": [{""product_id"": 11, ""sku"": ""WC-1"", ""name"": ""Jar"", ""quantity"": 4, ""price"": 2.5, ""subtotal"": ""10.00"", ""total"": ""10.00"", ""total_tax"": ""0.00""}]}")
        End Using
        Dim sCart = CartCustomersRunTests.NewWooCommerceXeroProfile(sStatus)
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Xero", "Sales"}, "invoice_numbers", "C")
        Valralia.clCommon.SetRegValue(sCart.Concat({"WooCommerce", "Sales"}).ToArray, "transferred_status", "completed")

        Dim oXero = CartCustomersRunTests.RunWithXero(Function(oCart) oCart.getSaleClass)

        Assert.Contains(oXero.GetSales(New RalleBex.GESaleParams), Function(s) s.document_number = "W" & sNumber)
    End Sub

    <Fact>
    Public Sub XeroInvoiceWithAFractionalQuantityIsReadBack()
        ' An invoice keyed in Xero itself, with a line of 1.5 units at 4.00.
        Dim sNumber = "FQ" & New Random().Next(1000000, 9999999).ToString
        Dim sUrl = "http://127.0.0.1:8085/xero/api.xro/2.0/Invoices"
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            Dim sId = JObject.Parse(wc.UploadString(sUrl, "{""Type"": ""ACCREC"", ""InvoiceNumber"": """ & sNumber & """, ""Date"": ""2024-05-01"", ""LineItems"": [{""Description"": ""Jar"", ""Quantity"": 1.5, ""UnitAmount"": 4}]}"))("Invoices")(0)("InvoiceID").ToString
            Try
                Dim oXero As New Xero.XeroAccountingSystem With {._ConnectedDatabase = New clsXero With {._XeroConnection = New RalleBex.clsUSXeroService With {.accessToken = Guid.NewGuid.ToString("N"), .tenantID = Guid.NewGuid.ToString}}}
                Assert.Equal(6.0, oXero.GetSales(New RalleBex.GESaleParams).Single(Function(s) s.document_number = sNumber).sale_exclusive_total)
            Finally
                ' Whole units again, as the stand-in is shared by the other runs.
                wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
                wc.UploadString(sUrl & "/" & sId, "{""LineItems"": [{""Description"": ""Jar"", ""Quantity"": 1, ""UnitAmount"": 4}]}")
            End Try
        End Using
    End Sub

End Class
