Imports MySql.Data.MySqlClient
Imports RalleBex.Tables.GenericEntites
Imports UnifiedShoppingCarts.Virtuemart.V2

''' <summary>
''' The VirtueMart tables read from the local MariaDB's virtuemart database (stubs/mariadb/start.sh),
''' connected as the run connects them: clsMYSQL_NET.NewConnect with the shop's GEMysqlParams.
''' </summary>
Public Class VirtuemartTablesTests
    Private Const PREFIX As String = "jos_"

    Private Const DATABASE As String = "usc_vm_tables_tests"
    Private Shared _Upgraded As Boolean

    ''' <summary>
    ''' A shop made from stubs/mariadb/virtuemart.sql, brought up to the program's version as a run
    ''' does before its steps, then seeded with aSeed.
    ''' </summary>
    Private Shared Function Connect(ParamArray aSeed() As String) As RalleBex.Tables.clsMYSQL_NET
        Dim sConnection As String = "Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;"
        If Not _Upgraded Then
            Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until IO.File.Exists(IO.Path.Combine(sDir, "stubs/mariadb/virtuemart.sql"))
                sDir = IO.Path.GetDirectoryName(sDir.TrimEnd("/"c))
            Loop
            aSeed = {"DROP DATABASE IF EXISTS " & DATABASE, "CREATE DATABASE " & DATABASE, "USE " & DATABASE,
                     IO.File.ReadAllText(IO.Path.Combine(sDir, "stubs/mariadb/virtuemart.sql")).Trim.TrimEnd(";"c)}.Concat(aSeed).ToArray
        Else
            sConnection &= "Database=" & DATABASE & ";"
        End If
        Using oConnection As New MySqlConnection(sConnection)
            oConnection.Open()
            Using oCommand As New MySqlCommand(String.Join(";" & vbLf, aSeed), oConnection)
                oCommand.ExecuteNonQuery()
            End Using
        End Using
        Dim oDatabase As New RalleBex.Tables.clsMYSQL_NET
        Assert.True(oDatabase.NewConnect(New RalleBex.GEMysqlParams With {.Server = "127.0.0.1", .Port = "3306", .Database = DATABASE, .Username = "backend", .Password = "backend"}))
        If Not _Upgraded Then
            Assert.True(New UnifiedShoppingCarts.GEVirtuemartVersion(PREFIX) With {._ConnectedDatabase = oDatabase}.CheckVersion(New RalleBex.ProgressWindow))
            _Upgraded = True
        End If
        Return oDatabase
    End Function

    <Fact>
    Public Sub Products_AreReadAsItems()
        Dim oProduct As New vm_product(PREFIX) With {._ConnectedDatabase = Connect(
            "DELETE FROM jos_virtuemart_products WHERE virtuemart_product_id = 9101",
            "INSERT INTO jos_virtuemart_products (virtuemart_product_id, product_sku, product_in_stock, product_ordered, product_weight, published) VALUES (9101, 'VM-TEST-1', 12, 0, 1.5, 1)")}

        Dim oItem As GEItem = oProduct.getItems(New RalleBex.GEItemParams, Nothing).Single(Function(i) i.sku = "VM-TEST-1")

        Assert.Equal("9101", oItem.internalIDField.ToString)
        Assert.Equal(12, CInt(oItem.quantityAvailableField))
        Assert.Equal(1.5, CDbl(oItem.weightField))
    End Sub

    <Fact>
    Public Sub Orders_AreReadWithLinesAndAddresses()
        Dim oOrder As New vm_order(PREFIX) With {._ConnectedDatabase = Connect(
            "DELETE FROM jos_virtuemart_orders WHERE virtuemart_order_id = 9201",
            "DELETE FROM jos_virtuemart_order_items WHERE virtuemart_order_id = 9201",
            "DELETE FROM jos_virtuemart_order_userinfos WHERE virtuemart_order_id = 9201",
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
