Imports RalleBex.com.netsuite.webservices

''' <summary>
''' The NetSuite-to-VirtueMart list steps (website categories, manufacturers, fulfilments) against the NetSuite
''' stand-in (stubs/HostStandIn on 127.0.0.1:8085) and a VirtueMart shop of their own on the local MariaDB
''' (stubs/mariadb/virtuemart.sql, virtuemart_netsuite.sql), with the shop's FTP host on 127.0.0.1:2121 (stubs/ftp/start.sh).
''' </summary>
Public Class NetsuiteListStepTests
    Private Const DATABASE As String = "valralia_ns_list_tests"
    Private _MySQL As RalleBex.Tables.clsMYSQL_NET

    <Fact>
    Public Sub WebsiteCategoriesOfNetsuiteBecomeVirtuemartCategoriesUnderTheirParent()
        Dim iID As Integer = New Random().Next(1000, 1000000)
        Dim oNetsuite = Setup(iID, "Departments", "dept_custom_record_id")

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
        Dim oNetsuite = Setup(iID, "Manufacturers", "mf_custom_record_id")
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
        Dim oNetsuite = Setup(iID, "Sales", "dispatch_saved_search_id")

        ' The website order in NetSuite, invoiced with two parcels' tracking numbers, the invoice flagged as modified.
        Dim oOrder As WriteResponse = oNetsuite.RunAdd(New SalesOrder With {.externalId = "W" & iID, .entity = New RecordRef With {.internalId = "7"}})
        Dim oInvoice As WriteResponse = oNetsuite.RunAdd(New Invoice With {.entity = New RecordRef With {.internalId = "7"}, .email = "ann@example.com",
            .createdFrom = New RecordRef With {.internalId = CType(oOrder.baseRef, RecordRef).internalId}, .linkedTrackingNumbers = "TRK" & iID & " TRK" & (iID + 1),
            .itemList = New InvoiceItemList With {.item = {New InvoiceItem With {.item = New RecordRef With {.internalId = "9", .name = "SKU-" & iID}, .quantity = 2}}},
            .customFieldList = {New BooleanCustomFieldRef With {.scriptId = "custbody_modified", .value = True}}})
        Assert.True(oInvoice.status.isSuccess)
        NetsuiteCustomerStockStepTests.AddSavedSearches(<savedSearch internalId=<%= iID %> searchType="transaction" name="Invoices to dispatch">
                                                            <internalId operator="anyOf"><searchValue internalId=<%= CType(oInvoice.baseRef, RecordRef).internalId %>/></internalId>
                                                            <customFieldList><customField scriptId="custbody_modified"><searchValue>true</searchValue></customField></customFieldList></savedSearch>)

        RunStep(New Valralia.clsVM_to_NS_TransferItemFulfillments, oNetsuite, iID)
        Assert.Equal("W" & iID & "/2", Scalar("SELECT CONCAT(webnumber, '/', boxes) FROM jos_us_sale_dispatch WHERE external_id = @name", CType(oInvoice.baseRef, RecordRef).internalId))
    End Sub

    ''' <summary>A profile of NetSuite and a fresh VirtueMart shop brought up to the program's version, the list's custom record type set to iID; NetSuite connected as the run connects it.</summary>
    Private Function Setup(iID As Integer, sSection As String, sRecordKey As String) As RalleBex.clsUSNetsuiteService
        _MySQL = NetsuiteCustomerStockStepTests.NewProfileAndShop(iID, DATABASE, {{sSection, sRecordKey, iID.ToString}}, True)
        Return NetsuiteCustomerStockStepTests.ConnectNetsuite()
    End Function

    ''' <summary>The step as RunTransfer hands it its connections and runs it.</summary>
    Private Sub RunStep(oStep As IxraVel.clsUSTransfer, oNetsuite As RalleBex.clsUSNetsuiteService, iID As Integer)
        oStep.NETSUITE_CONNECTION = oNetsuite
        oStep.JOOMLA_TABLE_HEADER = "jos_"
        oStep.MYSQLDB = _MySQL
        oStep.PROFILE_ID = iID
        oStep.SetupCustomLists()
        Dim txResult = oStep.RunFunction(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel)
        Assert.True(IxraVel.TransferStatus.Success = txResult, txResult & ": " & String.Join(vbLf, oStep.LogErrors.LogEntries.Select(Function(e) e.FunctionName & ": " & e.Message & " " & e.InnerException?.Message)))
    End Sub

    Private Function Scalar(sSql As String, oValue As Object) As Object
        Return NetsuiteOrderStepTests.RunSql(DATABASE, New Dictionary(Of String, Object) From {{"@name", oValue}}, sSql)
    End Function

    <Fact>
    Public Sub AVirtuemartCategoryBecomesAWebsiteCategoryOfNetsuiteWithItsMetaFields()
        Dim iID As Integer = New Random().Next(1000, 1000000)
        Dim oNetsuite = Setup(iID, "Departments", "dept_custom_record_id")
        Valralia.VALRALIA_OPTIONS.Accounting.Netsuite.GetDeptOpts.categories_to_netsuite = True
        ' A store category not yet linked to NetSuite.
        Dim dValues As New Dictionary(Of String, Object) From {{"@id", iID}, {"@name", "VM Cat " & iID}}
        NetsuiteOrderStepTests.RunSql(DATABASE, dValues,
            "INSERT INTO jos_virtuemart_categories (virtuemart_category_id, external_id, cat_params, published) VALUES (@id, '0', '', 1)",
            "INSERT INTO jos_virtuemart_categories_en_gb (virtuemart_category_id, category_name, category_description, metadesc, metakey, customtitle, slug) VALUES (@id, @name, 'Things', 'Desc of cat', 'cat,things', 'Cat title', CONCAT('vm-cat-', @id))")

        ' The step as RunTransfer runs it; nothing in NetSuite is modified, so its pull from NetSuite has nothing to do.
        Dim oStep As New Valralia.clsVM_to_NS_TransferDepartments With {.NETSUITE_CONNECTION = oNetsuite, .JOOMLA_TABLE_HEADER = "jos_", .MYSQLDB = _MySQL, .PROFILE_ID = iID}
        oStep.SetupCustomLists()
        oStep.RunFunction(New RalleBex.ProgressWindow, New ProgressBar, New ToolStripStatusLabel)
        ' The record added to the profile's website category type carries the three meta fields, each its own value.
        Dim oCategory As CustomRecord = New RalleBex.Tables.NetsuiteTables.NetsuiteWebsiteCategory With {._NetSuiteConnection = oNetsuite, .custrecord_wc_internal_id = iID}.
            getWebsiteCategoryItems(New CustomRecordSearchBasic, False)?.SingleOrDefault(Function(r) r.externalId = iID.ToString)
        Assert.True(oCategory IsNot Nothing, NetsuiteCustomerStockStepTests.LogText(oStep))
        Dim sField = Function(sScriptId As String) oCategory.customFieldList.OfType(Of StringCustomFieldRef).FirstOrDefault(Function(f) f.scriptId = sScriptId)?.value
        Assert.Equal("Desc of cat", sField("custrecord_wc_website_metatag_desc"))
        Assert.Equal("cat,things", sField("custrecord_wc_website_search_keywords"))
        Assert.Equal("Cat title", sField("custrecord_wc_website_page_title"))
    End Sub

End Class
