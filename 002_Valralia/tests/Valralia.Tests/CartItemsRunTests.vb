Imports MySql.Data.MySqlClient
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' The items step of a sync run from MYOB AccountRight 19 (Classic: the ODBC stand-in over the MariaDB database MYOB)
''' to VirtueMart (prefix jos_, on a MariaDB database of its own made from stubs/mariadb/virtuemart.sql, so the run's
''' shop upgrades start from a fresh shop).
''' </summary>
Public Class CartItemsRunTests
    Private Const SHOP_DATABASE As String = "valralia_cart_items_tests"

    ' A command on a database of the local MariaDB (the shop's, or MYOB's under its ODBC stand-in).
    Private Shared Function ShopCommand(sDatabase As String, sSQL As String) As MySqlCommand
        Dim con As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;Database=" & sDatabase & ";")
        con.Open()
        Return New MySqlCommand(sSQL, con)
    End Function

    <Fact>
    Public Sub TheItemsStepPutsTheMYOBItemIntoVirtuemart()
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(sDir, "stubs/mariadb/virtuemart.sql"))
            sDir = IO.Path.GetDirectoryName(sDir.TrimEnd("/"c))
        Loop
        ShopCommand("", "DROP DATABASE IF EXISTS " & SHOP_DATABASE & "; CREATE DATABASE " & SHOP_DATABASE).ExecuteNonQuery()
        ShopCommand(SHOP_DATABASE, IO.File.ReadAllText(IO.Path.Combine(sDir, "stubs/mariadb/virtuemart.sql"))).ExecuteNonQuery()
        ' The categories are custom list 3 in this profile (below), so this is the one item the step reads.
        Dim cmdItem = ShopCommand("MYOB", "DELETE FROM Items WHERE ItemID = @id; INSERT INTO Items (ItemID, ItemNumber, ItemName, IsInactive, ItemIsSold, ItemIsInventoried, SellTaxCodeID, CustomList3ID) VALUES (@id, @sku, @name, 'N', 'Y', 'Y', 0, 1)")
        cmdItem.Parameters.AddWithValue("@id", 23001) : cmdItem.Parameters.AddWithValue("@sku", "CART-23001") : cmdItem.Parameters.AddWithValue("@name", "Cart widget")
        cmdItem.ExecuteNonQuery()

        Valralia.PROFILE_ID = New Random().Next(1000, 1000000)
        Valralia.sProfile = "Profiles\Profile" & Valralia.PROFILE_ID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"
        Dim SetReg = Sub(sPath As String, sKey As String, oValue As Object) Valralia.clCommon.SetRegValue((Valralia.sProfile & sPath).Split("\"c), sKey, oValue)
        SetReg("", "version", "4.1")
        SetReg("Accounting", "accounting_product", CInt(GEAccountingSystem.AccountingSystemType.MYOBClassic))
        For Each kv In New Dictionary(Of String, String) From {{"driver", "MYOB ODBC"}, {"data_file", "MYOB"}, {"username", "backend"}, {"password", "backend"}}
            SetReg("Accounting\MYOB19\Connection", kv.Key, kv.Value)
        Next
        SetReg("Accounting\MYOB19\Items", "custom_list_3", 1)
        SetReg("ShoppingCart", "cart_type", CInt(UnifiedShoppingCarts.clsGECartRegistryUpgrades.ShoppingCartTypes.Virtuemart))
        For Each kv In New Dictionary(Of String, String) From {{"server", "127.0.0.1"}, {"port", "3306"}, {"database", SHOP_DATABASE}, {"username", "backend"}, {"password", "backend"}, {"table_prefix", "jos_"}}
            SetReg("ShoppingCart\Virtuemart\Connection", kv.Key, kv.Value)
        Next
        SetReg("Transfers", "enable_items", True)
        ' As the main window sets it when it opens the profile.
        Valralia.ConnectedAccountingSystem = New MYOB19.MYOB19AccountingSystem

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

        Dim cmdRead = ShopCommand(SHOP_DATABASE, "SELECT l.product_name FROM jos_virtuemart_products p JOIN jos_virtuemart_products_en_gb l ON l.virtuemart_product_id = p.virtuemart_product_id WHERE p.product_sku = 'CART-23001'")
        Assert.True("Cart widget" = CStr(cmdRead.ExecuteScalar()), sWarnings)
        Assert.Equal("", sWarnings)
    End Sub

End Class
