Imports MySql.Data.MySqlClient
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' The NetSuite-to-VirtueMart item step against the NetSuite stand-in (stubs/HostStandIn on 127.0.0.1:8085,
''' saved searches from netsuite-saved-searches.xml in its data folder) and a VirtueMart shop of its own on the
''' local MariaDB (stubs/mariadb/virtuemart.sql), its images' FTP host on 127.0.0.1:2121 (stubs/ftp/start.sh).
''' </summary>
Public Class NetsuiteItemStepTests
    Private Const DATABASE As String = "valralia_ns_items_tests"

    <Fact>
    Public Sub AnItemOfTheSavedSearchBecomesAVirtuemartProduct()
        Dim iID As Integer = New Random().Next(1000, 1000000)
        Dim sSku As String = "NSITEM-" & iID

        ' A shop of its own, brought up to the program's version of the VirtueMart tables.
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.Directory.Exists(IO.Path.Combine(sDir, "stubs/mariadb"))
            sDir = IO.Path.GetDirectoryName(sDir.TrimEnd("/"c))
        Loop
        Using oConnection As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;")
            oConnection.Open()
            Call New MySqlCommand("DROP DATABASE IF EXISTS " & DATABASE & "; CREATE DATABASE " & DATABASE & "; USE " & DATABASE & ";" &
                                  IO.File.ReadAllText(IO.Path.Combine(sDir, "stubs/mariadb/virtuemart.sql")), oConnection).ExecuteNonQuery()
        End Using

        ' The profile: NetSuite with the item saved search, VirtueMart on that shop.
        Valralia.PROFILE_ID = iID
        Valralia.sProfile = "Profiles\Profile" & iID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"
        RalleBex.ModTransfer.PROFILE = Valralia.sProfile
        Valralia.clCommon.SetRegValue({Valralia.sProfile}, "version", "4.1")
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting"}, "accounting_product", CInt(GEAccountingSystem.AccountingSystemType.Netsuite))
        For Each sKey In {"account_id", "auth_consumer_key", "auth_consumer_secret", "auth_token_id", "auth_token_secret"}
            Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Netsuite", "Connection"}, sKey, "TST" & sKey)
        Next
        ' The item options as the options form saves them, its empty text boxes as "".
        For Each kv In New Dictionary(Of String, Object) From {{"item_saved_search_id", iID}, {"website_description_field_id", ""}, {"special_qty_schedule", "1"}}
            Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Netsuite", "Items"}, kv.Key, kv.Value)
        Next
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "ShoppingCart"}, "cart_type", 5)
        For Each kv In New Dictionary(Of String, String) From {{"server", "127.0.0.1"}, {"port", "3306"}, {"database", DATABASE}, {"username", "backend"}, {"table_prefix", "jos_"}}
            Valralia.clCommon.SetRegValue({Valralia.sProfile, "ShoppingCart", "Virtuemart", "Connection"}, kv.Key, kv.Value)
        Next
        For Each kv In New Dictionary(Of String, Object) From {{"ftp_host", "127.0.0.1"}, {"ftp_port", "2121"}, {"ftp_username", "backend"}, {"use_passive", True}}
            Valralia.clCommon.SetRegValue({Valralia.sProfile, "ShoppingCart", "Virtuemart", "FTP"}, kv.Key, kv.Value)
        Next
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(iID)
        ' The passwords as the options form would have saved them.
        Valralia.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.password = "backend"
        Valralia.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.FTP.ftp_password = "backend"

        ' Both connections as the run makes them.
        Dim oMySQL As New RalleBex.Tables.clsMYSQL_NET
        Assert.True(oMySQL.NewConnect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Virtuemart._getDB))
        Assert.True(New UnifiedShoppingCarts.GEVirtuemartVersion("jos_") With {._ConnectedDatabase = oMySQL}.CheckVersion(New RalleBex.ProgressWindow))
        Dim oNetsuite As New RalleBex.Tables.clsNetSuite
        oNetsuite._NetsuiteConnection = New RalleBex.clsUSNetsuiteService With {
            .Url = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("HOSTSTANDIN_PORT"), "8085") & "/services/NetSuitePort_2023_2",
            .NetsuiteConnectionOptions = Valralia.VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection}
        Assert.True(oNetsuite.NewConnect(Nothing))

        ' The item in NetSuite, flagged as modified, and the saved search that lists it.
        Assert.True(oNetsuite._NetsuiteConnection.RunAdd(New InventoryItem With {
            .itemId = sSku, .displayName = "Display " & sSku, .storeDisplayName = "Store " & sSku, .quantityPricingSchedule = New RecordRef With {.internalId = "2"},
            .pricingMatrix = New PricingMatrix With {.pricing = {New Pricing With {.currency = New RecordRef With {.internalId = "1"}, .priceLevel = New RecordRef With {.name = "Base Price"},
                .priceList = {New Price With {.quantity = 1, .quantitySpecified = True, .value = 12.5, .valueSpecified = True}}}}},
            .customFieldList = {New BooleanCustomFieldRef With {.scriptId = "custitem_item_modified", .value = True},
                                New MultiSelectCustomFieldRef With {.scriptId = "custitem_website_category", .value = {New ListOrRecordRef With {.internalId = "1"}}}}}).status.isSuccess)
        Dim sData As String = If(Environment.GetEnvironmentVariable("HOSTSTANDIN_DATA"), IO.Path.Combine(sDir, "stubs/HostStandIn/data"))
        Dim sSearches As String = IO.Path.Combine(sData, "netsuite-saved-searches.xml")
        Dim xSearches As XElement = If(IO.File.Exists(sSearches), XElement.Load(sSearches), <savedSearches/>)
        xSearches.Add(<savedSearch internalId=<%= iID %> searchType="item" name="Website items">
                          <itemId operator="is"><searchValue><%= sSku %></searchValue></itemId>
                      </savedSearch>)
        xSearches.Save(sSearches)

        Dim oStep As New Valralia.clsVM_to_NS_TransferItems With {.NETSUITE_CONNECTION = oNetsuite._NetsuiteConnection, .MYSQLDB = oMySQL, .PROFILE_ID = iID}
        oStep.SetupCustomLists()
        Dim txResult = oStep.RunFunction(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel)
        Assert.True(IxraVel.TransferStatus.Success = txResult, String.Join(vbLf, oStep.LogErrors.LogEntries.Select(Function(e) e.FunctionName & ": " & e.Message & " " & e.InnerException?.Message)))
        Using oConnection As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;Database=" & DATABASE & ";")
            oConnection.Open()
            Dim oCommand As New MySqlCommand("SELECT e.product_name FROM jos_virtuemart_products p JOIN jos_virtuemart_products_en_gb e ON e.virtuemart_product_id = p.virtuemart_product_id WHERE p.product_sku = @sku", oConnection)
            oCommand.Parameters.AddWithValue("@sku", sSku)
            Assert.Equal("Store " & sSku, oCommand.ExecuteScalar())
        End Using
    End Sub

End Class
