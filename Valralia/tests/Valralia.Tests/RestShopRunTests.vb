Imports Newtonsoft.Json.Linq
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' Steps of a run between the REST shops and MYOB AccountRight Live, against the host stand-in
''' (stubs/HostStandIn: the shops on 127.0.0.1:8085, MYOB's local route on localhost:8080).
''' </summary>
Public Class RestShopRunTests

    ' A company file of its own in the MYOB stand-in, with the records given (route, JSON body).
    Friend Shared Function NewCompanyFile(ParamArray records As String()()) As String
        ' One WebClient does the creation of the company file and all of its record uploads.
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            ' The name Rest plus a GUID in N format (32 hex digits, no dashes) gives every call a
            ' new, empty file. The Id field of the JSON answer is the file id that routes each
            ' record below.
            Dim sFileId = JObject.Parse(wc.UploadString("http://localhost:8080/accountright", "{""Name"":""Rest" & Guid.NewGuid.ToString("N") & """,""Username"":""Administrator"",""Password"":""""}"))("Id").ToString
            ' The company-file token is the Base64 of the user name, a colon and the empty
            ' password, which is the same Administrator login the profiles use. It is set once the
            ' file exists, before the record uploads.
            wc.Headers("x-myobapi-cftoken") = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("Administrator:"))
            ' Each record is a pair of a route and a JSON body. With no records given, the file
            ' stays empty, as ConnectingAgainToAFileNotThereFails uses it.
            For Each r In records
                wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
                wc.UploadString("http://localhost:8080/accountright/" & sFileId & "/" & r(0), r(1))
            Next
            Return sFileId
        End Using
    End Function

    ' A new profile with MYOB AccountRight Live (the company file given) and the cart given.
    Friend Shared Sub NewProfile(sFileId As String, eCart As UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes)
        ' A random profile id from 1000 to 999999 makes a clash between tests' registry values
        ' unlikely. sProfile ends in a backslash, which SetReg relies on.
        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"
        ' An empty path writes at the profile's own key, because SetReg trims the trailing
        ' backslash.
        SetReg("", "version", "4.1")
        SetReg("Accounting", "accounting_product", CInt(GEAccountingSystem.AccountingSystemType.MYOBBrivodex))
        ' data_location localhost also becomes the server in ConnectMYOB, and data_file is the id
        ' that NewCompanyFile returned.
        For Each kv In New Dictionary(Of String, String) From {{"data_location", "localhost"}, {"data_file", sFileId}, {"username", "Administrator"}, {"password", ""}}
            SetReg("Accounting\MYOBBrivodex\Connection", kv.Key, kv.Value)
        Next
        SetReg("ShoppingCart", "cart_type", CInt(eCart))
        ' The profile's folder for the caches, as the main window makes it.
        IO.Directory.CreateDirectory(Valralia.VALRALIA_TEMP_PATH & "\" & Valralia.sProfile)
        ' As the option form saves an empty currency box.
        SetReg("Transfers", "currency_code", "")
    End Sub

    ''' <summary>
    ''' This turns a backslash path under the profile into the key parts SetRegValue takes. With
    ''' profile 4242, Accounting\MYOBBrivodex\Connection gives {Profiles, Profile4242, Accounting,
    ''' MYOBBrivodex, Connection}. An empty path gives {Profiles, Profile4242}, because TrimEnd
    ''' drops the backslash that would otherwise leave an empty last part.
    ''' </summary>
    Friend Shared Sub SetReg(sPath As String, sKey As String, oValue As Object)
        Valralia.clCommon.SetRegValue((Valralia.sProfile & sPath).TrimEnd("\"c).Split("\"c), sKey, oValue)
    End Sub

    ' As RunTransfer does: the options, then MYOB AccountRight Live's connection and accounting system.
    Friend Shared Function ConnectMYOB() As MYOBBrivodex.GEBrivodexAccountingSystem
        ' The options are built from the profile id here, so each test writes every SetReg value
        ' it needs before this call. The Magento connections made after this call read their
        ' settings from this object.
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(Valralia.PROFILE_ID)
        Dim oCon = Valralia.VALRALIA_OPTIONS.Accounting.MYOBBrivodex.MYOBBrivodexConnection
        Dim db As New clsMYOBBrivodex
        ' data_location serves as both the data location and the server. A failed connect fails
        ' the test here rather than inside a step.
        Assert.True(db.NewConnect(New RalleBex.GEMYOBBrivodexParams With {.DataLocations = oCon.data_location, .brivodex_data_file = oCon.data_file, .Username = oCon.username, .Password = oCon.password, .Server = oCon.data_location}))
        ' The accounting system wraps the connected database, and RunStep hands both of them to
        ' the step.
        Return New MYOBBrivodex.GEBrivodexAccountingSystem With {._ConnectedDatabase = db}
    End Function

    ' As RunTransfer hands a step its connections and profile and runs it; the step's status.
    Friend Shared Function RunStep(oStep As IxraVel.clsUSTransfer, oMYOB As MYOBBrivodex.GEBrivodexAccountingSystem, oShop As Object, pw As RalleBex.ProgressWindow) As Integer
        ' The step is given the MYOB database, the accounting system around it, the shop
        ' connection and the profile id before anything runs.
        oStep.MYOBDB = oMYOB._ConnectedDatabase
        oStep._ConnectedAccountingProduct = oMYOB
        oStep.MAGENTO_CONNECTION = oShop
        oStep.PROFILE_ID = Valralia.PROFILE_ID
        ' SetupCustomLists comes after these assignments and before RunFunction.
        oStep.SetupCustomLists()
        ' The items tests check the returned status against TransferStatus.Success, while the
        ' sales tests check the progress window's Succeeded count instead.
        Return oStep.RunFunction(pw, New ProgressBar, New ToolStripStatusLabel)
    End Function

    Friend Shared Function LogOf(oStep As IxraVel.clsUSTransfer) As String
        ' When there are no log entries, the result is an empty string. Otherwise each entry
        ' becomes its message, ID number and inner exception on a line of its own, and ?. leaves
        ' an empty tail when an entry has no inner exception.
        Return String.Join(vbLf, If(oStep.LogErrors.LogEntries, {}).Select(Function(e) e.Message & " " & e.IDNumber & " " & e.InnerException?.ToString))
    End Function

    <Fact>
    Public Sub ConnectingAgainToAFileNotThereFails()
        Dim db As New clsMYOBBrivodex
        ' A freshly created empty file must connect, so the failure below comes from the missing
        ' file alone.
        Assert.True(db.NewConnect(New RalleBex.GEMYOBBrivodexParams With {.brivodex_data_file = NewCompanyFile(), .Username = "Administrator", .Password = "", .Server = "localhost"}))
        ' The profile now names a company file that is no longer there.
        Assert.False(db.NewConnect(New RalleBex.GEMYOBBrivodexParams With {.brivodex_data_file = Guid.NewGuid.ToString, .Username = "Administrator", .Password = "", .Server = "localhost"}))
    End Sub

    <Fact>
    Public Sub Magento2OrderIsWrittenAsMYOBLiveSale()
        ' The same number is both the shop's customer id and the tail of the card's DisplayID:
        ' 4321 gives W0004321, which is the header W and seven digits.
        Dim iCustomer = New Random().Next(1000, 9999)
        Dim sSku = "M2S-" & iCustomer
        ' The company file holds the GST code at 10%, the item with 20 on hand and the customer's
        ' card.
        Dim sFileId = NewCompanyFile(
            {"GeneralLedger/TaxCode", "{""Code"":""GST"",""Rate"":10,""Type"":3}"},
            {"Inventory/Item", "{""Number"":""" & sSku & """,""Name"":""Jar"",""IsActive"":true,""IsSold"":true,""IsInventoried"":true,""QuantityOnHand"":20}"},
            {"Contact/Customer", "{""DisplayID"":""W000" & iCustomer & """,""LastName"":""Ng"",""FirstName"":""Cy"",""IsIndividual"":true,""IsActive"":true}"})

        ' The order and its invoice, seeded through the shop's own API under a status of its own.
        Dim sStatus = "m2s" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim sInvoice As String
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            ' The order is created first because the invoice must name its entity_id. Its status
            ' is this test's own, so it is the only order that matches the profile's order_status.
            Dim oOrder = JObject.Parse(wc.UploadString("http://127.0.0.1:8085/magento2/rest/V1/orders", "{""entity"": {""status"": """ & sStatus & """, ""store_id"": 1, ""customer_id"": " & iCustomer & ", ""billing_address"": {""firstname"": ""Cy"", ""lastname"": ""Ng"", ""street"": [""1 Main St""], ""city"": ""Perth"", ""postcode"": ""6000"", ""country_id"": ""AU"", ""email"": ""cy@example.com"", ""telephone"": ""08 1234""}, ""items"": [{""item_id"": 1, ""sku"": """ & sSku & """, ""original_price"": 2.5}], ""extension_attributes"": {""shipping_assignments"": [{""shipping"": {""address"": {""firstname"": ""Cy"", ""lastname"": ""Ng"", ""street"": [""1 Main St""], ""city"": ""Perth"", ""postcode"": ""6000""}}}]}, ""payment"": {""method"": ""checkmo"", ""amount_paid"": 11, ""additional_information"": []}}}"))
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            ' The invoice's 4 jars at 2.5 give a row total of 10, which is 11 with the 1 tax. Its
            ' increment_id is kept for the document number check.
            sInvoice = JObject.Parse(wc.UploadString("http://127.0.0.1:8085/magento2/rest/V1/invoices", "{""entity"": {""order_id"": " & CStr(oOrder("entity_id")) & ", ""created_at"": """ & Now.ToString("yyyy-MM-dd HH:mm:ss") & """, ""subtotal"": 10, ""subtotal_incl_tax"": 11, ""grand_total"": 11, ""tax_amount"": 1, ""shipping_amount"": 0, ""shipping_incl_tax"": 0, ""shipping_tax_amount"": 0, ""items"": [{""sku"": """ & sSku & """, ""name"": ""Jar"", ""qty"": 4, ""price"": 2.5, ""price_incl_tax"": 2.75, ""row_total"": 10, ""row_total_incl_tax"": 11, ""order_item_id"": 1}]}}"))("increment_id").ToString
        End Using

        ' The profile: Magento 2 with MYOB AccountRight Live, invoice numbers from the cart.
        NewProfile(sFileId, UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Magento2)
        SetReg("Accounting\MYOBBrivodex\General", "id_header", "W")
        SetReg("Accounting\MYOBBrivodex\Sales", "invoice_numbers", "C")
        SetReg("Accounting\MYOBBrivodex\Customers", "cust_taxcode", "GST")
        For Each kv In New Dictionary(Of String, String) From {{"api_url", "http://127.0.0.1:8085/magento2/"}, {"api_token", "t"}, {"store_id", "1"}}
            SetReg("ShoppingCart\Magento2\Connection", kv.Key, kv.Value)
        Next
        ' Only orders in this test's status match, and no other test uses that status.
        SetReg("ShoppingCart\Magento2\Sales", "order_status", sStatus)
        SetReg("ShoppingCart\Magento2\Sales", "transferred_status", "complete")

        Dim oMYOB = ConnectMYOB()
        ' Magento2Conn connects with settings read from VALRALIA_OPTIONS, which ConnectMYOB has
        ' just rebuilt for this profile, so these two calls can't swap places.
        Assert.True(Valralia.Magento2Conn.Connect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Magento2._getCon))
        Dim oStep = New Valralia.GenericTransfers.Magento.V2.GCMagentoV2().getSaleClass
        Using pw As New RalleBex.ProgressWindow
            RunStep(oStep, oMYOB, Valralia.Magento2Conn, pw)
            ' Succeeded must be exactly 1, for the one seeded order, and the step's log becomes
            ' the failure message.
            Assert.True(pw.Succeeded = 1, LogOf(oStep))
        End Using

        ' Single holds because the company file is new and this sale is the only one in it.
        Dim clSale = oMYOB.GetSales(New RalleBex.GESaleParams).Single()
        ' The document number is W plus the last seven characters of the invoice's increment id,
        ' so an increment id of 000000123 gives W0000123.
        Assert.Equal("W" & Right(sInvoice, 7), clSale.document_number)
        ' The single line must carry the SKU and the tax-exclusive 10 of the invoice row.
        Assert.Equal({sSku, "10"}, {clSale.item_list.Single.sku, CStr(clSale.item_list.Single.tax_exclusive_total)})
    End Sub

    <Fact>
    Public Sub Magento2GuestOrdersEachGetAGeneratedCashCard()
        Dim sSku = "M2G-" & New Random().Next(1000, 9999)
        Dim sFileId = NewCompanyFile(
            {"GeneralLedger/TaxCode", "{""Code"":""GST"",""Rate"":10,""Type"":3}"},
            {"Inventory/Item", "{""Number"":""" & sSku & """,""Name"":""Jar"",""IsActive"":true,""IsSold"":true,""IsInventoried"":true,""QuantityOnHand"":20}"})

        ' Two guest orders (no customer id), each with its invoice, under a status of their own.
        Dim sStatus = "m2g" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using wc As New Net.WebClient
            ' Both orders use customer id 0 and differ only in last name (G1 or G2) and email.
            For i = 1 To 2
                wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
                Dim oOrder = JObject.Parse(wc.UploadString("http://127.0.0.1:8085/magento2/rest/V1/orders", "{""entity"": {""status"": """ & sStatus & """, ""store_id"": 1, ""customer_id"": 0, ""billing_address"": {""firstname"": ""Guest"", ""lastname"": ""G" & i & """, ""street"": [""1 Main St""], ""city"": ""Perth"", ""postcode"": ""6000"", ""country_id"": ""AU"", ""email"": ""g" & i & "@example.com"", ""telephone"": ""08 1234""}, ""items"": [{""item_id"": 1, ""sku"": """ & sSku & """, ""original_price"": 2.5}], ""extension_attributes"": {""shipping_assignments"": [{""shipping"": {""address"": {""firstname"": ""Guest"", ""street"": [""1 Main St""], ""city"": ""Perth"", ""postcode"": ""6000""}}}]}, ""payment"": {""method"": ""checkmo"", ""amount_paid"": 11, ""additional_information"": []}}}"))
                wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
                wc.UploadString("http://127.0.0.1:8085/magento2/rest/V1/invoices", "{""entity"": {""order_id"": " & CStr(oOrder("entity_id")) & ", ""created_at"": """ & Now.ToString("yyyy-MM-dd HH:mm:ss") & """, ""subtotal"": 10, ""subtotal_incl_tax"": 11, ""grand_total"": 11, ""tax_amount"": 1, ""shipping_amount"": 0, ""shipping_incl_tax"": 0, ""shipping_tax_amount"": 0, ""items"": [{""sku"": """ & sSku & """, ""name"": ""Jar"", ""qty"": 4, ""price"": 2.5, ""price_incl_tax"": 2.75, ""row_total"": 10, ""row_total_incl_tax"": 11, ""order_item_id"": 1}]}}")
            Next
        End Using

        ' The profile: Magento 2 with MYOB AccountRight Live, a cash card generated for each guest.
        NewProfile(sFileId, UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Magento2)
        SetReg("Accounting\MYOBBrivodex\General", "id_header", "W")
        SetReg("Accounting\MYOBBrivodex\Sales", "invoice_numbers", "C")
        ' The cash customer option is set to generate, which is the case under test; no card is
        ' seeded for either guest.
        SetReg("Accounting\MYOBBrivodex\Sales", "cash_customer", CInt(GEAccountingSystem.CashCustomerOption.CASH_CUST_OPT_GENERATE))
        SetReg("Accounting\MYOBBrivodex\Customers", "cust_taxcode", "GST")
        For Each kv In New Dictionary(Of String, String) From {{"api_url", "http://127.0.0.1:8085/magento2/"}, {"api_token", "t"}, {"store_id", "1"}}
            SetReg("ShoppingCart\Magento2\Connection", kv.Key, kv.Value)
        Next
        SetReg("ShoppingCart\Magento2\Sales", "order_status", sStatus)
        SetReg("ShoppingCart\Magento2\Sales", "transferred_status", "complete")

        Dim oMYOB = ConnectMYOB()
        Assert.True(Valralia.Magento2Conn.Connect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Magento2._getCon))
        Dim oStep = New Valralia.GenericTransfers.Magento.V2.GCMagentoV2().getSaleClass
        Using pw As New RalleBex.ProgressWindow
            RunStep(oStep, oMYOB, Valralia.Magento2Conn, pw)
            ' Both guest orders must succeed, and with no cards in the file, each sale depends on
            ' a generated one.
            Assert.True(pw.Succeeded = 2, LogOf(oStep))
        End Using
    End Sub

    <Fact>
    Public Sub MYOBLiveItemIsWrittenAsMagento2Product()
        Dim sSku = "M2I-" & New Random().Next(100000, 999999)
        ' The item in MYOB, in the category list (custom list 3 in this profile), 6 on hand.
        Dim sFileId = NewCompanyFile(
            {"Inventory/Item", "{""Number"":""" & sSku & """,""Name"":""Blue jar"",""IsActive"":true,""IsSold"":true,""IsInventoried"":true,""QuantityOnHand"":6,""QuantityAvailable"":6,""CustomList3"":{""Label"":""Category"",""Value"":""Jars""},""SellingDetails"":{""BaseSellingPrice"":12.5}}"})

        ' The shop's website, which the real shop has from its set-up.
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            ' The website code base is the one that RunMagento2Items names in the profile.
            wc.UploadString("http://127.0.0.1:8085/magento2/rest/V1/store/websites", "{""website"": {""code"": ""base"", ""name"": ""Main Website""}}")
        End Using

        ' The profile: MYOB AccountRight Live with Magento 2, on the website "base"; its items step.
        RunMagento2Items(sFileId, "base")

        Using wc As New Net.WebClient
            Dim oSaved = JObject.Parse(wc.DownloadString("http://127.0.0.1:8085/magento2/rest/V1/products/" & sSku))
            ' The name, the price of 12.5 from BaseSellingPrice and the stock quantity of 6 must
            ' all have reached the shop as MYOB holds them.
            Assert.Equal({"Blue jar", "12.5", "6"}, {CStr(oSaved("name")), CStr(oSaved("price")), CStr(oSaved("extension_attributes")("stock_item")("qty"))})
        End Using
    End Sub

    <Fact>
    Public Sub MYOBLiveItemOnTwoWebsitesGetsABasePricePerStore()
        Dim sSku = "M2W-" & New Random().Next(100000, 999999)
        ' The second website's code is random, so it does not meet a code made by another run.
        Dim sSecond = "ws" & New Random().Next(100000, 999999)
        Dim sFileId = NewCompanyFile(
            {"Inventory/Item", "{""Number"":""" & sSku & """,""Name"":""Red jar"",""IsActive"":true,""IsSold"":true,""IsInventoried"":true,""QuantityOnHand"":6,""QuantityAvailable"":6,""CustomList3"":{""Label"":""Category"",""Value"":""Jars""},""SellingDetails"":{""BaseSellingPrice"":12.5}}"})

        ' The shop's two websites, which the real shop has from its set-up.
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            wc.UploadString("http://127.0.0.1:8085/magento2/rest/V1/store/websites", "{""website"": {""code"": ""base"", ""name"": ""Main Website""}}")
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            wc.UploadString("http://127.0.0.1:8085/magento2/rest/V1/store/websites", "{""website"": {""code"": """ & sSecond & """, ""name"": ""Second Website""}}")
        End Using

        ' Both website codes go into the profile as one comma-separated value.
        RunMagento2Items(sFileId, "base," & sSecond)

        Using wc As New Net.WebClient
            Dim oSaved = JObject.Parse(wc.DownloadString("http://127.0.0.1:8085/magento2/rest/V1/products/" & sSku))
            ' The base prices are searched by SKU, using Magento's searchCriteria filter form.
            Dim oPrices = JObject.Parse(wc.DownloadString("http://127.0.0.1:8085/magento2/rest/V1/products/base-prices?searchCriteria[filter_groups][0][filters][0][field]=sku&searchCriteria[filter_groups][0][filters][0][value]=" & sSku))("items")
            ' Each of the product's websites must have a base price row of its own. The comparison
            ' is in order: the prices' store ids against the product's website ids.
            Assert.Equal(oSaved("extension_attributes")("website_ids").Select(Function(w) CStr(w)), oPrices.Select(Function(p) CStr(p("store_id"))))
            ' Every one of those rows must carry the item's 12.5.
            Assert.All(oPrices, Sub(p) Assert.Equal("12.5", CStr(p("price"))))
        End Using
    End Sub

    ' The profile: MYOB AccountRight Live with Magento 2 on the given websites, and its items step run.
    Private Shared Sub RunMagento2Items(sFileId As String, sWebsites As String)
        ' The profile is built and its settings are written before ConnectMYOB reads them.
        NewProfile(sFileId, UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Magento2)
        ' A custom_list_3 of 1 matches the category list that the test items carry in CustomList3.
        SetReg("Accounting\MYOBBrivodex\Items", "custom_list_3", 1)
        SetReg("Accounting\MYOBBrivodex\Items", "default_price_level", "PLA")
        For Each kv In New Dictionary(Of String, String) From {{"api_url", "http://127.0.0.1:8085/magento2/"}, {"api_token", "t"}, {"store_id", "1"}, {"website_id", sWebsites}}
            SetReg("ShoppingCart\Magento2\Connection", kv.Key, kv.Value)
        Next

        Dim oMYOB = ConnectMYOB()
        Assert.True(Valralia.Magento2Conn.Connect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Magento2._getCon))
        Dim oStep = New Valralia.GenericTransfers.Magento.V2.GCMagentoV2().getItemClass
        Using pw As New RalleBex.ProgressWindow
            ' The items step must end in TransferStatus.Success; otherwise its log is shown.
            Assert.True(RunStep(oStep, oMYOB, Valralia.Magento2Conn, pw) = IxraVel.TransferStatus.Success, LogOf(oStep))
        End Using
    End Sub

    ' An XML-RPC call to the Magento 1 stand-in (values as JSON); the answer's first value.
    Private Shared Function Rpc(sMethod As String, ParamArray args As JToken()) As String
        ' The lambda is declared as Nothing first, so that its body can call itself for nested
        ' values.
        Dim ToXml As Func(Of JToken, XElement) = Nothing
        ' Objects become structs of named members, arrays become arrays of data, and anything
        ' else, numbers included, is sent as a string. For example, an object with code default
        ' becomes a struct with one member named code.
        ToXml = Function(t) New XElement("value", If(t.Type = JTokenType.Object, New XElement("struct", CType(t, JObject).Properties.Select(Function(p) New XElement("member", New XElement("name", p.Name), ToXml(p.Value)))),
                                                  If(t.Type = JTokenType.Array, New XElement("array", New XElement("data", t.Select(Function(x) ToXml(x)))), New XElement("string", CStr(t)))))
        ' Each argument becomes one param of the methodCall.
        Dim xCall As New XElement("methodCall", New XElement("methodName", sMethod), New XElement("params", args.Select(Function(a) New XElement("param", ToXml(a)))))
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "text/xml"
            ' This reads the answer's first value element in document order. For a plain answer,
            ' that is its text; for a struct or an array, Value joins all of the nested texts.
            Return XDocument.Parse(wc.UploadString("http://127.0.0.1:8085/magento1/api/xmlrpc/", xCall.ToString)).Descendants("value").First.Value
        End Using
    End Function

    <Fact>
    Public Sub Magento1OrderIsWrittenAsMYOBLiveSale()
        Dim sSku = "M1S-" & New Random().Next(100000, 999999)
        ' The order with its customer and invoice, seeded through the shop's own API under a status of its own.
        Dim sStatus = "m1s" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' login answers with the session id, which every call below passes first.
        Dim sSession = Rpc("login", "user", "key")
        ' The new store's id goes into the invoice below.
        Dim sStore = Rpc("call", sSession, "store.create", New JArray(JObject.Parse("{""code"": ""default"", ""website_id"": ""base""}")))
        Dim sCustomer = Rpc("call", sSession, "customer.create", New JArray(JObject.Parse("{""email"": ""cy@example.com"", ""firstname"": ""Cy"", ""lastname"": ""Ng""}")))
        ' The address is created for the new customer, and the next call makes it their default
        ' billing address.
        Dim sAddress = Rpc("call", sSession, "customer_address.create", New JArray(sCustomer, JObject.Parse("{""firstname"": ""Cy"", ""lastname"": ""Ng"", ""city"": ""Perth""}")))
        Rpc("call", sSession, "customer.update", New JArray(sCustomer, New JObject From {{"default_billing", sAddress}}))
        ' The order line has 4 jars at 2.5, giving a row total of 10, or 11 with tax; the order's
        ' status is this test's own.
        Dim sOrder = Rpc("call", sSession, "sales_order.create", New JArray(JObject.Parse("{""status"": """ & sStatus & """, ""customer_id"": """ & sCustomer & """, ""street"": ""1 Main St"", ""city"": ""Perth"", ""postcode"": ""6000"", ""shipping_amount"": ""0"", ""shipping_tax_amount"": ""0"", ""tax_invoiced"": ""1"", ""shipping_address"": {""firstname"": ""Cy"", ""lastname"": ""Ng"", ""street"": ""1 Main St"", ""city"": ""Perth"", ""postcode"": ""6000""}, ""items"": [{""sku"": """ & sSku & """, ""name"": ""Jar"", ""qty_invoiced"": ""4"", ""price"": ""2.5"", ""price_incl_tax"": ""2.75"", ""row_total"": ""10"", ""row_total_incl_tax"": ""11""}]}")))
        ' The invoice with every field the shop answers (empty where this sale has none).
        Dim oInvoice As New JObject(GetType(UnifiedShoppingCarts.Magento.V1.mg_invoice).GetProperties.Select(Function(p) New JProperty(p.Name, If(p.PropertyType.IsArray, CType(New JArray, JToken), ""))))
        ' Merge replaces the empty values with this sale's store, its totals and its creation time
        ' in UTC.
        oInvoice.Merge(JObject.Parse("{""store_id"": """ & sStore & """, ""subtotal"": ""10"", ""subtotal_incl_tax"": ""11"", ""grand_total"": ""11"", ""shipping_tax_amount"": ""0"", ""created_at"": """ & Now.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & """}"))
        oInvoice.Remove("order_id") : oInvoice.Remove("increment_id") : oInvoice.Remove("invoice_id")
        ' The invoice is created against the order, and its answer becomes the number the sale is
        ' checked against.
        Dim sInvoice = Rpc("call", sSession, "sales_order_invoice.create", New JArray(sOrder, oInvoice))
        ' The card's DisplayID is W plus the customer id padded to seven digits. For customer 42,
        ' 0000000 and 42 join to give 000000042, whose last seven characters are 0000042, so the
        ' DisplayID is W0000042.
        Dim sFileId = NewCompanyFile(
            {"GeneralLedger/TaxCode", "{""Code"":""GST"",""Rate"":10,""Type"":3}"},
            {"Inventory/Item", "{""Number"":""" & sSku & """,""Name"":""Jar"",""IsActive"":true,""IsSold"":true,""IsInventoried"":true,""QuantityOnHand"":20}"},
            {"Contact/Customer", "{""DisplayID"":""W" & Right("0000000" & sCustomer, 7) & """,""LastName"":""Ng"",""FirstName"":""Cy"",""IsIndividual"":true,""IsActive"":true}"})

        ' The profile: Magento 1 with MYOB AccountRight Live, invoice numbers from the cart.
        NewProfile(sFileId, UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Magento1)
        SetReg("Accounting\MYOBBrivodex\General", "id_header", "W")
        SetReg("Accounting\MYOBBrivodex\Sales", "invoice_numbers", "C")
        SetReg("Accounting\MYOBBrivodex\Customers", "cust_taxcode", "GST")
        SetReg("ShoppingCart\Magento1\Connection", "api_url", "http://127.0.0.1:8085/magento1/api/xmlrpc/")
        SetReg("ShoppingCart\Magento1\Connection", "api_username", "user")
        ' base is the website code that the store was created under above.
        SetReg("ShoppingCart\Magento1\Connection", "website_id", "base")
        ' The API key as the option form keeps it, encrypted.
        SetReg("ShoppingCart\Magento1\Connection", "api_password", New PrisaVel.Crypting With {.RegistryKey = "HKEY_CURRENT_USER"}.encrypt_string("key", Valralia.REGKEY_OPTIONS))
        ' Only this test's order has the seeded status.
        SetReg("ShoppingCart\Magento1\Sales", "order_status", sStatus)
        SetReg("ShoppingCart\Magento1\Sales", "transferred_status", "complete")

        Dim oMYOB = ConnectMYOB()
        Dim oShop As New UnifiedShoppingCarts.Magento.V1.mg_connection
        ' Magento 1 uses a connection object of its own here, connected with the options that
        ' ConnectMYOB has just built.
        Assert.True(oShop.Connect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Magento1._getCon))
        Dim oStep = New Valralia.GenericTransfers.Magento.V1.GCMagentoV1().getSaleClass
        Using pw As New RalleBex.ProgressWindow
            RunStep(oStep, oMYOB, oShop, pw)
            ' Exactly the one seeded order must succeed.
            Assert.True(pw.Succeeded = 1, LogOf(oStep))
        End Using

        Dim clSale = oMYOB.GetSales(New RalleBex.GESaleParams).Single()
        ' The number and the SKU are checked together: W plus the last seven characters of the
        ' invoice id, and the order line's SKU.
        Assert.Equal({"W" & Right(sInvoice, 7), sSku}, {clSale.document_number, clSale.item_list.Single.sku})
    End Sub

    <Fact>
    Public Sub Magento2CustomerWithPlusInEmailBecomesMYOBLiveCard()
        ' The eight-character tag makes the last name, the email and the status unique to this
        ' run.
        Dim sTag = Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim sLast = "Ng" & sTag
        ' The plus sign in the email is the case under test.
        Dim sEmail = "cy+" & sTag & "@example.com"
        Dim sFileId = NewCompanyFile({"GeneralLedger/TaxCode", "{""Code"":""GST"",""Rate"":10,""Type"":3}"})

        ' The customer and an order of theirs, seeded through the shop's own API under a status of its own.
        Dim sStatus = "m2c" & sTag
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            ' The customer is on website 77, the id that the profile pairs with the header W.
            wc.UploadString("http://127.0.0.1:8085/magento2/rest/V1/customers", "{""customer"": {""email"": """ & sEmail & """, ""firstname"": ""Cy"", ""lastname"": """ & sLast & """, ""store_id"": 1, ""website_id"": 77, ""addresses"": []}}")
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            ' The order names its customer only by email, with no customer id.
            wc.UploadString("http://127.0.0.1:8085/magento2/rest/V1/orders", "{""entity"": {""status"": """ & sStatus & """, ""store_id"": 1, ""customer_email"": """ & sEmail & """}}")
        End Using

        ' The profile: Magento 2 with MYOB AccountRight Live, customers of the orders in that status, website 77 headed "W".
        NewProfile(sFileId, UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Magento2)
        SetReg("Accounting\MYOBBrivodex\General", "id_header", "W")
        SetReg("Accounting\MYOBBrivodex\Customers", "cust_taxcode", "GST")
        ' A website_id of 77:W pairs website 77 with the header W.
        For Each kv In New Dictionary(Of String, String) From {{"api_url", "http://127.0.0.1:8085/magento2/"}, {"api_token", "t"}, {"store_id", "1"}, {"website_id", "77:W"}}
            SetReg("ShoppingCart\Magento2\Connection", kv.Key, kv.Value)
        Next
        SetReg("ShoppingCart\Magento2\Sales", "order_status", sStatus)
        SetReg("ShoppingCart\Magento2\Sales", "transferred_status", "complete")

        Dim oMYOB = ConnectMYOB()
        Assert.True(Valralia.Magento2Conn.Connect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Magento2._getCon))
        Dim oStep = New Valralia.GenericTransfers.Magento.V2.GCMagentoV2().getCustomerClass
        Using pw As New RalleBex.ProgressWindow
            ' The step's status is not asserted; the test only checks that the card exists.
            RunStep(oStep, oMYOB, Valralia.Magento2Conn, pw)
        End Using

        ' SingleOrDefault on the tagged last name picks this card out from any others and throws
        ' if there are two; Nothing means no card was written.
        Dim clCard = oMYOB.GetCustomers(New RalleBex.GECustomerParams).SingleOrDefault(Function(c) c.last_name = sLast)
        Assert.True(clCard IsNot Nothing, LogOf(oStep))
    End Sub

    <Fact>
    Public Sub Magento1CustomersOfEveryListedStatusBecomeMYOBLiveCards()
        ' Two customers, each with an order under a status of its own, seeded through the shop's own API; the
        ' second's id is the tail of the first's.
        Dim sTag = Guid.NewGuid.ToString("N").Substring(0, 8)
        ' With an iId of 123456, the two customer ids are 1123456 and 123456.
        Dim iId = New Random().Next(100000, 999999)
        Dim sSession = Rpc("login", "user", "key")
        Dim sLasts As New List(Of String)
        For Each kv In {New KeyValuePair(Of String, String)("Ann", "1" & iId), New KeyValuePair(Of String, String)("Bo", CStr(iId))}
            Dim sLast = kv.Key & sTag
            Rpc("call", sSession, "customer.create", New JArray(JObject.Parse("{""customer_id"": """ & kv.Value & """, ""firstname"": """ & kv.Key & """, ""lastname"": """ & sLast & """, ""website_id"": ""1""}")))
            ' Each order's status is s plus the customer's last name, such as sAnn1a2b3c4d, so
            ' each customer's order has a status of its own.
            Rpc("call", sSession, "sales_order.create", New JArray(JObject.Parse("{""status"": ""s" & sLast & """, ""customer_id"": """ & kv.Value & """}")))
            sLasts.Add(sLast)
        Next
        Dim sFileId = NewCompanyFile({"GeneralLedger/TaxCode", "{""Code"":""GST"",""Rate"":10,""Type"":3}"})

        ' The profile: Magento 1 with MYOB AccountRight Live, both statuses typed with a space after the comma.
        NewProfile(sFileId, UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Magento1)
        SetReg("Accounting\MYOBBrivodex\General", "id_header", "W")
        SetReg("Accounting\MYOBBrivodex\Customers", "cust_taxcode", "GST")
        SetReg("ShoppingCart\Magento1\Connection", "api_url", "http://127.0.0.1:8085/magento1/api/xmlrpc/")
        SetReg("ShoppingCart\Magento1\Connection", "api_username", "user")
        SetReg("ShoppingCart\Magento1\Connection", "website_id", "base:W")
        SetReg("ShoppingCart\Magento1\Connection", "api_password", New PrisaVel.Crypting With {.RegistryKey = "HKEY_CURRENT_USER"}.encrypt_string("key", Valralia.REGKEY_OPTIONS))
        ' The two statuses are joined with a comma and a space, as in sAnn1a2b3c4d, sBo1a2b3c4d;
        ' the space after the comma is part of what is tested.
        SetReg("ShoppingCart\Magento1\Sales", "order_status", "s" & sLasts(0) & ", s" & sLasts(1))

        ' The shared cancel flag is cleared before this step runs.
        Valralia.bolGlobalCancel = False
        Dim oMYOB = ConnectMYOB()
        Dim oShop As New UnifiedShoppingCarts.Magento.V1.mg_connection
        Assert.True(oShop.Connect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Magento1._getCon))
        Dim oStep = New Valralia.GenericTransfers.Magento.V1.GCMagentoV1().getCustomerClass
        Using pw As New RalleBex.ProgressWindow
            RunStep(oStep, oMYOB, oShop, pw)
        End Using

        ' Both customers become cards.
        Dim lsCards = oMYOB.GetCustomers(New RalleBex.GECustomerParams).Select(Function(c) c.last_name).ToList
        ' Every seeded last name must be among the cards' last names. The failure message lists
        ' the cards found and the step's log.
        Assert.True(sLasts.All(Function(l) lsCards.Contains(l)), String.Join(",", lsCards) & " " & LogOf(oStep))
    End Sub

End Class
