Imports MySql.Data.MySqlClient
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' The sales step of a sync run from a SQL shop (its own MariaDB database made from stubs/mariadb/*.sql) into
''' MYOB AccountRight 19 (Classic: the ODBC stand-in over the MariaDB database MYOB), through RunTransfer.
''' </summary>
Public Class SqlShopSalesRunTests

    ' A command on a database of the local MariaDB (the shop's, or MYOB's under its ODBC stand-in).
    Friend Shared Function ShopCommand(sDatabase As String, sSQL As String, ParamArray values() As Object) As MySqlCommand
        Dim con As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;Database=" & sDatabase & "")
        con.Open()
        Dim cmd As New MySqlCommand(sSQL, con)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    ' A fresh shop database from its schema file in stubs/mariadb.
    Friend Shared Sub NewShopDatabase(sDatabase As String, sSchema As String)
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(sDir, "stubs/mariadb", sSchema))
            sDir = IO.Path.GetDirectoryName(sDir.TrimEnd("/"c))
        Loop
        ShopCommand("", "DROP DATABASE IF EXISTS " & sDatabase & "; CREATE DATABASE " & sDatabase).ExecuteNonQuery()
        ShopCommand(sDatabase, IO.File.ReadAllText(IO.Path.Combine(sDir, "stubs/mariadb", sSchema))).ExecuteNonQuery()
    End Sub

    ' A fresh shop database from its schema file; in MYOB, the item sold and a card for the shop's customer under the
    ' id the sales step looks for (the header and seven digits), without the sales imported for it on earlier runs.
    Friend Shared Sub NewShop(sDatabase As String, sSchema As String, iCustomer As Integer, sSku As String)
        NewShopDatabase(sDatabase, sSchema)
        ShopCommand("MYOB", "DELETE FROM Customers WHERE CardRecordID = @p0; DELETE FROM Import_Item_Sales WHERE CardRecordId = @p0;" &
                    "INSERT INTO Customers (CardRecordID, CardIdentification, Name, LastName, SalespersonID, ShippingMethodID, InvoiceDeliveryID) VALUES (@p0, @p1, 'Sale Buyer', 'Buyer', 0, 0, 'P');" &
                    "DELETE FROM Items WHERE ItemNumber = @p2; INSERT INTO Items (ItemID, ItemNumber, ItemName, IsInactive, ItemIsSold, ItemIsInventoried) VALUES (@p0, @p2, 'Sale jar', 'N', 'Y', 'Y')",
                    iCustomer, "W" & iCustomer, sSku).ExecuteNonQuery()
    End Sub

    ' The connection settings of a shop on a database of its own on the local MariaDB.
    Friend Shared Function ShopConnection(sDatabase As String, sPrefix As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {{"server", "127.0.0.1"}, {"port", "3306"}, {"database", sDatabase}, {"username", "backend"}, {"password", "backend"}, {"table_prefix", sPrefix}}
    End Function

    ' A new profile of MYOB Classic with the shop sCart (of type iCartType) and its connection settings. Returns the
    ' setter for the profile's other settings (a path under the profile, a name, a value).
    Friend Shared Function NewMYOBClassicProfile(iCartType As Integer, sCart As String, oConnection As Dictionary(Of String, String)) As Action(Of String, String, Object)
        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"
        Dim SetReg As Action(Of String, String, Object) = Sub(sPath As String, sKey As String, oValue As Object) Valralia.clCommon.SetRegValue((Valralia.sProfile & sPath).Split("\"c), sKey, oValue)
        SetReg("", "version", "4.1")
        SetReg("Accounting", "accounting_product", CInt(GEAccountingSystem.AccountingSystemType.MYOBClassic))
        For Each kv In New Dictionary(Of String, String) From {{"driver", "MYOB ODBC"}, {"data_file", "MYOB"}, {"username", "backend"}, {"password", "backend"}}
            SetReg("Accounting\MYOB19\Connection", kv.Key, kv.Value)
        Next
        SetReg("ShoppingCart", "cart_type", iCartType)
        For Each kv In oConnection
            SetReg("ShoppingCart\" & sCart & "\Connection", kv.Key, kv.Value)
        Next
        Return SetReg
    End Function

    ' The image each row of the run's step list ended with (ChangeStep: 2 done, 5 failed).
    Friend Shared StepImages As Integer()

    ' RunTransfer on the profile as the main window starts it (MYOB Classic connected, the cancel flag cleared), the
    ' run's message boxes and its warnings window closed as they open. Returns the warnings the run showed.
    Friend Shared Function RunTransferClosingDialogs() As String
        Valralia.ConnectedAccountingSystem = New MYOB19.MYOB19AccountingSystem
        Valralia.bolGlobalCancel = False

        Dim sWarnings As String = ""
        Using pw As New RalleBex.ProgressWindow, lsv As New ComponentOwl.BetterListView.BetterListView, tmrClose As New Timer With {.Interval = 200}, tmrDelay As New Timer
            AddHandler tmrClose.Tick, Sub()
                                          For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot pw AndAlso x.Modal).ToList
                                              If TypeOf f Is IxraVel.frmWarnings Then sWarnings &= DirectCast(f, IxraVel.frmWarnings).OutputErrors.OutputErrorsToString(99999)
                                              f.Close()
                                          Next
                                      End Sub
            tmrClose.Start()
            Valralia.RunTransfer(pw, New ProgressBar, lsv, New ToolStripStatusLabel, False, False, tmrDelay)
            StepImages = lsv.Items.Cast(Of ListViewItem).Select(Function(i) i.ImageIndex).ToArray
        End Using
        Return sWarnings
    End Function

    ' A profile for the shop with MYOB Classic and the sales step alone (or another step, such as enable_stock; the
    ' item categories are custom list 3), and what BeforeRun sets with the profile's setter; RunTransfer with its dialogs
    ' closed as they open. Returns the warnings the run showed.
    Friend Shared Function RunSales(iCartType As Integer, sCart As String, oConnection As Dictionary(Of String, String), sOrderStatus As String, sTransferredStatus As String, Optional sStep As String = "enable_sales", Optional BeforeRun As Action(Of Action(Of String, String, Object)) = Nothing) As String
        Dim SetReg = NewMYOBClassicProfile(iCartType, sCart, oConnection)
        SetReg("Accounting\MYOB19\General", "id_header", "W")
        SetReg("ShoppingCart\" & sCart & "\Sales", "order_status", sOrderStatus)
        SetReg("ShoppingCart\" & sCart & "\Sales", "transferred_status", sTransferredStatus)
        SetReg("Accounting\MYOB19\Items", "custom_list_3", 1)
        SetReg("Transfers", sStep, True)
        ' As the sync options window saves it: no currency for the sales.
        SetReg("Transfers", "currency_code", "")
        BeforeRun?.Invoke(SetReg)
        Return RunTransferClosingDialogs()
    End Function

    ' The import row MYOB took for the sale with this customer's PO number (the run numbers MYOB sales from it).
    Friend Shared Function ImportedSale(sPONumber As String) As DataRow
        Dim oRows As New DataTable
        oRows.Load(ShopCommand("MYOB", "SELECT * FROM Import_Item_Sales WHERE CustomersNumber = @p0", sPONumber).ExecuteReader())
        Return oRows.Rows.Cast(Of DataRow).SingleOrDefault
    End Function

    ' A confirmed ('C') order of the VirtueMart customer iUser for two of the item VMS-1. Returns its number.
    Friend Shared Function NewVirtuemartOrder(sDatabase As String, iUser As Integer) As String
        Dim sOrderNumber = "VM" & New Random().Next(100000, 999999)
        ShopCommand(sDatabase, "INSERT INTO jos_virtuemart_orders (virtuemart_order_id, virtuemart_user_id, order_number, order_total, order_subtotal, order_billTaxAmount, order_shipment, order_shipment_tax, order_status, created_on) VALUES (7, @p0, @p1, 22, 22, 2, 0, 0, 'C', NOW());" &
                    "INSERT INTO jos_virtuemart_order_userinfos (virtuemart_order_id, virtuemart_user_id, address_type, first_name, last_name, email, address_1, city, zip) VALUES (7, @p0, 'BT', 'Sale', 'Buyer', 'buyer@example.com', '1 Quay St', 'Sydney', '2000');" &
                    "INSERT INTO jos_virtuemart_order_items (virtuemart_order_id, order_item_sku, order_item_name, product_quantity, product_priceWithoutTax, product_basePriceWithTax, product_subtotal_with_tax, product_item_price) VALUES (7, 'VMS-1', 'Sale jar', 2, 10, 11, 22, 10)",
                    iUser, sOrderNumber).ExecuteNonQuery()
        Return sOrderNumber
    End Function

    <Fact>
    Public Sub VirtuemartOrderBecomesMYOBClassicSale()
        Const SHOP_DATABASE As String = "valralia_sql_sales_vm_tests"
        Const iUser As Integer = 7310001
        NewShop(SHOP_DATABASE, "virtuemart.sql", iUser, "VMS-1")
        Dim sOrderNumber = NewVirtuemartOrder(SHOP_DATABASE, iUser)

        Dim sWarnings = RunSales(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart, "Virtuemart",
                                 ShopConnection(SHOP_DATABASE, "jos_"), "C", "S")

        Dim oRow = ImportedSale(sOrderNumber)
        Assert.True(oRow IsNot Nothing, sWarnings)
        Assert.Equal({"VMS-1", "2"}, {CStr(oRow("ItemNumber")), CStr(oRow("Quantity"))})
        Assert.Equal("", sWarnings)
        ' The Sales row reads done, and the clean run stores its date.
        Assert.Equal(2, StepImages.Last)
        Assert.NotEqual("", Valralia.clCommon.GetRegValue({Valralia.sProfile, "General"}, "LastSync", ""))
    End Sub

    <Fact>
    Public Sub ZenCartOrderBecomesMYOBClassicSale()
        Const SHOP_DATABASE As String = "valralia_sql_sales_zc_tests"
        Const iCustomer As Integer = 7320001
        NewShop(SHOP_DATABASE, "zencart.sql", iCustomer, "ZCS-1")
        ' The step numbers the sale from the header and the order id.
        Dim iOrder = New Random().Next(1000000, 9999999)
        ShopCommand(SHOP_DATABASE, "INSERT INTO zen_orders (orders_id, customers_id, customers_name, delivery_street_address, delivery_suburb, delivery_city, delivery_postcode, delivery_country, shipping_method, date_purchased, orders_status, order_total) VALUES (@p0, @p1, 'Sale Buyer', '1 Quay St', '', 'Sydney', '2000', 'Australia', 'Post', NOW(), 2, 33);" &
                    "INSERT INTO zen_orders_products (orders_id, products_id, products_model, products_name, products_price, final_price, products_tax, products_quantity) VALUES (@p0, 5, 'ZCS-1', 'Sale jar', 10, 10, 10, 3);" &
                    "INSERT INTO zen_orders_total (orders_id, class, value) VALUES (@p0, 'ot_subtotal', 30), (@p0, 'ot_tax', 3), (@p0, 'ot_total', 33)",
                    iOrder, iCustomer).ExecuteNonQuery()

        Dim sWarnings = RunSales(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Zencart, "Zencart",
                                 ShopConnection(SHOP_DATABASE, "zen_"), "2", "3")

        Dim oRow = ImportedSale("W" & iOrder)
        Assert.True(oRow IsNot Nothing, sWarnings)
        Assert.Equal({"ZCS-1", "3"}, {CStr(oRow("ItemNumber")), CStr(oRow("Quantity"))})
        Assert.Equal("", sWarnings)
    End Sub

    <Fact>
    Public Sub ZenCartOrderWithAnUnreadableLineIsNotTransferredWithoutIt()
        Const SHOP_DATABASE As String = "valralia_sql_sales_zc_tests"
        Const iCustomer As Integer = 7320002
        NewShop(SHOP_DATABASE, "zencart.sql", iCustomer, "ZCS-1")
        Dim iOrder = New Random().Next(1000000, 9999999)
        ' A line without its model (NULL), which the line read cannot take.
        ShopCommand(SHOP_DATABASE, "INSERT INTO zen_orders (orders_id, customers_id, delivery_street_address, delivery_suburb, delivery_city, delivery_postcode, delivery_country, shipping_method, date_purchased, orders_status, order_total) VALUES (@p0, @p1, '1 Quay St', '', 'Sydney', '2000', 'Australia', 'Post', NOW(), 2, 33);" &
                    "INSERT INTO zen_orders_products (orders_id, products_id, products_name, products_price, final_price, products_tax, products_quantity) VALUES (@p0, 5, 'Sale jar', 10, 10, 10, 3)",
                    iOrder, iCustomer).ExecuteNonQuery()

        Dim sWarnings = RunSales(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Zencart, "Zencart",
                                 ShopConnection(SHOP_DATABASE, "zen_"), "2", "3")

        ' The sale is logged by its id and left out, not handed on without its line.
        Assert.True(ImportedSale("W" & iOrder) Is Nothing, sWarnings)
        Assert.Contains("Sale: " & iOrder, sWarnings)
    End Sub

    <Fact>
    Public Sub VirtuemartOrderWithNoBillTaxAmountBecomesMYOBClassicSale()
        Const SHOP_DATABASE As String = "valralia_sql_sales_vm_tests"
        Const iUser As Integer = 7310002
        NewShop(SHOP_DATABASE, "virtuemart.sql", iUser, "VMS-1")
        Dim sOrderNumber = NewVirtuemartOrder(SHOP_DATABASE, iUser)
        ' An order the shop stored without its tax amount.
        ShopCommand(SHOP_DATABASE, "UPDATE jos_virtuemart_orders SET order_billTaxAmount = NULL WHERE order_number = @p0", sOrderNumber).ExecuteNonQuery()

        Dim sWarnings = RunSales(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart, "Virtuemart",
                                 ShopConnection(SHOP_DATABASE, "jos_"), "C", "S")

        Dim oRow = ImportedSale(sOrderNumber)
        Assert.True(oRow IsNot Nothing, sWarnings)
        Assert.Equal({"VMS-1", "2"}, {CStr(oRow("ItemNumber")), CStr(oRow("Quantity"))})
    End Sub

End Class
