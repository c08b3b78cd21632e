
''' <summary>
''' The departments and manufacturers steps of a sync run from MYOB AccountRight 19 (Classic: the ODBC stand-in over the
''' MariaDB database MYOB, whose item custom lists hold both) to VirtueMart (prefix jos_, on a MariaDB database of its
''' own made from stubs/mariadb/virtuemart.sql).
''' </summary>
Public Class CartListsRunTests
    Private Const SHOP_DATABASE As String = "valralia_cart_lists_tests"

    ' A fresh shop with its vendor, the MYOB custom list entry (list number iList, of type Item), and a profile
    ' whose custom list iList holds sListName; then the run with only sTransfer enabled. Gives back the warnings.
    Private Shared Function RunWithCustomList(iList As Integer, sListName As String, sId As String, sText As String, sTransfer As String) As String
        SqlShopSalesRunTests.NewShopDatabase(SHOP_DATABASE, "virtuemart.sql")
        SqlShopSalesRunTests.ShopCommand(SHOP_DATABASE, "INSERT INTO jos_virtuemart_vendors (virtuemart_vendor_id, vendor_name, vendor_currency) VALUES (1, 'Shop', 47)").ExecuteNonQuery()
        Dim cmdList = SqlShopSalesRunTests.ShopCommand("MYOB", "DELETE FROM CustomLists WHERE CustomListID = @id; INSERT INTO CustomLists (CustomListID, CustomListType, CustomListText, CustomListNumber, CustomListName) VALUES (@id, 'Item', @text, @list, @name)")
        cmdList.Parameters.AddWithValue("@id", sId) : cmdList.Parameters.AddWithValue("@text", sText)
        cmdList.Parameters.AddWithValue("@list", CStr(iList)) : cmdList.Parameters.AddWithValue("@name", sListName)
        cmdList.ExecuteNonQuery()

        Dim SetReg = SqlShopSalesRunTests.NewMYOBClassicProfile(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart, "Virtuemart", SqlShopSalesRunTests.ShopConnection(SHOP_DATABASE, "jos_"))
        SetReg("Accounting\MYOB19\Items", "custom_list_" & iList, iList)
        SetReg("Transfers", sTransfer, True)
        Return SqlShopSalesRunTests.RunTransferClosingDialogs()
    End Function

    <Fact>
    Public Sub TheDepartmentsStepPutsTheMYOBCategoryIntoVirtuemart()
        Dim sWarnings = RunWithCustomList(1, "Item Category", "25001", "Garden tools", "enable_departments")

        Dim cmdRead = SqlShopSalesRunTests.ShopCommand(SHOP_DATABASE, "SELECT l.category_name FROM jos_virtuemart_categories c JOIN jos_virtuemart_categories_en_gb l ON l.virtuemart_category_id = c.virtuemart_category_id WHERE c.external_id = '25001'")
        Assert.True("Garden tools" = CStr(cmdRead.ExecuteScalar()), sWarnings)
        Assert.Equal("", sWarnings)
    End Sub

    <Fact>
    Public Sub TheManufacturersStepPutsTheMYOBManufacturerIntoVirtuemart()
        Dim sWarnings = RunWithCustomList(2, "Item Manufacturer", "25002", "Acme Tools", "enable_manufacturers")

        Dim cmdRead = SqlShopSalesRunTests.ShopCommand(SHOP_DATABASE, "SELECT l.mf_name FROM jos_virtuemart_manufacturers m JOIN jos_virtuemart_manufacturers_en_gb l ON l.virtuemart_manufacturer_id = m.virtuemart_manufacturer_id WHERE m.external_id = '25002'")
        Assert.True("Acme Tools" = CStr(cmdRead.ExecuteScalar()), sWarnings)
        Assert.Equal("", sWarnings)
    End Sub

End Class
