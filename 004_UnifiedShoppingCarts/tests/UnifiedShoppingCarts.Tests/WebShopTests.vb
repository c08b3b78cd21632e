Imports System.Net
Imports Newtonsoft.Json.Linq

''' <summary>
''' The web shops' orders read through the program's classes from the local host stand-in
''' (stubs/HostStandIn/start.sh, 127.0.0.1 on HOSTSTANDIN_PORT, 8085 unless set), each seeded first through the host's own API.
''' </summary>
Public Class WebShopTests
    Private Shared ReadOnly HOST As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("HOSTSTANDIN_PORT"), "8085") & "/"

    ''' <summary>
    ''' Posts oBody as JSON to the host and gives back what it answered.
    ''' </summary>
    Private Shared Function Seed(sPath As String, oBody As JObject, Optional sAuthorization As String = Nothing) As JToken
        Using oClient As New WebClient
            oClient.Headers(HttpRequestHeader.ContentType) = "application/json"
            If sAuthorization IsNot Nothing Then oClient.Headers(HttpRequestHeader.Authorization) = sAuthorization
            Return JToken.Parse(oClient.UploadString(HOST & sPath, oBody.ToString))
        End Using
    End Function

    <Fact>
    Public Sub Magento2_OrderIsReadByStatus()
        Dim sStatus As String = "usc" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Seed("magento2/rest/V1/orders", JObject.Parse("{""entity"": {""status"": """ & sStatus & """, ""store_id"": 1, ""customer_email"": ""ann@example.com"", ""grand_total"": 121.5, ""items"": [{""sku"": ""M2-1"", ""qty_ordered"": 2}]}}"))
        Dim oConnection As New Magento.V2.Connection
        Assert.True(oConnection.Connect(New RalleBex.GEMagento2Params With {.URL = HOST & "magento2/", .token = "token"}))
        Dim oOrders As New Magento.V2.MGOrder With {.MGConnection = oConnection}

        Dim aOrders = oOrders.GetRecords("?" & oOrders.CreateCriteriaString(New List(Of Magento.V2.MGCriteriaItem) From {
            New Magento.V2.MGCriteriaItem With {.field_name = "status", .value = {sStatus}},
            New Magento.V2.MGCriteriaItem With {.field_name = "store_id", .value = {"1"}}}))

        Dim oOrder As Magento.V2.MGOrder.MGOrderObject = aOrders.Single
        Assert.Equal("ann@example.com", oOrder.customer_email)
        Assert.Equal(121.5F, oOrder.grand_total)
        Assert.Equal("M2-1", oOrder.items.Single.sku)
    End Sub

    <Fact>
    Public Sub Shopify_OrderIsReadById()
        Dim iID As Long = Seed("shopify/admin/api/2024-01/orders.json", JObject.Parse("{""order"": {""customer"": {""email"": ""bob@example.com""}, ""total_price"": ""42.00"", ""line_items"": [{""sku"": ""SH-1"", ""quantity"": 3, ""price"": ""14.00""}]}}"))("order")("id")
        Dim oConnection As New Shopify.Connection
        Assert.True(oConnection.Connect(New RalleBex.GEShopifyParams With {.URL = HOST & "shopify", .token = "token"}))

        Dim aOrders = New Shopify.Order.order With {._ShopifyConnection = oConnection}.GetRecords(New Dictionary(Of String, String) From {{"ids", iID.ToString}})

        Dim oOrder As ShopifySharp.Order = aOrders.Single
        Assert.Equal(iID, oOrder.Id)
        Assert.Equal("bob@example.com", oOrder.Customer.Email)
        Assert.Equal("SH-1", oOrder.LineItems.Single.SKU)
    End Sub

    <Fact>
    Public Sub WooCommerce_OrderIsReadByStatus()
        Dim sStatus As String = "usc" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim iID As Integer = Seed("woo/wp-json/wc/v3/orders", JObject.Parse("{""status"": """ & sStatus & """, ""customer_id"": 7, ""billing"": {""first_name"": ""Cy"", ""last_name"": ""Ng"", ""email"": ""cy@example.com"", ""city"": ""Perth""}, ""shipping"": {""first_name"": ""Cy"", ""city"": ""Fremantle""}, ""shipping_total"": ""0.00"", ""shipping_tax"": ""0.00"", ""total"": ""10.00"", ""total_tax"": ""0.00"", ""meta_data"": [], ""line_items"": [{""id"": 1, ""product_id"": 11, ""sku"": ""WC-1"", ""name"": ""Jar"", ""quantity"": 4, ""price"": 2.5, ""subtotal"": ""10.00"", ""total"": ""10.00"", ""total_tax"": ""0.00""}]}"))("id")
        Dim oConnection As New RalleBex.Tables.clsWooCommerceConnection
        Assert.True(oConnection.NewConnect(New RalleBex.GEWoocommerceParams With {.API_URL = HOST & "woo/wp-json/wc/v3/", .API_KEY = "ck", .API_Secret = "cs",
                                           .wp_client_key = "", .wp_client_secret = "", .wp_oauth_token = "", .wp_oauth_secret = ""}))

        Dim oLog As New RalleBex.clsErrorLogging
        Dim lstSales = New WooCommerce.Order With {._WooCommerceService = oConnection._WooCommerceConnection}.getItems(New RalleBex.GESaleParams With {.SaleStatus = sStatus, .Header = "W"}, oLog)

        Assert.True(lstSales IsNot Nothing, String.Join(vbLf, If(oLog.LogEntries, {}).Select(Function(e) e.Message & " " & e.InnerException?.ToString)))
        Dim oSale = lstSales.Single

        Assert.Equal(iID.ToString, oSale.internal_id.ToString)
        Assert.Equal("cy@example.com", oSale.customer_entity.billing_email)
        Assert.Equal("WC-1", oSale.item_list.Single.sku)
        Assert.Equal(4, oSale.item_list.Single.quantity)
        Assert.Equal("Fremantle", oSale.shipping_address.city_name)
    End Sub

    <Fact>
    Public Sub Splynx_InvoiceIsReadByNumber()
        Dim sNumber As String = "usc" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim sToken As String = Seed("splynx/api/2.0/admin/auth/tokens", JObject.Parse("{""auth_type"": ""admin"", ""login"": ""admin"", ""password"": ""secret""}"))("access_token")
        Seed("splynx/api/2.0/admin/finance/invoices", JObject.Parse("{""customer_id"": 5, ""number"": """ & sNumber & """, ""status"": ""not_paid"", ""items"": [{""description"": ""Fibre 100"", ""quantity"": 1, ""price"": 79.95, ""tax"": 10}]}"),
             "Splynx-EA (access_token=" & sToken & ")")
        Dim oConnection As New Splynx.Connection
        Assert.True(oConnection.Connect(New RalleBex.GESPLynxParams With {.URL = HOST & "splynx", .Username = "admin", .Password = "secret"}))
        Dim oCriteria As New Splynx.SPLynxObject.QueryCriteria
        oCriteria.Params.main_attributes = New List(Of Splynx.SPLynxObject.QueryCriteria.QueryParamaters.QueryValues) From {
            New Splynx.SPLynxObject.QueryCriteria.QueryParamaters.QueryValues With {.field = "number", .operand = "=", .values = New List(Of String) From {sNumber}}}

        Dim oInvoice As Splynx.Tables.invoice.InvoiceObject = New Splynx.Tables.invoice With {._SPLynxConnection = oConnection}.GetRecords(oCriteria).Single

        Assert.Equal(5, oInvoice.customer_id)
        Assert.Equal("not_paid", oInvoice.status)
        Assert.Equal(79.95, oInvoice.items.Single.price)
    End Sub
End Class
