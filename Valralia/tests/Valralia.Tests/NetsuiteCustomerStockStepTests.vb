Imports MySql.Data.MySqlClient
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' The VirtueMart-to-NetSuite customer and stock steps, each on a VirtueMart site of its own (local MariaDB,
''' stubs/mariadb/virtuemart.sql and virtuemart_netsuite.sql) and the NetSuite stand-in (stubs/HostStandIn on 127.0.0.1:8085, saved
''' searches from netsuite-saved-searches.xml in its data folder).
''' </summary>
Public Class NetsuiteCustomerStockStepTests

    ''' <summary>
    ''' Runs the whole customer step against a new site and checks both sides. The primary account
    ''' reaches NetSuite with its company, shortened first name and billing address, and the ids
    ''' NetSuite assigns are written back to the site's user and address rows.
    ''' </summary>
    <Fact>
    Public Sub WebsiteCustomerBecomesANetsuiteCustomer()
        ' Random.Next excludes its upper bound, so ids run from 2000000 to 2899999 and always have
        ' seven digits. A random id keeps this run's profile, rows and saved searches apart from
        ' those of other runs that share the registry and the saved-search file.
        Dim iID As Integer = New Random().Next(2000000, 2900000)
        ' Each row is {section, name, value} under the profile's Accounting\Netsuite key. The
        ' id_header "W" becomes the prefix of the customer's external id, which is read back
        ' below.
        Dim oShop = NewProfileAndShop(iID, "valralia_ns_customer_tests", {{"Customers", "customer_saved_search_id", iID}, {"Customers", "tax_code_id", 5},
                                                                          {"Customers", "customer_invoice_delivery", "E"}, {"General", "id_header", "W"}})
        ' Each tuple is (key path below the profile, value name, value). The two zero ids leave
        ' the industry and shopper-group settings unset for this run.
        For Each aValue In {({"Transfers"}, "vendor_country", "Australia"), ({"ShoppingCart", "Virtuemart", "Customers"}, "industry_id", 0),
                            ({"ShoppingCart", "Virtuemart", "Customers"}, "account_shoppergroup_id", 0), ({"ShoppingCart", "Virtuemart", "Sales"}, "order_status", "C")}
            ' Concat puts the profile key in front of each path, so ({"Transfers"},
            ' "vendor_country", ...) is written under this profile's Transfers key.
            Valralia.clCommon.SetRegValue({Valralia.sProfile}.Concat(aValue.Item1).ToArray, aValue.Item2, aValue.Item3)
        Next
        ' The options are built again from the profile so that they include the values written
        ' after NewProfileAndShop built the first set.
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(iID)
        ' A registered customer: the Joomla user and the billing address of the shop's customer form.
        Dim dValues As New Dictionary(Of String, Object) From {{"@user", iID}, {"@email", "kim" & iID & "@example.com"}}
        ' Every statement takes its parameters from dValues. The second user's primary_user_id
        ' points at the first user, which makes it a sub-account of that customer rather than a
        ' customer of its own.
        NetsuiteOrderStepTests.RunSql("valralia_ns_customer_tests", dValues,
            "INSERT INTO jos_virtuemart_countries (virtuemart_country_id, country_name, country_2_code, country_3_code, published) VALUES (13, 'Australia', 'AU', 'AUS', 1)",
            "INSERT INTO jos_users (id, name, username, email, block) VALUES (@user, 'Kim Ng', @email, @email, 0)",
            "INSERT INTO jos_virtuemart_userinfos (virtuemart_user_id, address_type, first_name, last_name, company, address_1, city, zip, virtuemart_country_id, phone_1, created_by, modified_by) " &
            "VALUES (@user, 'BT', 'Kimberley-Anne Josephine Margaret', 'Ng', 'Ng Supplies', '2 Rose St', 'Perth', '6000', 13, '0890001111', @user, @user)",
            "INSERT INTO jos_users (id, name, username, email, block) VALUES (@user + 1, 'Lou Ng', CONCAT('lou', @email), CONCAT('lou', @email), 0)",
            "INSERT INTO jos_virtuemart_userinfos (virtuemart_user_id, address_type, first_name, last_name, address_1, city, primary_user_id, created_by, modified_by) " &
            "VALUES (@user + 1, 'BT', 'Lou', 'Ng', '9 Old Rd', 'Albany', @user, @user, @user)")
        ' The customer saved search that the options name (NetSuite's customers for the website): none yet.
        AddSavedSearches(<savedSearch internalId=<%= iID %> searchType="customer" name="Website customers"><entityId operator="is"><searchValue>WEB-<%= iID %></searchValue></entityId></savedSearch>)

        Dim ns = ConnectNetsuite()
        Dim oStep As New Valralia.clsVM_to_NS_TransferCustomers With {.NETSUITE_CONNECTION = ns, .MYSQLDB = oShop, .JOOMLA_TABLE_HEADER = "jos_", .PROFILE_ID = iID}
        ' Each test in this class that calls RunFunction or RunCustomersToWebsite first calls
        ' SetupCustomLists on the step.
        oStep.SetupCustomLists()
        ' The returned status is compared inside Assert.True, so a failure shows LogText's dump of
        ' the step's logged errors as its message.
        Assert.True(IxraVel.TransferStatus.Success = oStep.RunFunction(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel), LogText(oStep))
        ' The sub-account, sent as a contact, keeps its NetSuite id; the site's update_child_addresses, called last, gives it its primary account's address.
        Assert.NotEqual(0, CInt(NetsuiteOrderStepTests.RunSql("valralia_ns_customer_tests", dValues, "SELECT ns_contact_external_id FROM jos_users WHERE id = @user + 1")))
        Assert.Equal("2 Rose St", NetsuiteOrderStepTests.RunSql("valralia_ns_customer_tests", dValues, "SELECT address_1 FROM jos_virtuemart_userinfos WHERE virtuemart_user_id = @user + 1"))

        ' Read back from NetSuite by the external id the step gives it, and its id kept on the website user.
        Dim oCustomer As Customer = New NetsuiteTables.NetsuiteCustomer With {._NetSuiteConnection = ns}.getCustomer(New RecordRef With {.externalId = "W" & Right("0000000" & iID, 7), .type = RecordType.customer, .typeSpecified = True})
        ' The customer is fetched by external id: "W" plus the id left-padded to seven digits.
        ' Because the ids always have seven digits, 2345678 gives W2345678 and the padding adds
        ' nothing.
        Assert.Equal("Ng Supplies", oCustomer.companyName)
        ' A first name longer than 32 characters is cut to 29 and "...", the last name kept.
        Assert.Equal("Kimberley-Anne Josephine Marg... Ng", oCustomer.firstName & " " & oCustomer.lastName)
        ' Single throws unless the customer has exactly one address, so this also checks that only
        ' the billing row was sent for the primary account.
        Assert.Equal("2 Rose St", oCustomer.addressbookList.addressbook.Single.addressbookAddress.addr1)
        ' The site stores NetSuite's internal id, not the external id, in ns_cust_external_id.
        ' ToString turns the value read back into a string for comparison.
        Assert.Equal(oCustomer.internalId, NetsuiteOrderStepTests.RunSql("valralia_ns_customer_tests", dValues, "SELECT ns_cust_external_id FROM jos_users WHERE id = @user").ToString)
        ' In the same way, the NetSuite internal id of the address is stored on the billing
        ' userinfo row.
        Assert.Equal(oCustomer.addressbookList.addressbook.Single.internalId, NetsuiteOrderStepTests.RunSql("valralia_ns_customer_tests", dValues, "SELECT ns_cust_address_external_id FROM jos_virtuemart_userinfos WHERE virtuemart_user_id = @user").ToString)
    End Sub

    ''' <summary>
    ''' The test runs twice. The empty prefix makes the industry value a bare number, such as
    ''' "2345678", and "Florists" makes it text, such as "Florists2345678".
    ''' </summary>
    <Theory, InlineData(""), InlineData("Florists")>
    Public Sub NewIndustryKeepsTheIdOfTheCategoryAddedInNetsuite(sText As String)
        Dim iID As Integer = New Random().Next(2000000, 2900000)
        Dim oShop = NewProfileAndShop(iID, "valralia_ns_customer_tests", {{"General", "id_header", "W"}})
        ' Points the options' industry field at the userfield id inserted next, so
        ' TransferIndustries reads that row.
        Valralia.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetCustomerOpt.industry_id = iID
        ' An industry of the website's industry field (a number or a text) that NetSuite has no customer category for yet.
        Dim dValues As New Dictionary(Of String, Object) From {{"@field", iID}, {"@value", sText & iID}}
        ' external_id starts as '0'. The test later reads this column to check that the step
        ' replaced it with NetSuite's category id.
        NetsuiteOrderStepTests.RunSql("valralia_ns_customer_tests", dValues,
            "INSERT INTO jos_virtuemart_userfield_values (virtuemart_userfield_id, fieldtitle, fieldvalue, external_id) VALUES (@field, 'Florists', @value, '0')")

        Dim ns = ConnectNetsuite()
        ' Another category, made in NetSuite without an external id.
        ns.RunAdd(New CustomerCategory With {.name = "Retail " & iID, .isInactive = False, .isInactiveSpecified = True})
        Dim oStep As New Valralia.clsVM_to_NS_TransferCustomers With {.NETSUITE_CONNECTION = ns, .MYSQLDB = oShop, .JOOMLA_TABLE_HEADER = "jos_", .PROFILE_ID = iID}
        ' TransferIndustries is called on its own, without SetupCustomLists or RunFunction, and
        ' its result is compared with TransferStatus.Successful.
        Assert.True(IxraVel.TransferStatus.Successful = oStep.TransferIndustries(New RalleBex.ProgressWindow), LogText(oStep))
        ' Single throws if no category, or more than one, has the industry value as its external
        ' id. The Retail category added above has no external id, so it cannot match.
        Dim sCategoryId = New NetsuiteTables.NetsuiteCustomerCategory With {._NetSuiteConnection = ns}.getCustomerCategories(New CustomerCategorySearchBasic).Single(Function(c) c.externalId = sText & iID).internalId
        ' The category's internal id must now stand where '0' was inserted.
        Assert.Equal(sCategoryId, NetsuiteOrderStepTests.RunSql("valralia_ns_customer_tests", dValues, "SELECT external_id FROM jos_virtuemart_userfield_values WHERE virtuemart_userfield_id = @field").ToString)
    End Sub

    ''' <summary>
    ''' Runs the stock step end to end. An item whose NetSuite count was raised by 7 gives the
    ''' site's product a stock of 7.
    ''' </summary>
    <Fact>
    Public Sub NetsuiteStockBecomesTheProductsStock()
        Dim iID As Integer = New Random().Next(2000000, 2900000)
        ' The SKU links the site's product_sku to NetSuite's itemId, and the saved search below
        ' matches on that itemId.
        Dim sSku As String = "NSSTOCK-" & iID
        ' The inventory, non-inventory and kit searches get ids iID, iID + 1 and iID + 2, so each
        ' one points at its own saved search. The ETA search id is 0, so no ETA search is chosen.
        Dim oShop = NewProfileAndShop(iID, "valralia_ns_stock_tests", {{"Items", "inventory_saved_search_id", iID}, {"Items", "non_inventory_saved_search_id", iID + 1},
                                                                       {"Items", "kit_saved_search_id", iID + 2}, {"Items", "stock_inbound_shipment_eta_search_id", 0}})
        ' The product starts with 0 in stock, and its external_id is set to iID.
        NetsuiteOrderStepTests.RunSql("valralia_ns_stock_tests", New Dictionary(Of String, Object) From {{"@sku", sSku}, {"@id", iID}},
               "INSERT INTO jos_virtuemart_products (product_sku, product_in_stock, published, product_parent_id, external_id) VALUES (@sku, 0, 1, 0, @id)")

        ' The item in NetSuite, its stock brought in by an inventory adjustment; the saved searches the options name.
        Dim ns = ConnectNetsuite()
        ' RunAdd's baseRef is cast to RecordRef to get the new item's internal id, which the
        ' adjustment needs to name the item.
        Dim sItemId = CType(ns.RunAdd(New InventoryItem With {.itemId = sSku, .displayName = "Stock " & sSku}).baseRef, RecordRef).internalId
        ' The quantity comes from the adjustment, not the item record: 7 added at location 1
        ' against account 1. Asserting isSuccess makes a failed setup stop here instead of showing
        ' up later as a wrong count.
        Assert.True(ns.RunAdd(New InventoryAdjustment With {.memo = "Count " & sSku, .account = New RecordRef With {.internalId = "1"}, .inventoryList = New InventoryAdjustmentInventoryList With {
            .inventory = {New InventoryAdjustmentInventory With {.item = New RecordRef With {.internalId = sItemId}, .location = New RecordRef With {.internalId = "1"}, .adjustQtyBy = 7, .adjustQtyBySpecified = True}}}}).status.isSuccess)
        ' Only the first search matches an item that exists. The -NONINV and -KIT searches match
        ' item ids that are never created, so they return nothing.
        AddSavedSearches(<savedSearch internalId=<%= iID %> searchType="item" name="Website stock"><itemId operator="is"><searchValue><%= sSku %></searchValue></itemId></savedSearch>,
                         <savedSearch internalId=<%= iID + 1 %> searchType="item" name="Website non-stock items"><itemId operator="is"><searchValue><%= sSku %>-NONINV</searchValue></itemId></savedSearch>,
                         <savedSearch internalId=<%= iID + 2 %> searchType="item" name="Website kits"><itemId operator="is"><searchValue><%= sSku %>-KIT</searchValue></itemId></savedSearch>)

        Dim oStep As New Valralia.clsVM_to_NS_TransferStock With {.NETSUITE_CONNECTION = ns, .MYSQLDB = oShop, .JOOMLA_TABLE_HEADER = "jos_", .PROFILE_ID = iID}
        oStep.SetupCustomLists()
        Dim txResult = oStep.RunFunction(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel)
        Assert.True(IxraVel.TransferStatus.Success = txResult, LogText(oStep))
        ' The product was inserted with 0, so reading 7 proves the step wrote NetSuite's count.
        Assert.Equal(7, CInt(NetsuiteOrderStepTests.RunSql("valralia_ns_stock_tests", New Dictionary(Of String, Object) From {{"@sku", sSku}}, "SELECT product_in_stock FROM jos_virtuemart_products WHERE product_sku = @sku")))
    End Sub

    ''' <summary>
    ''' A saved search id that does not exist must put NetSuite's status code and message into the
    ''' step's log.
    ''' </summary>
    <Fact>
    Public Sub UnknownStockSavedSearchLogsNetsuitesCodeAndMessage()
        Dim iID As Integer = New Random().Next(2000000, 2900000)
        ' No saved search with this id is ever added, and the inventory and non-inventory searches
        ' share the id. A kit id of 0 leaves kits out.
        Dim oShop = NewProfileAndShop(iID, "valralia_ns_stock_tests", {{"Items", "inventory_saved_search_id", iID}, {"Items", "non_inventory_saved_search_id", iID}, {"Items", "kit_saved_search_id", 0}})
        Dim oStep As New Valralia.clsVM_to_NS_TransferStock With {.NETSUITE_CONNECTION = ConnectNetsuite(), .MYSQLDB = oShop, .JOOMLA_TABLE_HEADER = "jos_", .PROFILE_ID = iID}
        oStep.SetupCustomLists()
        ' The returned status is not checked; the test only looks at the log.
        oStep.RunFunction(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel)
        ' The expected text is the step's own message prefix, then the status code as CStr renders
        ' it, then NetSuite's message naming the missing id.
        Assert.Contains("Unable to retreive stock levels, " & CStr(StatusDetailCodeType.INVALID_SAVED_SRCH) & " The saved search " & iID & " does not exist.", LogText(oStep))
    End Sub

    ''' <summary>
    ''' A kit search id of 0 must not fail the step, and the stock of 4 must still arrive.
    ''' </summary>
    <Fact>
    Public Sub NetsuiteStockWithoutAKitSearchIsASuccess()
        Dim iID As Integer = New Random().Next(2000000, 2900000)
        ' A SKU prefix of its own keeps this test's NetSuite items apart from those of the other
        ' stock tests, which use the same service.
        Dim sSku As String = "NSNOKIT-" & iID
        ' No kit saved search chosen in the options: the shop sells no kits.
        Dim oShop = NewProfileAndShop(iID, "valralia_ns_stock_tests", {{"Items", "inventory_saved_search_id", iID}, {"Items", "non_inventory_saved_search_id", iID + 1},
                                                                       {"Items", "kit_saved_search_id", 0}, {"Items", "stock_inbound_shipment_eta_search_id", 0}})
        NetsuiteOrderStepTests.RunSql("valralia_ns_stock_tests", New Dictionary(Of String, Object) From {{"@sku", sSku}, {"@id", iID}},
               "INSERT INTO jos_virtuemart_products (product_sku, product_in_stock, published, product_parent_id, external_id) VALUES (@sku, 0, 1, 0, @id)")

        Dim ns = ConnectNetsuite()
        Dim sItemId = CType(ns.RunAdd(New InventoryItem With {.itemId = sSku, .displayName = "Stock " & sSku}).baseRef, RecordRef).internalId
        Assert.True(ns.RunAdd(New InventoryAdjustment With {.memo = "Count " & sSku, .account = New RecordRef With {.internalId = "1"}, .inventoryList = New InventoryAdjustmentInventoryList With {
            .inventory = {New InventoryAdjustmentInventory With {.item = New RecordRef With {.internalId = sItemId}, .location = New RecordRef With {.internalId = "1"}, .adjustQtyBy = 4, .adjustQtyBySpecified = True}}}}).status.isSuccess)
        ' Only two searches are added, matching the kit id of 0 in the options.
        AddSavedSearches(<savedSearch internalId=<%= iID %> searchType="item" name="Website stock"><itemId operator="is"><searchValue><%= sSku %></searchValue></itemId></savedSearch>,
                         <savedSearch internalId=<%= iID + 1 %> searchType="item" name="Website non-stock items"><itemId operator="is"><searchValue><%= sSku %>-NONINV</searchValue></itemId></savedSearch>)

        Dim oStep As New Valralia.clsVM_to_NS_TransferStock With {.NETSUITE_CONNECTION = ns, .MYSQLDB = oShop, .JOOMLA_TABLE_HEADER = "jos_", .PROFILE_ID = iID}
        oStep.SetupCustomLists()
        Dim txResult = oStep.RunFunction(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel)
        Assert.True(IxraVel.TransferStatus.Success = txResult, LogText(oStep))
        ' 4 comes from the adjustment; the product was inserted with 0.
        Assert.Equal(4, CInt(NetsuiteOrderStepTests.RunSql("valralia_ns_stock_tests", New Dictionary(Of String, Object) From {{"@sku", sSku}}, "SELECT product_in_stock FROM jos_virtuemart_products WHERE product_sku = @sku")))
    End Sub

    ''' <summary>A VirtueMart site made afresh in sDatabase as a NetSuite profile pairs it (stubs/mariadb/virtuemart.sql, virtuemart_netsuite.sql).</summary>
    Friend Shared Sub NewNetsuiteSite(sDatabase As String)
        ' The database is dropped before it is created, so each test gets the schema fresh,
        ' whatever an earlier run left behind.
        NetsuiteOrderStepTests.RunSql("", Nothing, "DROP DATABASE IF EXISTS " & sDatabase, "CREATE DATABASE " & sDatabase)
        ' virtuemart.sql runs first, then virtuemart_netsuite.sql is applied on top of it.
        For Each sSchema In {"virtuemart.sql", "virtuemart_netsuite.sql"}
            ' Each schema file is read whole and run as one script against the new database.
            NetsuiteOrderStepTests.RunSql(sDatabase, Nothing, IO.File.ReadAllText(IO.Path.Combine(RepoDir(), "stubs/mariadb", sSchema)))
        Next
    End Sub

    ''' <summary>A NetSuite profile on a VirtueMart site made afresh in sDatabase; aOptions are {NetSuite section, name, value}; with bFtp, the shop's FTP host for images.</summary>
    Friend Shared Function NewProfileAndShop(iID As Integer, sDatabase As String, aOptions As Object(,), Optional bFtp As Boolean = False) As clsMYSQL_NET
        NewNetsuiteSite(sDatabase)

        ' Sets the same profile globals that NewProfile in MainWindowTests sets, plus the transfer
        ' library's PROFILE, so code on both sides reads this profile's keys.
        Valralia.PROFILE_ID = iID
        Valralia.sProfile = "Profiles\Profile" & iID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"
        RalleBex.ModTransfer.PROFILE = Valralia.sProfile
        Valralia.clCommon.SetRegValue({Valralia.sProfile}, "version", "4.1")
        ' The accounting product is stored as the enum's integer value.
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting"}, "accounting_product", CInt(GEAccountingSystem.AccountingSystemType.Netsuite))
        ' Each connection key gets "TST" followed by its own name; for example, account_id is set
        ' to "TSTaccount_id".
        For Each sKey In {"account_id", "auth_consumer_key", "auth_consumer_secret", "auth_token_id", "auth_token_secret"}
            Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Netsuite", "Connection"}, sKey, "TST" & sKey)
        Next
        ' GetUpperBound(0) is the index of the last row. With the single row {{"General",
        ' "id_header", "W"}}, i takes only the value 0 and writes "W" to
        ' Accounting\Netsuite\General\id_header.
        For i = 0 To aOptions.GetUpperBound(0)
            Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Netsuite", CStr(aOptions(i, 0))}, CStr(aOptions(i, 1)), aOptions(i, 2))
        Next
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "ShoppingCart"}, "cart_type", CInt(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart))
        ' The site connection points at the database just built. The password is not written to
        ' the registry here; it is set on the options object below.
        For Each kv In New Dictionary(Of String, String) From {{"server", "127.0.0.1"}, {"port", "3306"}, {"database", sDatabase}, {"username", "backend"}, {"table_prefix", "jos_"}}
            Valralia.clCommon.SetRegValue({Valralia.sProfile, "ShoppingCart", "Virtuemart", "Connection"}, kv.Key, kv.Value)
        Next
        ' FTP settings are written only when a test asks for them with bFtp; otherwise the FTP key
        ' is not touched.
        If bFtp Then
            For Each kv In New Dictionary(Of String, Object) From {{"ftp_host", "127.0.0.1"}, {"ftp_port", "2121"}, {"ftp_username", "backend"}, {"use_passive", True}}
                Valralia.clCommon.SetRegValue({Valralia.sProfile, "ShoppingCart", "Virtuemart", "FTP"}, kv.Key, kv.Value)
            Next
        End If
        ' The options are built only after all the registry writes, so they include them.
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(iID)
        ' The passwords as the options form would have saved them.
        Valralia.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.password = "backend"
        ' Like the site password, the FTP password is set directly on the options object.
        If bFtp Then Valralia.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.FTP.ftp_password = "backend"

        Dim oShop As New clsMYSQL_NET
        ' _getDB takes the connection parameters from the options, including the password set
        ' above. A failed connect fails the test at this point.
        Assert.True(oShop.NewConnect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Virtuemart._getDB))
        ' Made the shared MySQL connection, as the run's version check of the site (DBVersionControl) makes it.
        Call New RalleBex.Common.clsMYSQLNetConnection().BindDB(oShop)
        ' The caller passes this connection to the steps as MYSQLDB.
        Return oShop
    End Function

    ''' <summary>
    ''' Connects to the NetSuite web service on the local machine, on the port in HOSTSTANDIN_PORT
    ''' or else 8085, with the current profile's connection options. VALRALIA_OPTIONS must already
    ''' be set, so NewProfileAndShop has to run first.
    ''' </summary>
    Friend Shared Function ConnectNetsuite() As RalleBex.clsUSNetsuiteService
        Dim oNetsuite As New clsNetSuite With {._NetsuiteConnection = New RalleBex.clsUSNetsuiteService With {
            .Url = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("HOSTSTANDIN_PORT"), "8085") & "/services/NetSuitePort_2023_2",
            .NetsuiteConnectionOptions = Valralia.VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection}}
        ' NewConnect is called with Nothing and must succeed. The inner service object is returned
        ' because the steps and tests work with that object.
        Assert.True(oNetsuite.NewConnect(Nothing))
        Return oNetsuite._NetsuiteConnection
    End Function

    ''' <summary>Adds saved searches to the stand-in's netsuite-saved-searches.xml, keeping the others.</summary>
    Friend Shared Sub AddSavedSearches(ParamArray xAdded As XElement())
        ' The folder comes from HOSTSTANDIN_DATA when it is set, and otherwise from the
        ' repository's stubs/HostStandIn/data.
        Dim sSearches As String = IO.Path.Combine(If(Environment.GetEnvironmentVariable("HOSTSTANDIN_DATA"), IO.Path.Combine(RepoDir(), "stubs/HostStandIn/data")), "netsuite-saved-searches.xml")
        ' If the file does not exist yet, the list starts as an empty savedSearches root.
        Dim xSearches As XElement = If(IO.File.Exists(sSearches), XElement.Load(sSearches), <savedSearches/>)
        ' Add appends after the searches already there and keeps them, so the file grows across
        ' tests and runs, and search ids must differ between tests.
        xSearches.Add(xAdded)
        ' Save overwrites the file with the merged list.
        xSearches.Save(sSearches)
    End Sub

    ''' <summary>
    ''' Finds the repository root by climbing from the test's base folder until a folder contains
    ''' stubs/mariadb.
    ''' </summary>
    Friend Shared Function RepoDir() As String
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.Directory.Exists(IO.Path.Combine(sDir, "stubs/mariadb"))
            ' Removing a trailing "/" first makes GetDirectoryName return the parent folder
            ' instead of the same folder without its separator.
            sDir = IO.Path.GetDirectoryName(sDir.TrimEnd("/"c))
        Loop
        Return sDir
    End Function

    ''' <summary>
    ''' Turns the step's logged errors into text, one line per entry: function name, message,
    ''' explanation and inner exception.
    ''' </summary>
    Friend Shared Function LogText(oStep As IxraVel.clsUSTransfer) As String
        ' If LogEntries is null the result is an empty string. A missing InnerException adds
        ' nothing after the explanation.
        Return String.Join(vbLf, If(oStep.LogErrors.LogEntries, {}).Select(Function(e) e.FunctionName & ": " & e.Message & " " & e.Explanation & " " & e.InnerException?.ToString))
    End Function

    ''' <summary>
    ''' An item whose website sale is less than an hour old keeps the website's count, while the
    ''' next item in NetSuite's results still takes NetSuite's count.
    ''' </summary>
    <Fact>
    Public Sub StockOfAnItemSoldInTheLastHourWaitsWhenAnotherItemFollows()
        Dim iID As Integer = New Random().Next(2000000, 2900000)
        Dim sSku As String = "NSSOLD-" & iID
        Dim oShop = NewProfileAndShop(iID, "valralia_ns_stock_tests", {{"Items", "inventory_saved_search_id", iID}, {"Items", "non_inventory_saved_search_id", iID + 1},
                                                                       {"Items", "kit_saved_search_id", 0}, {"Items", "stock_inbound_shipment_eta_search_id", 0}})
        ' Item A sold a few minutes ago, leaving 3 on the website; item B follows it in NetSuite's list.
        NetsuiteOrderStepTests.RunSql("valralia_ns_stock_tests", New Dictionary(Of String, Object) From {{"@a", sSku & "-A"}, {"@b", sSku & "-B"}, {"@id", iID}},
               "INSERT INTO jos_virtuemart_products (product_sku, product_in_stock, published, product_parent_id, external_id) VALUES (@a, 3, 1, 0, @id), (@b, 0, 1, 0, @id + 1)",
               "INSERT INTO _last_product_sale (product_sku, products_available, last_sale_date) VALUES (@a, 3, UTC_TIMESTAMP())")

        ' NetSuite's counts (A 7, B 5) came before that sale was entered there.
        Dim ns = ConnectNetsuite()
        ' Creates both items and raises A by 7 and B by 5, each through its own inventory
        ' adjustment.
        For Each aItem In {(sSku & "-A", 7), (sSku & "-B", 5)}
            Dim sItemId = CType(ns.RunAdd(New InventoryItem With {.itemId = aItem.Item1, .displayName = "Stock " & aItem.Item1}).baseRef, RecordRef).internalId
            Assert.True(ns.RunAdd(New InventoryAdjustment With {.memo = "Count " & aItem.Item1, .account = New RecordRef With {.internalId = "1"}, .inventoryList = New InventoryAdjustmentInventoryList With {
                .inventory = {New InventoryAdjustmentInventory With {.item = New RecordRef With {.internalId = sItemId}, .location = New RecordRef With {.internalId = "1"}, .adjustQtyBy = aItem.Item2, .adjustQtyBySpecified = True}}}}).status.isSuccess)
        Next
        ' startsWith on the SKU followed by a dash lets one search return both A and B.
        AddSavedSearches(<savedSearch internalId=<%= iID %> searchType="item" name="Website stock"><itemId operator="startsWith"><searchValue><%= sSku %>-</searchValue></itemId></savedSearch>,
                         <savedSearch internalId=<%= iID + 1 %> searchType="item" name="Website non-stock items"><itemId operator="is"><searchValue><%= sSku %>-NONINV</searchValue></itemId></savedSearch>)

        Dim oStep As New Valralia.clsVM_to_NS_TransferStock With {.NETSUITE_CONNECTION = ns, .MYSQLDB = oShop, .JOOMLA_TABLE_HEADER = "jos_", .PROFILE_ID = iID}
        oStep.SetupCustomLists()
        Assert.True(IxraVel.TransferStatus.Success = oStep.RunFunction(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel), LogText(oStep))
        ' A keeps the website's count until the sale is an hour old; B takes NetSuite's.
        Dim dValues As New Dictionary(Of String, Object) From {{"@a", sSku & "-A"}, {"@b", sSku & "-B"}}
        ' A stays at 3 although NetSuite says 7, because _last_product_sale records a sale of A
        ' stamped with the current UTC time.
        Assert.Equal(3, CInt(NetsuiteOrderStepTests.RunSql("valralia_ns_stock_tests", dValues, "SELECT product_in_stock FROM jos_virtuemart_products WHERE product_sku = @a")))
        ' B has no recorded sale, so it takes NetSuite's 5.
        Assert.Equal(5, CInt(NetsuiteOrderStepTests.RunSql("valralia_ns_stock_tests", dValues, "SELECT product_in_stock FROM jos_virtuemart_products WHERE product_sku = @b")))
    End Sub

    ''' <summary>
    ''' setETAs writes dates only for the external ids it is given. The other products keep the
    ''' available dates they already have.
    ''' </summary>
    <Fact>
    Public Sub EtasOfSomeProductsKeepTheOtherProductsAvailableDates()
        Dim iID As Integer = New Random().Next(2000000, 2900000)
        ' Only the ETA search id is set. This test calls setETAs directly and never runs the step.
        Dim oShop = NewProfileAndShop(iID, "valralia_ns_stock_tests", {{"Items", "stock_inbound_shipment_eta_search_id", 0}})
        ' A product waiting on a shipment, and one whose available date the shop set itself.
        Dim dValues As New Dictionary(Of String, Object) From {{"@sku", "NSETA-" & iID}, {"@id", iID}}
        ' A starts with no available date and B with one already set; their external ids are iID
        ' and iID + 1.
        NetsuiteOrderStepTests.RunSql("valralia_ns_stock_tests", dValues,
               "INSERT INTO jos_virtuemart_products (product_sku, product_in_stock, published, product_parent_id, external_id, product_available_date) " &
               "VALUES (CONCAT(@sku, '-A'), 0, 1, 0, @id, NULL), (CONCAT(@sku, '-B'), 4, 1, 0, @id + 1, '2031-02-03')")

        ' The ETA step's write of the shipment's date for the waiting product alone.
        Assert.True(New Valralia.VM2_Product With {._ConnectedDatabase = oShop}.setETAs(New Dictionary(Of Integer, Date) From {{iID, #2031-05-06#}}))
        ' GROUP_CONCAT ordered by SKU lists -A first. A shows the date passed for iID, and B still
        ' shows the date it was inserted with.
        Assert.Equal("2031-05-06 2031-02-03", NetsuiteOrderStepTests.RunSql("valralia_ns_stock_tests", dValues,
               "SELECT GROUP_CONCAT(DATE_FORMAT(product_available_date, '%Y-%m-%d') ORDER BY product_sku SEPARATOR ' ') FROM jos_virtuemart_products WHERE product_sku LIKE CONCAT(@sku, '-%')"))
    End Sub

    ''' <summary>
    ''' An empty dictionary of ETAs must still make setETAs return True.
    ''' </summary>
    <Fact>
    Public Sub EtasForNoWaitingProductAreASuccess()
        Dim iID As Integer = New Random().Next(2000000, 2900000)
        Dim oShop = NewProfileAndShop(iID, "valralia_ns_stock_tests", {{"Items", "stock_inbound_shipment_eta_search_id", 0}})
        ' Shipments are due only for products still in stock, so no waiting product gets a date.
        Assert.True(New Valralia.VM2_Product With {._ConnectedDatabase = oShop}.setETAs(New Dictionary(Of Integer, Date)))
    End Sub

    ''' <summary>
    ''' A NetSuite delivery address whose custrecord_external_id names a website address id updates
    ''' that website row in place when customers go from NetSuite to the website.
    ''' </summary>
    <Fact>
    Public Sub NetsuiteShippingAddressUpdatesTheWebsiteAddressItsExternalIdNames()
        Dim iID As Integer = New Random().Next(2000000, 2900000)
        Dim oShop = NewProfileAndShop(iID, "valralia_ns_customer_tests", {{"Customers", "customer_saved_search_id", iID}, {"General", "id_header", "W"}})
        ' The industry is set to 0, so it is left unset, and the shopper group is set to 1.
        For Each aValue In {({"ShoppingCart", "Virtuemart", "Customers"}, "industry_id", 0), ({"ShoppingCart", "Virtuemart", "Customers"}, "shopper_group_id", 1)}
            Valralia.clCommon.SetRegValue({Valralia.sProfile}.Concat(aValue.Item1).ToArray, aValue.Item2, aValue.Item3)
        Next
        ' The options are built again so that the values just written apply.
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(iID)

        ' The NetSuite customer, its email changed there since; its delivery address carries the website address id (as the
        ' website-to-NetSuite step writes it in custrecord_external_id).
        Dim ns = ConnectNetsuite()
        ' This contact becomes the customer's primary website user through
        ' custentity_primary_website_user, and it carries the new email.
        Dim sContactId = CType(ns.RunAdd(New Contact With {.firstName = "Kim", .lastName = "Ng", .email = "new" & iID & "@example.com"}).baseRef, RecordRef).internalId
        ' The customer has two addresses: the default billing one, and a delivery address whose
        ' custrecord_external_id is iID + 1, the id of the website's ST row inserted below.
        Dim sCustomerId = CType(ns.RunAdd(New Customer With {.entityId = "WEBIMP-" & iID, .companyName = "Ng Supplies", .email = "new" & iID & "@example.com",
            .customFieldList = {New SelectCustomFieldRef With {.scriptId = "custentity_primary_website_user", .value = New ListOrRecordRef With {.internalId = sContactId}}},
            .addressbookList = New CustomerAddressbookList With {.addressbook = {
                New CustomerAddressbook With {.defaultBilling = True, .defaultBillingSpecified = True, .label = "Office", .addressbookAddress = New Address With {.addr1 = "2 Rose St", .city = "Perth"}},
                New CustomerAddressbook With {.defaultBilling = False, .defaultBillingSpecified = True, .label = "Depot", .addressbookAddress = New Address With {.addr1 = "5 New Rd", .city = "Perth",
                    .customFieldList = {New StringCustomFieldRef With {.scriptId = "custrecord_external_id", .value = CStr(iID + 1)}}}}}}}).baseRef, RecordRef).internalId
        ' The saved search matches this customer's entityId, so the step finds it.
        AddSavedSearches(<savedSearch internalId=<%= iID %> searchType="customer" name="Website customers"><entityId operator="is"><searchValue>WEBIMP-<%= iID %></searchValue></entityId></savedSearch>)

        ' The website user paired with that customer, its old email, its billing address and that delivery address.
        Dim dValues As New Dictionary(Of String, Object) From {{"@user", iID}, {"@email", "old" & iID & "@example.com"}, {"@ns", sCustomerId}}
        ' The user row holds the NetSuite customer's internal id in ns_cust_external_id, which
        ' pairs the two. The ST row's userinfo id is iID + 1, the value the NetSuite delivery
        ' address names.
        NetsuiteOrderStepTests.RunSql("valralia_ns_customer_tests", dValues,
            "INSERT INTO jos_users (id, name, username, email, block, ns_cust_external_id) VALUES (@user, 'Kim Ng', @email, @email, 0, @ns)",
            "INSERT INTO jos_virtuemart_userinfos (virtuemart_userinfo_id, virtuemart_user_id, address_type, address_1, city, primary_user_id) " &
            "VALUES (@user, @user, 'BT', '2 Rose St', 'Perth', 0), (@user + 1, @user, 'ST', '9 Old Rd', 'Perth', 0)")

        Dim oStep As New Valralia.clsVM_to_NS_TransferCustomers With {.NETSUITE_CONNECTION = ns, .MYSQLDB = oShop, .JOOMLA_TABLE_HEADER = "jos_", .PROFILE_ID = iID}
        oStep.SetupCustomLists()
        ' RunCustomersToWebsite is the NetSuite-to-website direction of the same step class.
        Assert.True(IxraVel.TransferStatus.Success = oStep.RunCustomersToWebsite(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel), LogText(oStep))
        ' The ST row keeps its id and takes NetSuite's street. If a second ST row had been added,
        ' GROUP_CONCAT would join two entries and the comparison would fail.
        Assert.Equal((iID + 1) & " 5 New Rd", NetsuiteOrderStepTests.RunSql("valralia_ns_customer_tests", dValues,
            "SELECT GROUP_CONCAT(virtuemart_userinfo_id, ' ', address_1) FROM jos_virtuemart_userinfos WHERE virtuemart_user_id = @user AND address_type = 'ST'"))
    End Sub

End Class
