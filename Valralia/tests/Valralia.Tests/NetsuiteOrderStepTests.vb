Imports MySql.Data.MySqlClient
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Tables
Imports RalleBex.Tables.NetsuiteTables

''' <summary>
''' The VirtueMart-to-NetSuite order step on a site database of its own (local MariaDB, schema
''' stubs/mariadb/virtuemart.sql and virtuemart_netsuite.sql) and the NetSuite stand-in (stubs/HostStandIn on 127.0.0.1:8085).
''' </summary>
Public Class NetsuiteOrderStepTests
    ''' <summary>
    ''' Both tests in this class hand this database name to NewNetsuiteSite and RunSql, so they work
    ''' on one schema. Random order and user ids keep each run's rows and NetSuite records apart.
    ''' </summary>
    Private Const DATABASE As String = "valralia_ns_order_tests"

    <Fact>
    Public Sub WebsiteOrderBecomesANetsuiteSalesOrder()
        Dim oRandom As New Random
        ' Random.Next returns a value from 1000000 up to 9999998, so both ids are always seven
        ' digits. The same number drives the order number and the SKU. For example, 4821937 gives
        ' order W4821937 and SKU VMNS-4821937.
        Dim iOrder As Integer = oRandom.Next(1000000, 9999999), iUser As Integer = oRandom.Next(1000000, 9999999)
        ' The order number's "W" matches the id_header option written below. The customer card
        ' added later gets externalId "W" & iUser, and the test expects the step to resolve the
        ' order's user to that card.
        Dim sOrderNumber As String = "W" & iOrder, sSku As String = "VMNS-" & iOrder

        ' A NetSuite profile with a VirtueMart shop, as the option forms store it.
        Valralia.PROFILE_ID = oRandom.Next(1000, 1000000)
        ' sProfile ends in a backslash, so each subkey below is appended directly, as in
        ' "Profiles\Profile5123\Accounting".
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"
        ' This cart key is built from PROFILE_ID rather than sProfile, which gives the same prefix
        ' without the trailing backslash.
        Dim sCart As String = "Profiles\Profile" & Valralia.PROFILE_ID & "\ShoppingCart\Virtuemart"
        ' Each triple is a key path, a value name and a value. All of them must be in the registry
        ' before clsValraliaOptions is built from this profile. With invoice_numbers "C", the
        ' order is later found in NetSuite by an externalId equal to the website order number.
        For Each aValue As Object() In {
                New Object() {Valralia.sProfile, "version", "4.1"},
                New Object() {Valralia.sProfile & "Accounting", "accounting_product", CInt(GenericEntites.GEAccountingSystem.AccountingSystemType.Netsuite)},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\General", "id_header", "W"},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\General", "ns_department", 1},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\General", "ns_class", 1},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "invoice_numbers", "C"},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "cash_customer", 0},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "cash_customer_id", ""},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "atl_field", ""},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "delivery_instructions_field", ""},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "sale_comment_field", ""},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "incoming_saved_search_id", 921001},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "outgoing_saved_search_id", 921002},
                New Object() {Valralia.sProfile & "Transfers", "country_on_invoice", "NON-LOCAL"},
                New Object() {Valralia.sProfile & "Transfers", "vendor_country", "Australia"},
                New Object() {"Profiles\Profile" & Valralia.PROFILE_ID & "\ShoppingCart", "cart_type", CInt(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart)},
                New Object() {sCart & "\Connection", "table_prefix", "jos_"},
                New Object() {sCart & "\Sales", "order_status", "C"},
                New Object() {sCart & "\Sales", "transferred_status", "S"},
                New Object() {sCart & "\Sales", "po_field", ""}}
            ' SetRegValue takes the key path as a one-element array.
            Valralia.clCommon.SetRegValue({CStr(aValue(0))}, CStr(aValue(1)), aValue(2))
        Next
        ' The options are built only after every value above is written, so they read this
        ' profile. The NetSuite connection options used further down come from this object.
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(Valralia.PROFILE_ID)

        ' The saved searches the profile names: sales orders NetSuite holds, and those changed in NetSuite.
        Dim sData As String = If(Environment.GetEnvironmentVariable("HOSTSTANDIN_DATA"),
                                 IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "HostStandIn", "data"))
        ' HOSTSTANDIN_DATA overrides the data folder. Otherwise the path climbs five levels from
        ' the test's output folder to the repository's stubs\HostStandIn\data.
        Dim sSearches As String = IO.Path.Combine(sData, "netsuite-saved-searches.xml")
        ' If the file does not exist yet, the searches start from an empty savedSearches root.
        Dim xSearches As XElement = If(IO.File.Exists(sSearches), XElement.Load(sSearches), <savedSearches/>)
        ' Any earlier entries with these two ids are detached first. Repeated runs therefore leave
        ' one copy of each rather than duplicates.
        xSearches.Elements.Where(Function(s) s.@internalId = "921001" OrElse s.@internalId = "921002").Remove()
        ' 921001 lists every sales order. 921002 lists only sales orders whose custbody_modified
        ' is true. These are the incoming and outgoing search ids set in the profile.
        xSearches.Add(<savedSearch internalId="921001" searchType="transaction" name="Website orders"><type operator="anyOf"><searchValue>_salesOrder</searchValue></type></savedSearch>,
                      <savedSearch internalId="921002" searchType="transaction" name="Orders changed in NetSuite"><type operator="anyOf"><searchValue>_salesOrder</searchValue></type>
                          <customFieldList><customField scriptId="custbody_modified"><searchValue>true</searchValue></customField></customFieldList></savedSearch>)
        ' The file is saved before the step runs, so its saved searches are in place when the step
        ' queries them.
        xSearches.Save(sSearches)

        ' The site: made afresh as a NetSuite profile pairs it, then one order placed.
        NetsuiteCustomerStockStepTests.NewNetsuiteSite(DATABASE)
        ' This is the step's own shop connection. RunSql opens a separate connection for each
        ' call.
        Dim oShop As New clsMYSQL_NET
        Assert.True(oShop.NewConnect(New RalleBex.GEMysqlParams With {.Server = "127.0.0.1", .Port = "3306", .Database = DATABASE, .Username = "backend", .Password = "backend"}))
        ' RunSql adds every entry to every statement, so one dictionary serves all three inserts
        ' and the later selects.
        Dim dValues As New Dictionary(Of String, Object) From {{"@order", iOrder}, {"@user", iUser}, {"@number", sOrderNumber}, {"@sku", sSku}}
        ' Two units at 10 before tax give the subtotal of 20; 2 of tax makes the total 22. Status
        ' 'C' matches the cart's order_status option, while the transferred status is 'S'.
        RunSql(DATABASE, dValues,
            "INSERT INTO jos_virtuemart_orders (virtuemart_order_id, virtuemart_user_id, order_number, order_total, order_billTaxAmount, order_subtotal, order_shipment, order_shipment_tax, coupon_discount, order_status, created_on) VALUES (@order, @user, @number, 22, 2, 20, 0, 0, 0, 'C', '2026-03-04 05:06:07')",
            "INSERT INTO jos_virtuemart_order_items (virtuemart_order_id, order_item_sku, order_item_name, product_quantity, product_discountedPriceWithoutTax, product_priceWithoutTax, product_tax, product_item_price, product_final_price, order_status, product_attribute) VALUES (@order, @sku, 'Widget', 2, 10, 10, 1, 10, 11, 'C', '')",
            "INSERT INTO jos_virtuemart_order_userinfos (virtuemart_order_id, virtuemart_user_id, address_type, first_name, last_name, email, address_1, city, zip) VALUES (@order, @user, 'BT', 'Ann', 'Lee', 'ann@example.com', '1 Hay St', 'Perth', '6000')")

        ' NetSuite as the run connects it, holding the item and the customer card the order refers to.
        Dim oNetsuite As New clsNetSuite With {._NetsuiteConnection = New RalleBex.clsUSNetsuiteService With {
            .Url = "http://127.0.0.1:8085/netsuite.com/services/NetSuitePort_2023_2",
            .NetsuiteConnectionOptions = Valralia.VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection}}
        ' NewConnect is given Nothing because the URL and options were set on the connection
        ' above.
        Assert.True(oNetsuite.NewConnect(Nothing))
        ' The global accounting system is pointed at this same connection, as a run sets it,
        ' before any NetSuite record is added.
        Valralia.ConnectedAccountingSystem = New GenericEntites.Netsuite.NetsuiteAccountingSystem With {._ConnectedDatabase = oNetsuite}
        Dim ns = oNetsuite._NetsuiteConnection
        ' RunAdd returns a WriteResponse. Its baseRef is cast to RecordRef to get the internal id
        ' NetSuite assigned. The itemId equals the order line's SKU.
        Dim sItemId = CType(ns.RunAdd(New InventoryItem With {.itemId = sSku, .displayName = "Widget"}).baseRef, RecordRef).internalId
        Dim sCustomerId = CType(ns.RunAdd(New Customer With {.externalId = "W" & iUser, .companyName = "Lee Trading"}).baseRef, RecordRef).internalId

        ' The step, handed what the run hands every step.
        Dim oStep As New Valralia.clsVM_to_NS_TransferOrders With {.NETSUITE_CONNECTION = ns, .MYSQLDB = oShop, .JOOMLA_TABLE_HEADER = "jos_", .PROFILE_ID = Valralia.PROFILE_ID}
        ' SetupCustomLists is called before RunFunction here and in every other test of these
        ' steps.
        oStep.SetupCustomLists()
        Using pw As New RalleBex.ProgressWindow
            Dim trResult = oStep.RunFunction(pw, New ProgressBar, New ToolStripStatusLabel)
            ' The failure message joins every log entry's function, message, explanation and inner
            ' exception. If(…, {}) keeps the join working when LogEntries is Nothing.
            Assert.True(trResult <> IxraVel.TransferStatus.FAILED, String.Join(vbLf, If(oStep.LogErrors.LogEntries, {}).Select(Function(e) e.FunctionName & ": " & e.Message & " " & e.Explanation & " " & e.InnerException?.ToString)))
            ' Exactly one order is expected to count as succeeded in the progress window.
            Assert.Equal(1, pw.Succeeded)
        End Using

        ' Read back from NetSuite, and the NetSuite id kept on the website order.
        Dim oOrder As SalesOrder = New NetsuiteSale With {._NetSuiteConnection = ns}.getOrder(New TransactionSearchBasic With {
            .externalId = New SearchMultiSelectField With {.searchValue = {New RecordRef With {.externalId = sOrderNumber}}, .operator = SearchMultiSelectFieldOperator.anyOf, .operatorSpecified = True}})
        ' The entity must be the card whose externalId was built from the website user id.
        Assert.Equal(sCustomerId, oOrder.entity.internalId)
        Assert.Equal(sItemId, oOrder.itemList.item.Single.item.internalId)
        Assert.Equal(2, oOrder.itemList.item.Single.quantity)
        ' The amount is 20, which is 2 units × the pre-tax price of 10, not the final price of 11.
        Assert.Equal(20, oOrder.itemList.item.Single.amount)
        ' The step writes NetSuite's internal id back into the order's external_id column.
        ' ToString is needed because ExecuteScalar returns an Object.
        Assert.Equal(oOrder.internalId, RunSql(DATABASE, dValues, "SELECT external_id FROM jos_virtuemart_orders WHERE virtuemart_order_id = @order").ToString)

        ' The next run finds the order in NetSuite's saved search and sets it to the transferred status.
        oStep.RunFunction(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel)
        ' On the second run, saved search 921001 returns this sales order. The shop order then
        ' moves from 'C' to the transferred status 'S'.
        Assert.Equal("S", RunSql(DATABASE, dValues, "SELECT order_status FROM jos_virtuemart_orders WHERE virtuemart_order_id = @order"))
    End Sub

    ''' <summary>Runs each statement with the given parameter values; returns the last one's first value.</summary>
    Friend Shared Function RunSql(sDatabase As String, dValues As Dictionary(Of String, Object), ParamArray aSQL() As String) As Object
        ' If no statement is given, the loop never runs and Nothing is returned.
        Dim oResult As Object = Nothing
        ' One connection serves every statement of a call. A later SELECT LAST_INSERT_ID()
        ' therefore sees an earlier insert, as the pricing tests rely on.
        Using oConnection As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;Database=" & sDatabase & ";")
            oConnection.Open()
            For Each sSQL As String In aSQL
                Using oCommand As New MySqlCommand(sSQL, oConnection)
                    ' A Nothing dictionary is treated as empty, so the statements run without
                    ' parameters.
                    For Each kValue In If(dValues, New Dictionary(Of String, Object))
                        oCommand.Parameters.AddWithValue(kValue.Key, kValue.Value)
                    Next
                    ' Each statement overwrites the result, so only the last one's first column of
                    ' its first row is returned. An INSERT yields no row.
                    oResult = oCommand.ExecuteScalar()
                End Using
            Next
        End Using
        Return oResult
    End Function

    ''' <summary>
    ''' This test uses the same shop and saved-search setup as the test above but with
    ''' invoice_numbers "S". It checks where the order number lands and which NetSuite id the shop
    ''' keeps.
    ''' </summary>
    <Fact>
    Public Sub WebsiteOrderNumberedByTheShopKeepsItsNetsuiteId()
        Dim oRandom As New Random
        ' These are seven-digit random ids, as in the first test.
        Dim iOrder As Integer = oRandom.Next(1000000, 9999999), iUser As Integer = oRandom.Next(1000000, 9999999)
        ' The SKU prefix differs from the first test's, so items added to the shared NetSuite
        ' service do not collide.
        Dim sOrderNumber As String = "W" & iOrder, sSku As String = "VMNSS-" & iOrder

        ' A NetSuite profile whose invoice numbers are not the shop's own ("S"): the order number goes to otherRefNum, no external id.
        Valralia.PROFILE_ID = oRandom.Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"
        Dim sCart As String = "Profiles\Profile" & Valralia.PROFILE_ID & "\ShoppingCart\Virtuemart"
        For Each aValue As Object() In {
                New Object() {Valralia.sProfile, "version", "4.1"},
                New Object() {Valralia.sProfile & "Accounting", "accounting_product", CInt(GenericEntites.GEAccountingSystem.AccountingSystemType.Netsuite)},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\General", "id_header", "W"},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\General", "ns_department", 1},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\General", "ns_class", 1},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "invoice_numbers", "S"},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "cash_customer", 0},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "cash_customer_id", ""},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "atl_field", ""},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "delivery_instructions_field", ""},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "sale_comment_field", ""},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "incoming_saved_search_id", 921001},
                New Object() {Valralia.sProfile & "Accounting\Netsuite\Sales", "outgoing_saved_search_id", 921002},
                New Object() {Valralia.sProfile & "Transfers", "country_on_invoice", "NON-LOCAL"},
                New Object() {Valralia.sProfile & "Transfers", "vendor_country", "Australia"},
                New Object() {"Profiles\Profile" & Valralia.PROFILE_ID & "\ShoppingCart", "cart_type", CInt(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart)},
                New Object() {sCart & "\Connection", "table_prefix", "jos_"},
                New Object() {sCart & "\Sales", "order_status", "C"},
                New Object() {sCart & "\Sales", "transferred_status", "S"},
                New Object() {sCart & "\Sales", "po_field", ""}}
            ' Every value is written before the options object below reads the profile.
            Valralia.clCommon.SetRegValue({CStr(aValue(0))}, CStr(aValue(1)), aValue(2))
        Next
        ' The options are rebuilt for the new PROFILE_ID; otherwise the previous test's profile
        ' would still be loaded.
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(Valralia.PROFILE_ID)
        ' The saved searches named (sales orders NetSuite holds, and those changed in NetSuite), as the test above keeps them.
        Dim sSearches As String = IO.Path.Combine(If(Environment.GetEnvironmentVariable("HOSTSTANDIN_DATA"), IO.Path.Combine(NetsuiteCustomerStockStepTests.RepoDir(), "stubs/HostStandIn/data")), "netsuite-saved-searches.xml")
        ' Removing ids 921001 and 921002 before adding them keeps one copy of each, whichever test
        ' ran first.
        Dim xSearches As XElement = If(IO.File.Exists(sSearches), XElement.Load(sSearches), <savedSearches/>)
        xSearches.Elements.Where(Function(s) s.@internalId = "921001" OrElse s.@internalId = "921002").Remove()
        xSearches.Add(<savedSearch internalId="921001" searchType="transaction" name="Website orders"><type operator="anyOf"><searchValue>_salesOrder</searchValue></type></savedSearch>,
                      <savedSearch internalId="921002" searchType="transaction" name="Orders changed in NetSuite"><type operator="anyOf"><searchValue>_salesOrder</searchValue></type>
                          <customFieldList><customField scriptId="custbody_modified"><searchValue>true</searchValue></customField></customFieldList></savedSearch>)
        ' The searches are written to disk before the step asks NetSuite for them.
        xSearches.Save(sSearches)

        ' NewNetsuiteSite is called again, so this test starts on a newly made site database.
        NetsuiteCustomerStockStepTests.NewNetsuiteSite(DATABASE)
        Dim oShop As New clsMYSQL_NET
        Assert.True(oShop.NewConnect(New RalleBex.GEMysqlParams With {.Server = "127.0.0.1", .Port = "3306", .Database = DATABASE, .Username = "backend", .Password = "backend"}))
        Dim dValues As New Dictionary(Of String, Object) From {{"@order", iOrder}, {"@user", iUser}, {"@number", sOrderNumber}, {"@sku", sSku}}
        ' One unit at 10 before tax gives subtotal 10, tax 1 and total 11. Status 'C' is the
        ' status the profile transfers.
        RunSql(DATABASE, dValues,
            "INSERT INTO jos_virtuemart_orders (virtuemart_order_id, virtuemart_user_id, order_number, order_total, order_billTaxAmount, order_subtotal, order_shipment, order_shipment_tax, coupon_discount, order_status, created_on) VALUES (@order, @user, @number, 11, 1, 10, 0, 0, 0, 'C', '2026-03-04 05:06:07')",
            "INSERT INTO jos_virtuemart_order_items (virtuemart_order_id, order_item_sku, order_item_name, product_quantity, product_discountedPriceWithoutTax, product_priceWithoutTax, product_tax, product_item_price, product_final_price, order_status, product_attribute) VALUES (@order, @sku, 'Widget', 1, 10, 10, 1, 10, 11, 'C', '')",
            "INSERT INTO jos_virtuemart_order_userinfos (virtuemart_order_id, virtuemart_user_id, address_type, first_name, last_name, email, address_1, city, zip) VALUES (@order, @user, 'BT', 'Ann', 'Lee', 'ann@example.com', '1 Hay St', 'Perth', '6000')")

        ' ConnectNetsuite supplies the connected service, and the accounting system wraps the same
        ' instance.
        Dim ns = NetsuiteCustomerStockStepTests.ConnectNetsuite()
        Valralia.ConnectedAccountingSystem = New GenericEntites.Netsuite.NetsuiteAccountingSystem With {._ConnectedDatabase = New clsNetSuite With {._NetsuiteConnection = ns}}
        ' The add responses are not read, because this test checks only the order's otherRefNum.
        ns.RunAdd(New InventoryItem With {.itemId = sSku, .displayName = "Widget"})
        ns.RunAdd(New Customer With {.externalId = "W" & iUser, .companyName = "Lee Trading"})

        Dim oStep As New Valralia.clsVM_to_NS_TransferOrders With {.NETSUITE_CONNECTION = ns, .MYSQLDB = oShop, .JOOMLA_TABLE_HEADER = "jos_", .PROFILE_ID = Valralia.PROFILE_ID}
        oStep.SetupCustomLists()
        Using pw As New RalleBex.ProgressWindow
            oStep.RunFunction(pw, New ProgressBar, New ToolStripStatusLabel)
            ' On failure, LogText gives the step's log as the assertion message.
            Assert.True(1 = pw.Succeeded, NetsuiteCustomerStockStepTests.LogText(oStep))
        End Using

        ' The website order keeps the id of the NetSuite order that carries its number, so the next run updates it instead of adding it again.
        Dim sKept As String = RunSql(DATABASE, dValues, "SELECT external_id FROM jos_virtuemart_orders WHERE virtuemart_order_id = @order").ToString
        ' The order is looked up by the internal id the shop kept. With "S" numbering the order
        ' carries no externalId to search by.
        Dim oOrder As SalesOrder = New NetsuiteSale With {._NetSuiteConnection = ns}.getOrder(New TransactionSearchBasic With {
            .internalId = New SearchMultiSelectField With {.searchValue = {New RecordRef With {.internalId = sKept}}, .operator = SearchMultiSelectFieldOperator.anyOf, .operatorSpecified = True}})
        ' otherRefNum must hold the website order number, W followed by the random order id.
        Assert.Equal(sOrderNumber, oOrder.otherRefNum)
    End Sub

End Class
