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
        ' The search climbs from the test binaries' directory until it reaches the folder that
        ' holds stubs/mariadb.
        Do Until IO.File.Exists(IO.Path.Combine(sDir, "stubs/mariadb", sSchemaFile))
            ' The trailing "/" is trimmed because GetDirectoryName of a path ending in "/" returns
            ' the same directory.
            sDir = IO.Path.GetDirectoryName(sDir.TrimEnd("/"c))
        Loop
        Run("", "DROP DATABASE IF EXISTS " & sDatabase, "CREATE DATABASE " & sDatabase)
        ' The whole schema file is sent as one command on a connection opened on the new database.
        Run(sDatabase, IO.File.ReadAllText(IO.Path.Combine(sDir, "stubs/mariadb", sSchemaFile)))
        Dim oDatabase As New RalleBex.Tables.clsMYSQL_NET
        ' This connects through the program's own class, and the test fails at once if NewConnect
        ' returns False.
        Assert.True(oDatabase.NewConnect(New RalleBex.GEMysqlParams With {.Server = "127.0.0.1", .Port = "3306", .Database = sDatabase, .Username = "backend", .Password = "backend"}))
        Return oDatabase
    End Function

    ''' <summary>
    ''' Each statement runs in order on one connection, each in its own command. An empty aSQL only
    ''' opens and closes the connection.
    ''' </summary>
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
    ''' <summary>
    ''' Shared, so every test in the class uses one database, created and upgraded once.
    ''' </summary>
    Private Shared _Database As RalleBex.Tables.clsMYSQL_NET

    ''' <summary>
    ''' Seeds run on every call and are never removed, so rows pile up across tests in any order.
    ''' Each test therefore uses its own ids (9101, 9201, 9301).
    ''' </summary>
    Private Shared Function Connect(ParamArray aSeed() As String) As RalleBex.Tables.clsMYSQL_NET
        If _Database Is Nothing Then
            _Database = ShopDatabase.Create(DATABASE, "virtuemart.sql")
            ' CheckVersion applies the upgrade steps as a run does before its steps, so the tests
            ' see the upgraded tables.
            Assert.True(New UnifiedShoppingCarts.GEVirtuemartVersion(PREFIX) With {._ConnectedDatabase = _Database}.CheckVersion(New RalleBex.ProgressWindow))
        End If
        ShopDatabase.Run(DATABASE, aSeed)
        Return _Database
    End Function

    <Fact>
    Public Sub Products_AreReadAsItems()
        Dim oProduct As New vm_product(PREFIX) With {._ConnectedDatabase = Connect(
            "INSERT INTO jos_virtuemart_products (virtuemart_product_id, product_sku, product_in_stock, product_ordered, product_weight, published) VALUES (9101, 'VM-TEST-1', 12, 0, 1.5, 1)")}

        ' Single throws unless exactly one item has this sku.
        Dim oItem As GEItem = oProduct.getItems(New RalleBex.GEItemParams, Nothing).Single(Function(i) i.sku = "VM-TEST-1")

        ' The seeded row maps id 9101 to internalIDField, stock 12 to quantityAvailableField and
        ' weight 1.5 to weightField.
        Assert.Equal("9101", oItem.internalIDField.ToString)
        Assert.Equal(12, CInt(oItem.quantityAvailableField))
        Assert.Equal(1.5, CDbl(oItem.weightField))
    End Sub

    <Fact>
    Public Sub Users_WithNoAddressInTheShop_AreReadAsCustomers()
        ' Emptying the address table leaves the new user with no address rows, which is the case
        ' under test.
        Dim oUser As New vm_user(PREFIX) With {._ConnectedDatabase = Connect(
            "DELETE FROM jos_virtuemart_userinfos",
            "INSERT INTO jos_users (id, name, username, email) VALUES (9201, 'Ada Lee', 'ada', 'ada@example.com')")}

        Dim lCustomers As List(Of GECustomerEntity) = oUser.getItems(New RalleBex.GECustomerParams, Nothing)

        Assert.Contains(lCustomers, Function(c) c.customer_email = "ada@example.com")
    End Sub

    <Fact>
    Public Sub CategoryText_IsStoredWithItsName()
        Dim oCategory As New vm_category_en_gb(PREFIX) With {._ConnectedDatabase = Connect(), .virtuemart_category_id = 9301, .category_name = "Special Category for VM-TEST-2", .slug = "special_vm-test-2"}

        Assert.True(oCategory.StoreCategory())

        Dim oNames As New DataTable
        ' The name is read back over a separate connection, directly from the table, rather than
        ' through the class that stored it.
        Using oConnection As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;Database=" & DATABASE & ";"), oCommand As New MySqlCommand("SELECT category_name FROM jos_virtuemart_categories_en_gb WHERE virtuemart_category_id = 9301", oConnection)
            oConnection.Open()
            oNames.Load(oCommand.ExecuteReader())
        End Using
        Assert.Equal("Special Category for VM-TEST-2", oNames.Rows(0)(0).ToString)
    End Sub

    <Fact>
    Public Sub Upgrade_WidensTheShipmentMethodsExternalId()
        ' Step 3.0.2.58 adds the column as an integer; a later step widens it with the other tables'.
        Assert.Equal("varchar(38)", Connect().getDataTable("SHOW COLUMNS FROM jos_virtuemart_shipmentmethods LIKE 'external_id'", "").Rows(0)("Type").ToString)
    End Sub
End Class
