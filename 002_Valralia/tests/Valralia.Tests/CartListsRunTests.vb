Imports MySql.Data.MySqlClient
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' The departments and manufacturers steps of a sync run from MYOB AccountRight 19 (Classic: the ODBC stand-in over the
''' MariaDB database MYOB, whose item custom lists hold both) to VirtueMart (prefix jos_, on a MariaDB database of its
''' own made from stubs/mariadb/virtuemart.sql).
''' </summary>
Public Class CartListsRunTests
    Private Const SHOP_DATABASE As String = "valralia_cart_lists_tests"

    Private Shared Function ShopCommand(sDatabase As String, sSQL As String) As MySqlCommand
        Dim con As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;Database=" & sDatabase & ";")
        con.Open()
        Return New MySqlCommand(sSQL, con)
    End Function

    ' A fresh shop with its vendor, the MYOB custom list entry (list number iList, of type Item), and a profile
    ' whose custom list iList holds sListName; then the run with only sTransfer enabled. Gives back the warnings.
    Private Shared Function RunWithCustomList(iList As Integer, sListName As String, sId As String, sText As String, sTransfer As String) As String
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(sDir, "stubs/mariadb/virtuemart.sql"))
            sDir = IO.Path.GetDirectoryName(sDir.TrimEnd("/"c))
        Loop
        ShopCommand("", "DROP DATABASE IF EXISTS " & SHOP_DATABASE & "; CREATE DATABASE " & SHOP_DATABASE).ExecuteNonQuery()
        ShopCommand(SHOP_DATABASE, IO.File.ReadAllText(IO.Path.Combine(sDir, "stubs/mariadb/virtuemart.sql"))).ExecuteNonQuery()
        ShopCommand(SHOP_DATABASE, "INSERT INTO jos_virtuemart_vendors (virtuemart_vendor_id, vendor_name, vendor_currency) VALUES (1, 'Shop', 47)").ExecuteNonQuery()
        Dim cmdList = ShopCommand("MYOB", "DELETE FROM CustomLists WHERE CustomListID = @id; INSERT INTO CustomLists (CustomListID, CustomListType, CustomListText, CustomListNumber, CustomListName) VALUES (@id, 'Item', @text, @list, @name)")
        cmdList.Parameters.AddWithValue("@id", sId) : cmdList.Parameters.AddWithValue("@text", sText)
        cmdList.Parameters.AddWithValue("@list", CStr(iList)) : cmdList.Parameters.AddWithValue("@name", sListName)
        cmdList.ExecuteNonQuery()

        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"
        Dim SetReg = Sub(sPath As String, sKey As String, oValue As Object) Valralia.clCommon.SetRegValue((Valralia.sProfile & sPath).Split("\"c), sKey, oValue)
        SetReg("", "version", "4.1")
        SetReg("Accounting", "accounting_product", CInt(GEAccountingSystem.AccountingSystemType.MYOBClassic))
        For Each kv In New Dictionary(Of String, String) From {{"driver", "MYOB ODBC"}, {"data_file", "MYOB"}, {"username", "backend"}, {"password", "backend"}}
            SetReg("Accounting\MYOB19\Connection", kv.Key, kv.Value)
        Next
        SetReg("Accounting\MYOB19\Items", "custom_list_" & iList, iList)
        SetReg("ShoppingCart", "cart_type", CInt(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart))
        For Each kv In New Dictionary(Of String, String) From {{"server", "127.0.0.1"}, {"port", "3306"}, {"database", SHOP_DATABASE}, {"username", "backend"}, {"password", "backend"}, {"table_prefix", "jos_"}}
            SetReg("ShoppingCart\Virtuemart\Connection", kv.Key, kv.Value)
        Next
        SetReg("Transfers", sTransfer, True)
        ' As the main window sets them when it opens the profile and starts a run.
        Valralia.ConnectedAccountingSystem = New MYOB19.MYOB19AccountingSystem
        Valralia.bolGlobalCancel = False

        ' The run's message boxes and its warnings window are closed as they open; the warnings are kept.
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
        End Using
        Return sWarnings
    End Function

    <Fact>
    Public Sub TheDepartmentsStepPutsTheMYOBCategoryIntoVirtuemart()
        Dim sWarnings = RunWithCustomList(1, "Item Category", "25001", "Garden tools", "enable_departments")

        Dim cmdRead = ShopCommand(SHOP_DATABASE, "SELECT l.category_name FROM jos_virtuemart_categories c JOIN jos_virtuemart_categories_en_gb l ON l.virtuemart_category_id = c.virtuemart_category_id WHERE c.external_id = '25001'")
        Assert.True("Garden tools" = CStr(cmdRead.ExecuteScalar()), sWarnings)
        Assert.Equal("", sWarnings)
    End Sub

    <Fact>
    Public Sub TheManufacturersStepPutsTheMYOBManufacturerIntoVirtuemart()
        Dim sWarnings = RunWithCustomList(2, "Item Manufacturer", "25002", "Acme Tools", "enable_manufacturers")

        Dim cmdRead = ShopCommand(SHOP_DATABASE, "SELECT l.mf_name FROM jos_virtuemart_manufacturers m JOIN jos_virtuemart_manufacturers_en_gb l ON l.virtuemart_manufacturer_id = m.virtuemart_manufacturer_id WHERE m.external_id = '25002'")
        Assert.True("Acme Tools" = CStr(cmdRead.ExecuteScalar()), sWarnings)
        Assert.Equal("", sWarnings)
    End Sub

End Class
