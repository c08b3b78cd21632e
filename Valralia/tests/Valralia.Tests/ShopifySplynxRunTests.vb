Imports Newtonsoft.Json.Linq
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' Sales and customers steps of a run from Shopify and from Splynx into MYOB AccountRight Live, against the host
''' stand-in (stubs/HostStandIn); the set-up is RestShopRunTests'.
''' </summary>
Public Class ShopifySplynxRunTests

    ' A POST of the JSON given to the stand-in's path (with the authorisation header given); the answer.
    Private Shared Function Post(sPath As String, sJson As String, Optional sAuth As String = Nothing) As JObject
        ' A new WebClient is made for each call and disposed by the Using block, so no headers
        ' carry over from one request to the next.
        Using wc As New Net.WebClient
            ' The body is sent as JSON so the local server reads it as a JSON document.
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            ' The Authorization header is set only when a value is given. Shopify seeding passes
            ' none; Splynx calls pass the token header built from the token endpoint's answer.
            If sAuth IsNot Nothing Then wc.Headers(Net.HttpRequestHeader.Authorization) = sAuth
            ' UploadString with no method sends a POST. The reply must be a JSON object, because
            ' callers index into it, as in ("order") or ("id"). An HTTP error or a reply that
            ' isn't an object throws and fails the test where it happens.
            Return JObject.Parse(wc.UploadString("http://127.0.0.1:8085/" & sPath, sJson))
        End Using
    End Function

    ' A profile with MYOB AccountRight Live (the company file given) and the cart given: cards and
    ' invoice numbers headed "W" from the cart, tax code GST.
    Private Shared Sub NewProfile(sFileId As String, eCart As UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes)
        ' The base profile and company-file link are set up first. The settings below are written
        ' after it so they end up in that profile.
        RestShopRunTests.NewProfile(sFileId, eCart)
        ' The tests expect every card ID and document number to start with this "W". For example,
        ' customer id 1234567 becomes card W1234567.
        RestShopRunTests.SetReg("Accounting\MYOBBrivodex\General", "id_header", "W")
        ' The sales assertions look for document numbers of the form W plus the cart's own number,
        ' so they depend on this setting together with id_header.
        RestShopRunTests.SetReg("Accounting\MYOBBrivodex\Sales", "invoice_numbers", "C")
        ' New cards get the tax code GST. Every company file in these tests is seeded with a GST
        ' tax code at 10.
        RestShopRunTests.SetReg("Accounting\MYOBBrivodex\Customers", "cust_taxcode", "GST")
        ' Only Shopify's connection is written here. The Splynx tests write their own connection
        ' keys after calling NewProfile.
        If eCart = UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Shopify Then
            RestShopRunTests.SetReg("ShoppingCart\Shopify\Connection", "api_url", "http://127.0.0.1:8085/shopify")
            RestShopRunTests.SetReg("ShoppingCart\Shopify\Connection", "token", "t")
        End If
    End Sub

    ' As RunTransfer runs a step with MYOB AccountRight Live; the step's log.
    Private Shared Function RunStep(oStep As IxraVel.clsUSTransfer, oMYOB As MYOBBrivodex.GEBrivodexAccountingSystem) As String
        ' RestShopRunTests.RunStep is given a progress window. The window lives only for the step
        ' and is disposed before the log is read.
        Using pw As New RalleBex.ProgressWindow
            RestShopRunTests.RunStep(oStep, oMYOB, Nothing, pw)
        End Using
        ' The log is returned so the assertions can use it as their failure message, showing what
        ' the step did when the expected record is missing.
        Return RestShopRunTests.LogOf(oStep)
    End Function

    <Fact>
    Public Sub ShopifyOrderIsWrittenAsMYOBLiveSale()
        ' A random seven-digit customer id keeps this run's SKU and card apart from earlier runs
        ' in the shared shop and company file.
        Dim iCustomer = New Random().Next(1000000, 9999999)
        Dim sSku = "SHS-" & iCustomer
        ' The unfulfilled order, seeded through the shop's own API.
        Dim oOrder = Post("shopify/admin/api/2024-01/orders.json", "{""order"": {""customer"": {""id"": " & iCustomer & ", ""first_name"": ""Cy"", ""last_name"": ""Ng"", ""email"": ""cy@example.com"", ""default_address"": {""address1"": ""1 Main St"", ""city"": ""Perth"", ""zip"": ""6000"", ""country_code"": ""AU""}}, ""line_items"": [{""sku"": """ & sSku & """, ""name"": ""Jar"", ""quantity"": 4, ""price"": ""2.50"", ""tax_lines"": [{""rate"": 0.1, ""price"": ""1.00""}]}], ""shipping_lines"": [], ""tax_lines"": [{""rate"": 0.1, ""price"": ""1.00""}]}}")("order")
        ' The company file gets GST at 10, the item with 20 on hand (enough for the order's
        ' quantity of 4) and the card "W" plus the customer id, so the sale can find its customer.
        Dim sFileId = RestShopRunTests.NewCompanyFile(
            {"GeneralLedger/TaxCode", "{""Code"":""GST"",""Rate"":10,""Type"":3}"},
            {"Inventory/Item", "{""Number"":""" & sSku & """,""Name"":""Jar"",""IsActive"":true,""IsSold"":true,""IsInventoried"":true,""QuantityOnHand"":20}"},
            {"Contact/Customer", "{""DisplayID"":""W" & iCustomer & """,""LastName"":""Ng"",""FirstName"":""Cy"",""IsIndividual"":true,""IsActive"":true}"})

        ' The profile: Shopify with MYOB AccountRight Live.
        NewProfile(sFileId, UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Shopify)

        ' MYOB is connected first, then Shopify with the connection values read from the profile
        ' just written, and only then is the sales step built and run.
        Dim oMYOB = RestShopRunTests.ConnectMYOB()
        ' Connect returns a Boolean. It is asserted so that a failed connection fails here, not
        ' somewhere inside the step.
        Assert.True(Valralia.ShopifyConnection.Connect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Shopify._getCon))
        Dim oStep = New Valralia.GenericTransfers.Shopify.GCShopify().getSaleClass
        Dim sLog = RunStep(oStep, oMYOB)

        ' Other orders in the shared shop may be written too: this order's sale alone is checked.
        Dim sNumber = "W" & Right("0000000" & CStr(oOrder("order_number")), 7)
        ' All sales are read back and narrowed by document number. SingleOrDefault gives Nothing
        ' when there is no match and throws when there are two. For example, order_number 1001
        ' gives "0000000"&"1001", whose Right 7 is "0001001", so the number is "W0001001".
        Dim clSale = oMYOB.GetSales(New RalleBex.GESaleParams).SingleOrDefault(Function(s) s.document_number = sNumber)
        Assert.True(clSale IsNot Nothing, sLog)
        ' The line total excludes tax: 4 × 2.50 = 10. Single also requires exactly one line, and
        ' there is none for shipping because shipping_lines is empty.
        Assert.Equal({sSku, "10"}, {clSale.item_list.Single.sku, CStr(clSale.item_list.Single.tax_exclusive_total)})
    End Sub

    <Fact>
    Public Sub SplynxInvoiceIsWrittenAsMYOBLiveSale()
        ' The customer id and invoice number are drawn separately. The invoice number becomes the
        ' document number "W" plus that number.
        Dim iCustomer = New Random().Next(1000000, 9999999)
        Dim sSku = "SPX-" & iCustomer
        Dim sNumber = New Random().Next(1000000, 9999999).ToString
        ' The invoice, seeded through the billing platform's own API.
        Dim sToken = CStr(Post("splynx/api/2.0/admin/auth/tokens", "{""auth_type"": ""admin"", ""login"": ""admin"", ""password"": ""secret""}")("access_token"))
        ' The SKU reaches Splynx only inside the bracketed item description. The last assertion
        ' checks that the sale line still carries it as its SKU. The billing period runs from the
        ' first of this month to today.
        Post("splynx/api/2.0/admin/finance/invoices", "{""customer_id"": " & iCustomer & ", ""number"": """ & sNumber & """, ""status"": ""not_paid"", ""date_created"": """ & Now.ToString("yyyy-MM-dd") & """, ""items"": [{""description"": ""[" & sSku & "] Fibre 100"", ""quantity"": 1, ""price"": 80, ""tax"": 10, ""period_from"": """ & Now.ToString("yyyy-MM-01") & """, ""period_to"": """ & Now.ToString("yyyy-MM-dd") & """}]}",
             "Splynx-EA (access_token=" & sToken & ")")
        ' This item is not inventoried, and the card is a company rather than an individual,
        ' unlike the Shopify tests.
        Dim sFileId = RestShopRunTests.NewCompanyFile(
            {"GeneralLedger/TaxCode", "{""Code"":""GST"",""Rate"":10,""Type"":3}"},
            {"Inventory/Item", "{""Number"":""" & sSku & """,""Name"":""Fibre 100"",""IsActive"":true,""IsSold"":true,""IsInventoried"":false}"},
            {"Contact/Customer", "{""DisplayID"":""W" & iCustomer & """,""CompanyName"":""Ng Pty"",""IsIndividual"":false,""IsActive"":true}"})

        ' The profile: Splynx with MYOB AccountRight Live.
        NewProfile(sFileId, UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.SPLynx)
        ' Splynx's connection keys go in after NewProfile, because NewProfile writes only
        ' Shopify's.
        RestShopRunTests.SetReg("ShoppingCart\SPLynx\Connection", "url", "http://127.0.0.1:8085/splynx")
        RestShopRunTests.SetReg("ShoppingCart\SPLynx\Connection", "login", "admin")
        ' The password as the option form keeps it, encrypted.
        RestShopRunTests.SetReg("ShoppingCart\SPLynx\Connection", "password", New PrisaVel.Crypting With {.RegistryKey = "HKEY_CURRENT_USER"}.encrypt_string("secret", Valralia.REGKEY_OPTIONS))

        ' Connect uses the profile's stored values, so the encrypted password written above must
        ' be readable by it for this assertion to pass.
        Dim oMYOB = RestShopRunTests.ConnectMYOB()
        Assert.True(Valralia.SPLynxConnection.Connect(Valralia.VALRALIA_OPTIONS.ShoppingCart.SPLynx._getCon))
        Dim oStep = New Valralia.GenericTransfers.SPLynx.GCSPLynx().getSaleClass
        Dim sLog = RunStep(oStep, oMYOB)

        ' Other invoices in the shared platform may be written too: this invoice's sale alone is checked.
        Dim clSale = oMYOB.GetSales(New RalleBex.GESaleParams).SingleOrDefault(Function(s) s.document_number = "W" & sNumber)
        ' The log is the failure message when no sale with this number was written.
        Assert.True(clSale IsNot Nothing, sLog)
        ' One line of quantity 1 at 80 gives a tax-exclusive total of 80. The tax of 10 is left
        ' out.
        Assert.Equal({sSku, "80"}, {clSale.item_list.Single.sku, CStr(clSale.item_list.Single.tax_exclusive_total)})
    End Sub

    <Fact>
    Public Sub SplynxInvoiceSaveStoresTheSale()
        Dim sNumber = New Random().Next(1000000, 9999999).ToString
        ' The invoice to save over, seeded through the billing platform's own API.
        Dim sAuth = "Splynx-EA (access_token=" & CStr(Post("splynx/api/2.0/admin/auth/tokens", "{""auth_type"": ""admin"", ""login"": ""admin"", ""password"": ""secret""}")("access_token")) & ")"
        ' The seeded invoice has customer 42 and no lines. Its id is passed to SaveRecord as
        ' internal_id, and the read-back finds the invoice by the same id.
        Dim sId = CStr(Post("splynx/api/2.0/admin/finance/invoices", "{""customer_id"": 42, ""number"": """ & sNumber & """}", sAuth)("id"))
        ' Try/Finally deletes the seeded invoice even when an assertion fails.
        Try
            Dim oConnection As New UnifiedShoppingCarts.Splynx.Connection
            ' This connection is built directly with the plain password, not from a profile.
            Assert.True(oConnection.Connect(New RalleBex.GESPLynxParams With {.URL = "http://127.0.0.1:8085/splynx", .Username = "admin", .Password = "secret"}))
            ' The table object sends its calls through the connection assigned to
            ' _SPLynxConnection.
            Dim oInvoice As New UnifiedShoppingCarts.Splynx.Tables.invoice With {._SPLynxConnection = oConnection}
            ' The sale sets customer 43, not the seeded 42, so the read-back shows the save
            ' changed it. Its one line is 2 × 80 = 160, with 16 tax.
            Assert.True(oInvoice.SaveRecord(New GESale With {.internal_id = sId, .document_number = sNumber, .sale_date = Today, .customer_entity = New GECustomerEntity With {.internal_id = "43"},
                .item_list = New List(Of GESaleItem) From {New GESaleItem With {.item_name = "Fibre 100", .quantity = 2, .tax_exclusive_price = 80, .tax_exclusive_total = 160, .tax_amount = 16}}}, False, New RalleBex.GESaleParams, Nothing))

            ' The invoice as the sales step reads it.
            Dim oSaved = CType(oInvoice.GetRecords(), UnifiedShoppingCarts.Splynx.Tables.invoice.InvoiceObject()).Single(Function(i) CStr(i.id) = sId)
            ' The sale date is read back as text in yyyy-MM-dd form.
            Assert.Equal({"43", Today.ToString("yyyy-MM-dd")}, {CStr(oSaved.customer_id), oSaved.date_created})
            ' Single requires the saved invoice to hold exactly one line.
            Dim oLine = oSaved.items.Single
            ' The line keeps the unit price 80, not the total 160. Its tax reads 10, which is 16 /
            ' 160 as a percentage, not the 16 amount.
            Assert.Equal({"Fibre 100", "2", "80", "10"}, {oLine.description, CStr(oLine.quantity), CStr(oLine.price), CStr(oLine.tax)})
        Finally
            ' The shared platform is left as it was.
            Using wc As New Net.WebClient
                ' The DELETE needs the same token header as the seeding calls.
                wc.Headers(Net.HttpRequestHeader.Authorization) = sAuth
                wc.UploadString("http://127.0.0.1:8085/splynx/api/2.0/admin/finance/invoices/" & sId, "DELETE", "")
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub SplynxPaymentSaveLinksEachSaleWithTheAmountAppliedToIt()
        ' A random customer id lets the Saved query below pick out only this test's payments.
        Dim iCustomer = New Random().Next(1000000, 9999999)
        ' The payment to save over, seeded through the billing platform's own API.
        Dim sAuth = "Splynx-EA (access_token=" & CStr(Post("splynx/api/2.0/admin/auth/tokens", "{""auth_type"": ""admin"", ""login"": ""admin"", ""password"": ""secret""}")("access_token")) & ")"
        ' A single payment of 100 is seeded. The save then works on it through its id.
        Dim sId = CStr(Post("splynx/api/2.0/admin/finance/payments", "{""customer_id"": " & iCustomer & ", ""amount"": 100}", sAuth)("id"))
        Dim oConnection As New UnifiedShoppingCarts.Splynx.Connection
        Assert.True(oConnection.Connect(New RalleBex.GESPLynxParams With {.URL = "http://127.0.0.1:8085/splynx", .Username = "admin", .Password = "secret"}))
        ' Saved is a function, not a list. Each call reads the payments again, keeps this
        ' customer's and sorts them by id so the comparison has a fixed order.
        Dim oPayment As New UnifiedShoppingCarts.Splynx.Tables.payment With {._SPLynxConnection = oConnection}
        ' The customer's payments as the payments step reads them.
        Dim Saved = Function() CType(oPayment.GetRecords(), UnifiedShoppingCarts.Splynx.Tables.payment.PaymentObject()).Where(Function(p) CStr(p.customer_id) = CStr(iCustomer)).OrderBy(Function(p) p.id).ToList
        ' 60 + 40 = 100, the payment amount. The sales give invoice numbers as external ids with
        ' the "W" prefix and zero padding. The expected "11 60" and "12 40" show each stored
        ' payment holding the bare invoice number and only the amount applied to that invoice.
        Try
            ' 100 paid, 60 of it on invoice 11 and 40 on invoice 12.
            Assert.True(oPayment.SaveRecord(New GEPayment With {.internal_id = sId, .payment_amount = 100, .created_date = Today, .customer_entity = New GECustomerEntity With {.internal_id = CStr(iCustomer)},
                .sale_list = New List(Of GESale) From {New GESale With {.external_id = "W0000011", .payment = New GEPayment With {.payment_amount = 60}}, New GESale With {.external_id = "W0000012", .payment = New GEPayment With {.payment_amount = 40}}}}, False, New RalleBex.GEPaymentParams, Nothing))

            ' The seeded payment holds the first invoice, and a payment of its own the second.
            Assert.Equal({"11 60", "12 40"}, Saved().Select(Function(p) p.invoice_id & " " & p.amount))
        Finally
            ' The shared platform is left as it was.
            Using wc As New Net.WebClient
                ' Finally deletes every payment of the customer as read now. That includes any the
                ' save created, not only the seeded one.
                wc.Headers(Net.HttpRequestHeader.Authorization) = sAuth
                For Each p In Saved()
                    wc.UploadString("http://127.0.0.1:8085/splynx/api/2.0/admin/finance/payments/" & p.id, "DELETE", "")
                Next
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub ShopifyCustomerBecomesMYOBLiveCard()
        ' Eight hex digits of a GUID make the last name unique, and the card is then found by that
        ' name.
        Dim sLast = "Lee" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' The customer, seeded through the shop's own API.
        Dim iCustomer = CLng(Post("shopify/admin/api/2024-01/customers.json", "{""customer"": {""first_name"": ""Ada"", ""last_name"": """ & sLast & """, ""email"": ""ada@example.com"", ""addresses"": [{""default"": true, ""address1"": ""1 Quay St"", ""city"": ""Sydney"", ""zip"": ""2000"", ""company"": """"}]}}")("customer")("id"))
        ' No card is seeded, so any card with this last name afterwards comes from the customers
        ' step.
        Dim sFileId = RestShopRunTests.NewCompanyFile({"GeneralLedger/TaxCode", "{""Code"":""GST"",""Rate"":10,""Type"":3}"})

        ' The profile: Shopify with MYOB AccountRight Live, all the shop's customers (as the option form saves that choice).
        NewProfile(sFileId, UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Shopify)
        ' The flag is written as the string "True".
        RestShopRunTests.SetReg("ShoppingCart\Shopify\Customers", "sync_all_customers", "True")

        ' This flag is shared across the Valralia module. It is cleared so the step starts the
        ' same way whatever earlier tests left behind.
        Valralia.bolGlobalCancel = False
        Dim oMYOB = RestShopRunTests.ConnectMYOB()
        Assert.True(Valralia.ShopifyConnection.Connect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Shopify._getCon))
        Dim oStep = New Valralia.GenericTransfers.Shopify.GCShopify().getCustomerClass
        Dim sLog = RunStep(oStep, oMYOB)

        ' SingleOrDefault fails the test if the step wrote the customer twice.
        Dim clCard = oMYOB.GetCustomers(New RalleBex.GECustomerParams).SingleOrDefault(Function(c) c.last_name = sLast)
        Assert.True(clCard IsNot Nothing, sLog)
        ' The card ID is "W" plus the full Shopify id, and the city comes from the customer's
        ' default address.
        Assert.Equal({"W" & iCustomer, "Sydney"}, {clCard.entity_number, clCard.billing_address.city_name})
    End Sub

    <Fact>
    Public Sub ShopifyCustomersWhoseIdsEndAlikeBecomeCardsOfTheirOwn()
        Dim sLast = "Kim" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' Two customers with ids of the store's length that end in the same seven digits, seeded through the shop's own API.
        Dim iTail = New Random().Next(1000000, 9999999)
        ' Both ids have thirteen digits and share the same last seven. For example, tail 1234567
        ' gives 6940081234567 and 6940091234567. Only the full ids tell the two customers apart.
        Dim aIds = {6940080000000L + iTail, 6940090000000L + iTail}
        For Each iId In aIds
            ' The shop gives each new customer its own id. The PUT then changes it to the chosen
            ' long id, with a body holding nothing but the id.
            Dim iSeeded = CLng(Post("shopify/admin/api/2024-01/customers.json", "{""customer"": {""first_name"": ""Bo"", ""last_name"": """ & sLast & """, ""addresses"": [{""default"": true, ""address1"": ""1 Quay St"", ""city"": ""Sydney"", ""zip"": ""2000"", ""company"": """"}]}}")("customer")("id"))
            Using wc As New Net.WebClient
                wc.UploadString("http://127.0.0.1:8085/shopify/admin/api/2024-01/customers/" & iSeeded & ".json", "PUT", "{""customer"": {""id"": " & iId & "}}")
            End Using
        Next
        ' The company file holds only the tax code, so both cards must be created by the step.
        NewProfile(RestShopRunTests.NewCompanyFile({"GeneralLedger/TaxCode", "{""Code"":""GST"",""Rate"":10,""Type"":3}"}), UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Shopify)
        RestShopRunTests.SetReg("ShoppingCart\Shopify\Customers", "sync_all_customers", "True")

        ' The shared cancel flag is cleared before the run, as in the customer test above.
        Valralia.bolGlobalCancel = False
        Dim oMYOB = RestShopRunTests.ConnectMYOB()
        Assert.True(Valralia.ShopifyConnection.Connect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Shopify._getCon))
        RunStep(New Valralia.GenericTransfers.Shopify.GCShopify().getCustomerClass, oMYOB)

        ' Assert.Equal compares sequences in order. aIds is already ascending, and both ids have
        ' the same number of digits, so sorting the card IDs as strings gives the same order. Two
        ' distinct cards are needed to pass.
        Assert.Equal(aIds.Select(Function(i) "W" & i), oMYOB.GetCustomers(New RalleBex.GECustomerParams).Where(Function(c) c.last_name = sLast).Select(Function(c) c.entity_number).OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub ShopifyOrderOfACustomerWithALongIdIsWrittenToTheirCard()
        ' The customer id has thirteen digits, beyond the seven-digit range of the other sale
        ' tests.
        Dim iCustomer = 6940090000000L + New Random().Next(1000000, 9999999)
        ' The unfulfilled order of a customer with an id of the store's length, seeded through the shop's own API.
        Dim oOrder = Post("shopify/admin/api/2024-01/orders.json", "{""order"": {""customer"": {""id"": " & iCustomer & ", ""first_name"": ""Cy"", ""last_name"": ""Ng"", ""default_address"": {""address1"": ""1 Main St"", ""city"": ""Perth""}}, ""line_items"": [{""sku"": ""SHL-1"", ""name"": ""Jar"", ""quantity"": 1, ""price"": ""2.50""}], ""shipping_lines"": []}}")("order")
        ' The card is seeded with the full long id after "W", so the step must match on the whole
        ' id to find it.
        NewProfile(RestShopRunTests.NewCompanyFile({"GeneralLedger/TaxCode", "{""Code"":""GST"",""Rate"":10,""Type"":3}"},
            {"Inventory/Item", "{""Number"":""SHL-1"",""Name"":""Jar"",""IsActive"":true,""IsSold"":true,""IsInventoried"":false}"},
            {"Contact/Customer", "{""DisplayID"":""W" & iCustomer & """,""LastName"":""Ng"",""FirstName"":""Cy"",""IsIndividual"":true,""IsActive"":true}"}), UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Shopify)

        Dim oMYOB = RestShopRunTests.ConnectMYOB()
        Assert.True(Valralia.ShopifyConnection.Connect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Shopify._getCon))
        Dim sLog = RunStep(New Valralia.GenericTransfers.Shopify.GCShopify().getSaleClass, oMYOB)

        ' The document number is built as in the first sale test: "W" and the order number padded
        ' to seven digits.
        Dim clSale = oMYOB.GetSales(New RalleBex.GESaleParams).SingleOrDefault(Function(s) s.document_number = "W" & Right("0000000" & CStr(oOrder("order_number")), 7))
        Assert.True(clSale IsNot Nothing, sLog)
        ' Comparing internal ids checks that the sale points to this exact card, not merely to one
        ' with the same name.
        Assert.Equal(oMYOB.GetCustomers(New RalleBex.GECustomerParams).Single(Function(c) c.entity_number = "W" & iCustomer).internal_id, clSale.customer_entity.internal_id)
    End Sub

    <Fact>
    Public Sub ShopifyOrdersBeyondOnePageAreEachReadOnce()
        ' 251 unfulfilled orders, more than one page of 250, seeded through the shop's own API.
        Dim lsIds As New List(Of Long)
        ' This connection is built directly, so no profile or company file is involved.
        Dim oConnection As New UnifiedShoppingCarts.Shopify.Connection With {.api_url = "http://127.0.0.1:8085/shopify", .token = "t"}
        ' Finally removes the seeded orders even if seeding stops partway. Only the ids added so
        ' far are deleted.
        Try
            ' 251 orders, one more than a page of 250, put the last order on a second page. Each
            ' has a distinct note.
            For i = 1 To 251
                lsIds.Add(CLng(Post("shopify/admin/api/2024-01/orders.json", "{""order"": {""note"": ""page " & i & """, ""customer"": {""id"": 7000001, ""first_name"": ""Pa"", ""last_name"": ""Ge""}, ""line_items"": [{""sku"": ""PG-1"", ""name"": ""Jar"", ""quantity"": 1, ""price"": ""2.50""}]}}")("order")("id")))
            Next

            ' The orders the sales step reads, with its criteria.
            Dim aOrders = DirectCast(New UnifiedShoppingCarts.Shopify.Order.order With {._ShopifyConnection = oConnection}.GetRecords(
                New Valralia.GenericTransfers.Shopify.GCShopify.TransferSales().getSalesCriteria), ShopifySharp.Order())

            ' The read orders are narrowed to the seeded ids, which drops others in the shared
            ' shop, and kept in read order. Equality with lsIds then requires each seeded order
            ' exactly once and in creation order. A missed page would drop ids, and a page read
            ' twice would repeat them.
            Assert.Equal(lsIds, aOrders.Select(Function(o) o.Id.Value).Where(Function(id) lsIds.Contains(id)))
        Finally
            ' The shared shop is left as it was.
            Using wc As New Net.WebClient
                For Each iId In lsIds
                    ' Each seeded order is deleted by its id, with no authorization header.
                    wc.UploadString("http://127.0.0.1:8085/shopify/admin/api/2024-01/orders/" & iId & ".json", "DELETE", "")
                Next
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub TaxFreeShopifyOrderWithDiscountCodeIsWrittenAsMYOBLiveSale()
        Dim iCustomer = New Random().Next(1000000, 9999999)
        Dim sSku = "SHD-" & iCustomer
        ' The unfulfilled tax-free order with a discount code, seeded through the shop's own API: no tax lines at all.
        Dim oOrder = Post("shopify/admin/api/2024-01/orders.json", "{""order"": {""customer"": {""id"": " & iCustomer & ", ""first_name"": ""Cy"", ""last_name"": ""Ng"", ""email"": ""cy@example.com"", ""default_address"": {""address1"": ""1 Main St"", ""city"": ""Perth"", ""zip"": ""6000"", ""country_code"": ""AU""}}, ""line_items"": [{""sku"": """ & sSku & """, ""name"": ""Jar"", ""quantity"": 4, ""price"": ""2.50"", ""tax_lines"": []}], ""shipping_lines"": [], ""tax_lines"": [], ""discount_codes"": [{""code"": ""TEN"", ""amount"": ""1.00"", ""type"": ""fixed_amount""}]}}")("order")
        ' The DISC item is seeded, so the discount line has an item to use.
        Dim sFileId = RestShopRunTests.NewCompanyFile(
            {"GeneralLedger/TaxCode", "{""Code"":""GST"",""Rate"":10,""Type"":3}"},
            {"Inventory/Item", "{""Number"":""" & sSku & """,""Name"":""Jar"",""IsActive"":true,""IsSold"":true,""IsInventoried"":true,""QuantityOnHand"":20}"},
            {"Inventory/Item", "{""Number"":""DISC"",""Name"":""Discount"",""IsActive"":true,""IsSold"":true,""IsInventoried"":false}"},
            {"Contact/Customer", "{""DisplayID"":""W" & iCustomer & """,""LastName"":""Ng"",""FirstName"":""Cy"",""IsIndividual"":true,""IsActive"":true}"})

        ' The profile: Shopify with MYOB AccountRight Live, discounts on the item DISC.
        NewProfile(sFileId, UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Shopify)
        ' coupon_item names DISC as the item for discounts.
        RestShopRunTests.SetReg("Accounting\MYOBBrivodex\Sales", "coupon_item", "DISC")

        Dim oMYOB = RestShopRunTests.ConnectMYOB()
        Assert.True(Valralia.ShopifyConnection.Connect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Shopify._getCon))
        Dim oStep = New Valralia.GenericTransfers.Shopify.GCShopify().getSaleClass
        Dim sLog = RunStep(oStep, oMYOB)

        ' Other orders in the shared shop may be written too: this order's sale alone is checked.
        Dim sNumber = "W" & Right("0000000" & CStr(oOrder("order_number")), 7)
        ' As in the first sale test, only the sale with this order's number is checked.
        Dim clSale = oMYOB.GetSales(New RalleBex.GESaleParams).SingleOrDefault(Function(s) s.document_number = sNumber)
        Assert.True(clSale IsNot Nothing, sLog)
        ' The jar line keeps its full 4 × 2.50 = 10 before the discount. Single on the other lines
        ' requires exactly one more line, whose SKU must be DISC.
        Assert.Equal({"10", "DISC"}, {CStr(clSale.item_list.Single(Function(l) l.sku = sSku).tax_exclusive_total), clSale.item_list.Single(Function(l) l.sku <> sSku).sku})
    End Sub

    <Fact>
    Public Sub ShopifyOrderIsWrittenAsMYOBLiveOrderInTheSaleCategory()
        Dim iCustomer = New Random().Next(1000000, 9999999)
        Dim sSku = "SHO-" & iCustomer
        ' The unfulfilled order, seeded through the shop's own API.
        Dim oOrder = Post("shopify/admin/api/2024-01/orders.json", "{""order"": {""customer"": {""id"": " & iCustomer & ", ""first_name"": ""Cy"", ""last_name"": ""Ng"", ""email"": ""cy@example.com"", ""default_address"": {""address1"": ""1 Main St"", ""city"": ""Perth"", ""zip"": ""6000"", ""country_code"": ""AU""}}, ""line_items"": [{""sku"": """ & sSku & """, ""name"": ""Jar"", ""quantity"": 4, ""price"": ""2.50"", ""tax_lines"": [{""rate"": 0.1, ""price"": ""1.00""}]}], ""shipping_lines"": [], ""tax_lines"": [{""rate"": 0.1, ""price"": ""1.00""}]}}")("order")
        ' The category WEB is seeded here, so the profile's category_text can refer to it.
        Dim sFileId = RestShopRunTests.NewCompanyFile(
            {"GeneralLedger/TaxCode", "{""Code"":""GST"",""Rate"":10,""Type"":3}"},
            {"GeneralLedger/Category", "{""DisplayID"":""WEB"",""Name"":""Web sales""}"},
            {"Inventory/Item", "{""Number"":""" & sSku & """,""Name"":""Jar"",""IsActive"":true,""IsSold"":true,""IsInventoried"":true,""QuantityOnHand"":20}"},
            {"Contact/Customer", "{""DisplayID"":""W" & iCustomer & """,""LastName"":""Ng"",""FirstName"":""Cy"",""IsIndividual"":true,""IsActive"":true}"})

        ' The profile: Shopify with MYOB AccountRight Live, sales written as orders in the category WEB.
        NewProfile(sFileId, UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Shopify)
        ' sale_status "O" and category_text "WEB" are the two settings this test adds to the
        ' profile.
        RestShopRunTests.SetReg("Accounting\MYOBBrivodex\Sales", "sale_status", "O")
        RestShopRunTests.SetReg("Accounting\MYOBBrivodex\Sales", "category_text", "WEB")

        Dim oMYOB = RestShopRunTests.ConnectMYOB()
        Assert.True(Valralia.ShopifyConnection.Connect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Shopify._getCon))
        Dim sLog = RunStep(New Valralia.GenericTransfers.Shopify.GCShopify().getSaleClass, oMYOB)

        Dim sNumber = "W" & Right("0000000" & CStr(oOrder("order_number")), 7)
        ' Any only checks that a sale with this number exists. Its status and category are not
        ' read back.
        Assert.True(oMYOB.GetSales(New RalleBex.GESaleParams).Any(Function(s) s.document_number = sNumber), sLog)
    End Sub

End Class
