Imports MySql.Data.MySqlClient
Imports RalleBex.Tables.GenericEntites
Imports UnifiedShoppingCarts.Virtuemart.V2

''' <summary>
''' A shop database on the local MariaDB (stubs/mariadb/start.sh), made afresh from its schema file in
''' stubs/mariadb and connected as the run connects it: clsMYSQL_NET.NewConnect with GEMysqlParams.
''' </summary>
Public Module ShopDatabase
    Public Function Create(sDatabase As String, sSchemaFile As String) As RalleBex.Tables.clsMYSQL_NET
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(sDir, "stubs/mariadb", sSchemaFile))
            sDir = IO.Path.GetDirectoryName(sDir.TrimEnd("/"c))
        Loop
        Run("", "DROP DATABASE IF EXISTS " & sDatabase, "CREATE DATABASE " & sDatabase)
        Run(sDatabase, IO.File.ReadAllText(IO.Path.Combine(sDir, "stubs/mariadb", sSchemaFile)))
        Dim oDatabase As New RalleBex.Tables.clsMYSQL_NET
        Assert.True(oDatabase.NewConnect(New RalleBex.GEMysqlParams With {.Server = "127.0.0.1", .Port = "3306", .Database = sDatabase, .Username = "backend", .Password = "backend"}))
        Return oDatabase
    End Function

    Public Sub Run(sDatabase As String, ParamArray aSQL() As String)
        Using oConnection As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;Database=" & sDatabase & ";")
            oConnection.Open()
            For Each sSQL As String In aSQL
                Using oCommand As New MySqlCommand(sSQL, oConnection)
                    oCommand.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub
End Module

''' <summary>
''' The VirtueMart tables, on a shop brought up to the program's version as a run does before its
''' steps.
''' </summary>
Public Class VirtuemartTablesTests
    Private Const PREFIX As String = "jos_"
    Private Const DATABASE As String = "usc_vm_tables_tests"
    Private Shared _Database As RalleBex.Tables.clsMYSQL_NET

    Private Shared Function Connect(ParamArray aSeed() As String) As RalleBex.Tables.clsMYSQL_NET
        If _Database Is Nothing Then
            _Database = ShopDatabase.Create(DATABASE, "virtuemart.sql")
            Assert.True(New UnifiedShoppingCarts.GEVirtuemartVersion(PREFIX) With {._ConnectedDatabase = _Database}.CheckVersion(New RalleBex.ProgressWindow))
        End If
        ShopDatabase.Run(DATABASE, aSeed)
        Return _Database
    End Function

    <Fact>
    Public Sub Products_AreReadAsItems()
        Dim oProduct As New vm_product(PREFIX) With {._ConnectedDatabase = Connect(
            "INSERT INTO jos_virtuemart_products (virtuemart_product_id, product_sku, product_in_stock, product_ordered, product_weight, published) VALUES (9101, 'VM-TEST-1', 12, 0, 1.5, 1)")}

        Dim oItem As GEItem = oProduct.getItems(New RalleBex.GEItemParams, Nothing).Single(Function(i) i.sku = "VM-TEST-1")

        Assert.Equal("9101", oItem.internalIDField.ToString)
        Assert.Equal(12, CInt(oItem.quantityAvailableField))
        Assert.Equal(1.5, CDbl(oItem.weightField))
    End Sub

    <Fact>
    Public Sub Orders_AreReadWithLinesAndAddresses()
        Dim oOrder As New vm_order(PREFIX) With {._ConnectedDatabase = Connect(
            "INSERT INTO jos_virtuemart_orders (virtuemart_order_id, virtuemart_user_id, order_number, order_total, order_billTaxAmount, order_subtotal, order_shipment, order_shipment_tax, coupon_discount, order_status, created_on) VALUES (9201, 77, 'abc', 121, 11, 110, 10, 1, 0, 'C', '2026-01-02')",
            "INSERT INTO jos_virtuemart_order_items (virtuemart_order_id, order_item_sku, order_item_name, product_quantity, product_priceWithoutTax, product_basePriceWithTax, product_subtotal_with_tax, product_item_price) VALUES (9201, 'VM-TEST-1', 'Widget', 2, 50, 55, 110, 50)",
            "INSERT INTO jos_virtuemart_order_userinfos (virtuemart_order_id, virtuemart_user_id, address_type, first_name, last_name, email, address_1, city, zip) VALUES (9201, 77, 'BT', 'Ann', 'Lee', 'ann@example.com', '1 Hay St', 'Perth', '6000')",
            "INSERT INTO jos_virtuemart_order_userinfos (virtuemart_order_id, virtuemart_user_id, address_type, first_name, last_name, address_1, city, zip) VALUES (9201, 77, 'ST', 'Bob', 'Lee', '2 Murray St', 'Fremantle', '6160')")}
        Dim oParams As New RalleBex.GESaleParams With {.Header = "W"}
        oParams.Criteria.Add("Sale.virtuemart_order_id = 9201")

        Dim oSale As GESale = oOrder.getItems(oParams, Nothing).Single

        Assert.Equal("W0009201", oSale.document_number)
        Assert.Equal("C", oSale.sale_status)
        Assert.Equal(110, oSale.sale_exclusive_total)
        Assert.Equal("ann@example.com", oSale.customer_entity.customer_email)
        Assert.Equal("Perth", oSale.customer_entity.billing_address.city_name)
        Assert.Equal("Fremantle", oSale.shipping_address.city_name)
        Assert.Equal(2, oSale.item_list.Single.quantity)
        Assert.Equal(11, oSale.freight_inclusive_amount)
    End Sub
End Class
