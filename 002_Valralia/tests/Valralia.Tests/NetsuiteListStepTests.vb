Imports MySql.Data.MySqlClient
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' The NetSuite-to-VirtueMart list steps (website categories, manufacturers, fulfilments) against the NetSuite
''' stand-in (stubs/HostStandIn on 127.0.0.1:8085) and a VirtueMart shop of their own on the local MariaDB
''' (stubs/mariadb/virtuemart.sql), with the shop's FTP host on 127.0.0.1:2121 (stubs/ftp/start.sh).
''' </summary>
Public Class NetsuiteListStepTests
    Private Const DATABASE As String = "valralia_ns_list_tests"

    <Fact>
    Public Sub WebsiteCategoriesOfNetsuiteBecomeVirtuemartCategoriesUnderTheirParent()
        Dim iID As Integer = New Random().Next(1000, 1000000)
        Dim oNetsuite = Setup(iID, {"Accounting", "Netsuite", "Departments"}, "dept_custom_record_id")

        ' The website categories as NetSuite holds them: custom records of the profile's record type, flagged as
        ' modified, the second one under the first.
        Dim oParent As RecordRef = Nothing
        For Each sName In {"NS Parent " & iID, "NS Child " & iID}
            Dim oResponse = oNetsuite.RunAdd(New CustomRecord With {.recType = New RecordRef With {.internalId = iID}, .name = sName, .parent = oParent,
                .customFieldList = {New BooleanCustomFieldRef With {.scriptId = "custrecord_wc_modified", .value = True},
                                    New BooleanCustomFieldRef With {.scriptId = "custrecord_wc_published", .value = True}}})
            Assert.True(oResponse.status.isSuccess)
            oParent = New RecordRef With {.internalId = CType(oResponse.baseRef, CustomRecordRef).internalId}
        Next

        RunStep(New Valralia.clsVM_to_NS_TransferDepartments, oNetsuite, iID)
        Assert.Equal("NS Parent " & iID, Scalar("SELECT p.category_name FROM jos_virtuemart_categories_en_gb c JOIN jos_virtuemart_category_categories x ON x.category_child_id = c.virtuemart_category_id " &
                                               "JOIN jos_virtuemart_categories_en_gb p ON p.virtuemart_category_id = x.category_parent_id WHERE c.category_name = @name", "NS Child " & iID))
    End Sub

    <Fact>
    Public Sub AManufacturerOfNetsuiteBecomesAVirtuemartManufacturer()
        Dim iID As Integer = New Random().Next(1000, 1000000)
        Dim oNetsuite = Setup(iID, {"Accounting", "Netsuite", "Manufacturers"}, "mf_custom_record_id")
        ' The sub-brand list, read by the same step, is another custom record type: none of its records are modified.
        Valralia.VALRALIA_OPTIONS.Accounting.Netsuite.GetManufacturerOpts.mf_subbrand_internal_id = (iID + 1).ToString
        Dim sName As String = "NS Maker " & iID

        Assert.True(oNetsuite.RunAdd(New CustomRecord With {.recType = New RecordRef With {.internalId = iID}, .name = sName,
            .customFieldList = {New BooleanCustomFieldRef With {.scriptId = "custrecord_mf_modified", .value = True},
                                New BooleanCustomFieldRef With {.scriptId = "custrecord_mf_published", .value = True},
                                New StringCustomFieldRef With {.scriptId = "custrecord_mf_web_url", .value = "https://maker.example"}}}).status.isSuccess)

        RunStep(New Valralia.clsVM_to_NS_TransferManufacturers, oNetsuite, iID)
        Assert.Equal("https://maker.example", Scalar("SELECT e.mf_url FROM jos_virtuemart_manufacturers m JOIN jos_virtuemart_manufacturers_en_gb e ON e.virtuemart_manufacturer_id = m.virtuemart_manufacturer_id WHERE e.mf_name = @name", sName))
    End Sub

    <Fact>
    Public Sub AnInvoicedOrderOfNetsuiteBecomesAVirtuemartDispatch()
        Dim iID As Integer = New Random().Next(1000, 1000000)
        Dim oNetsuite = Setup(iID, {"Accounting", "Netsuite", "Sales"}, "dispatch_saved_search_id")

        ' The website order in NetSuite, invoiced with two parcels' tracking numbers, the invoice flagged as modified.
        Dim oOrder As WriteResponse = oNetsuite.RunAdd(New SalesOrder With {.externalId = "W" & iID, .entity = New RecordRef With {.internalId = "7"}})
        Dim oInvoice As WriteResponse = oNetsuite.RunAdd(New Invoice With {.entity = New RecordRef With {.internalId = "7"}, .email = "ann@example.com",
            .createdFrom = New RecordRef With {.internalId = CType(oOrder.baseRef, RecordRef).internalId}, .linkedTrackingNumbers = "TRK" & iID & " TRK" & (iID + 1),
            .itemList = New InvoiceItemList With {.item = {New InvoiceItem With {.item = New RecordRef With {.internalId = "9", .name = "SKU-" & iID}, .quantity = 2}}},
            .customFieldList = {New BooleanCustomFieldRef With {.scriptId = "custbody_modified", .value = True}}})
        Assert.True(oInvoice.status.isSuccess)
        Dim sData As String = If(Environment.GetEnvironmentVariable("HOSTSTANDIN_DATA"), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/HostStandIn/data"))
        Dim sSearches As String = IO.Path.Combine(sData, "netsuite-saved-searches.xml")
        Dim xSearches As XElement = If(IO.File.Exists(sSearches), XElement.Load(sSearches), <savedSearches/>)
        xSearches.Add(<savedSearch internalId=<%= iID %> searchType="transaction" name="Invoices to dispatch">
                          <internalId operator="anyOf"><searchValue internalId=<%= CType(oInvoice.baseRef, RecordRef).internalId %>/></internalId>
                          <customFieldList><customField scriptId="custbody_modified"><searchValue>true</searchValue></customField></customFieldList></savedSearch>)
        xSearches.Save(sSearches)

        RunStep(New Valralia.clsVM_to_NS_TransferItemFulfillments, oNetsuite, iID)
        Assert.Equal("W" & iID & "/2", Scalar("SELECT CONCAT(webnumber, '/', boxes) FROM jos_us_sale_dispatch WHERE external_id = @name", CType(oInvoice.baseRef, RecordRef).internalId))
    End Sub

    ''' <summary>A profile of NetSuite and a fresh VirtueMart shop, the list's custom record type set to iID; NetSuite connected as the run connects it.</summary>
    Private Function Setup(iID As Integer, sSection As String(), sRecordKey As String) As RalleBex.clsUSNetsuiteService
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.Directory.Exists(IO.Path.Combine(sDir, "stubs/mariadb"))
            sDir = IO.Path.GetDirectoryName(sDir.TrimEnd("/"c))
        Loop
        Using oConnection As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;")
            oConnection.Open()
            Call New MySqlCommand("DROP DATABASE IF EXISTS " & DATABASE & "; CREATE DATABASE " & DATABASE & "; USE " & DATABASE & ";" &
                                  IO.File.ReadAllText(IO.Path.Combine(sDir, "stubs/mariadb/virtuemart.sql")), oConnection).ExecuteNonQuery()
        End Using

        Valralia.PROFILE_ID = iID
        Valralia.sProfile = "Profiles\Profile" & iID & "\"
        Valralia.REGKEY_OPTIONS.RegKey = Valralia.sProfile & "General"
        RalleBex.ModTransfer.PROFILE = Valralia.sProfile
        Valralia.clCommon.SetRegValue({Valralia.sProfile}, "version", "4.1")
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting"}, "accounting_product", CInt(GEAccountingSystem.AccountingSystemType.Netsuite))
        For Each sKey In {"account_id", "auth_consumer_key", "auth_consumer_secret", "auth_token_id", "auth_token_secret"}
            Valralia.clCommon.SetRegValue({Valralia.sProfile, "Accounting", "Netsuite", "Connection"}, sKey, "TST" & sKey)
        Next
        Valralia.clCommon.SetRegValue(New String() {Valralia.sProfile}.Concat(sSection).ToArray, sRecordKey, iID.ToString)
        Valralia.clCommon.SetRegValue({Valralia.sProfile, "ShoppingCart"}, "cart_type", 5)
        For Each kv In New Dictionary(Of String, String) From {{"server", "127.0.0.1"}, {"port", "3306"}, {"database", DATABASE}, {"username", "backend"}, {"table_prefix", "jos_"}}
            Valralia.clCommon.SetRegValue({Valralia.sProfile, "ShoppingCart", "Virtuemart", "Connection"}, kv.Key, kv.Value)
        Next
        For Each kv In New Dictionary(Of String, Object) From {{"ftp_host", "127.0.0.1"}, {"ftp_port", "2121"}, {"ftp_username", "backend"}, {"use_passive", True}}
            Valralia.clCommon.SetRegValue({Valralia.sProfile, "ShoppingCart", "Virtuemart", "FTP"}, kv.Key, kv.Value)
        Next
        Valralia.VALRALIA_OPTIONS = New Valralia.clsValraliaOptions(iID)
        Valralia.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.password = "backend"
        Valralia.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.FTP.ftp_password = "backend"

        Dim oNetsuite As New RalleBex.Tables.clsNetSuite
        oNetsuite._NetsuiteConnection = New RalleBex.clsUSNetsuiteService With {
            .Url = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("HOSTSTANDIN_PORT"), "8085") & "/services/NetSuitePort_2023_2",
            .NetsuiteConnectionOptions = Valralia.VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection}
        Assert.True(oNetsuite.NewConnect(Nothing))
        Return oNetsuite._NetsuiteConnection
    End Function

    ''' <summary>The step as RunTransfer hands it its connections and runs it.</summary>
    Private Sub RunStep(oStep As IxraVel.clsUSTransfer, oNetsuite As RalleBex.clsUSNetsuiteService, iID As Integer)
        Dim oMySQL As New RalleBex.Tables.clsMYSQL_NET
        Assert.True(oMySQL.NewConnect(Valralia.VALRALIA_OPTIONS.ShoppingCart.Virtuemart._getDB))
        Assert.True(New UnifiedShoppingCarts.GEVirtuemartVersion("jos_") With {._ConnectedDatabase = oMySQL}.CheckVersion(New RalleBex.ProgressWindow))
        oStep.NETSUITE_CONNECTION = oNetsuite
        oStep.JOOMLA_TABLE_HEADER = "jos_"
        oStep.MYSQLDB = oMySQL
        oStep.PROFILE_ID = iID
        oStep.SetupCustomLists()
        Dim txResult = oStep.RunFunction(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel)
        Assert.True(IxraVel.TransferStatus.Success = txResult, txResult & ": " & String.Join(vbLf, oStep.LogErrors.LogEntries.Select(Function(e) e.FunctionName & ": " & e.Message & " " & e.InnerException?.Message)))
    End Sub

    Private Function Scalar(sSql As String, oValue As Object) As Object
        Using oConnection As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=backend;Pwd=backend;Database=" & DATABASE & ";")
            oConnection.Open()
            Dim oCommand As New MySqlCommand(sSql, oConnection)
            oCommand.Parameters.AddWithValue("@name", oValue)
            Return oCommand.ExecuteScalar()
        End Using
    End Function

End Class
