Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.NetsuiteTables

''' <summary>
''' The web hosts through the project's own classes, against the local stand-in (stubs/HostStandIn,
''' started by .ci/run) at the addresses App.config sets.
''' </summary>
Public Class WebHostTests

    ''' <summary>
    ''' Under Mono the first SOAP client (System.Web.Services) swaps the process configuration for an
    ''' empty web one, after which appSettings read Nothing; each test puts the test's App.config back.
    ''' </summary>
    Public Sub New()
        Dim cm = GetType(System.Configuration.ConfigurationManager)
        Dim clientConfig = cm.Assembly.GetType("System.Configuration.ClientConfigurationSystem")
        If clientConfig IsNot Nothing Then cm.GetMethod("ChangeConfigurationSystem", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)?.Invoke(Nothing, {Activator.CreateInstance(clientConfig, True)})
    End Sub

    <Fact>
    Public Sub NetSuiteCustomerIsSearchedAndSalesOrderAdded()
        ' The service URL as a run sets it (Mono reads My.Settings from the program's config only);
        ' then, as the transfer run does, the data centre domain replaces what stands before "netsuite.com/".
        Dim ns As New clsUSNetsuiteService With {.Url = "http://127.0.0.1:8085/netsuite.com/services/NetSuitePort_2023_2"}
        Dim urlParts() As String = Split(ns.Url, "netsuite.com/", -1, CompareMethod.Text)
        ns.Url = ns.getDataCenterUrls("TSTDRV1").dataCenterUrls.webservicesDomain & "/" & urlParts(1)
        ns.NetsuiteConnectionOptions = New RegOptions.clsApplicationOptions.AccountingOptions.AccountingOptionsNetsuiteConnection(
            New String() {ModTransfer.PROFILE, "Accounting", "Netsuite", "Connection"}, ModTransfer.REGKEY_OPTIONS)
        Dim sCustomer = "CUST" & Guid.NewGuid.ToString("N")
        Assert.True(ns.RunAdd(New Customer With {.externalId = sCustomer, .companyName = "Acme", .email = "buyer@acme.test"}).status.isSuccess)

        Dim clCustomer = New NetsuiteCustomer With {._NetSuiteConnection = ns}.getCustomerBySearch(New CustomerSearchBasic With {
            .externalId = New SearchMultiSelectField With {.searchValue = {New RecordRef With {.externalId = sCustomer}}, .operator = SearchMultiSelectFieldOperator.anyOf, .operatorSpecified = True}})
        Assert.Equal("buyer@acme.test", clCustomer.email)

        Dim sExternal = "WEB" & Guid.NewGuid.ToString("N")
        Dim res = ns.RunAdd(New SalesOrder With {.externalId = sExternal, .entity = New RecordRef With {.internalId = clCustomer.internalId},
            .itemList = New SalesOrderItemList With {.item = {New SalesOrderItem With {.item = New RecordRef With {.internalId = "5"}, .quantity = 2, .quantitySpecified = True}}}})
        Assert.True(res.status.isSuccess)
        Dim clOrder = New NetsuiteSale With {._NetSuiteConnection = ns}.getOrder(New TransactionSearchBasic With {
            .externalId = New SearchMultiSelectField With {.searchValue = {New RecordRef With {.externalId = sExternal}}, .operator = SearchMultiSelectFieldOperator.anyOf, .operatorSpecified = True}})
        Assert.Equal(CType(res.baseRef, RecordRef).internalId, clOrder.internalId)
        Assert.Equal(clCustomer.internalId, clOrder.entity.internalId)
    End Sub

    <Fact>
    Public Sub XeroContactAndInvoicePostedAreReadBack()
        ' The state the Xero sign-in leaves: a token and the chosen organisation.
        Dim xero As New clsUSXeroService With {.accessToken = Guid.NewGuid.ToString("N"), .tenantID = Guid.NewGuid.ToString}
        Dim oXero As New Xero.XeroAccountingSystem With {._ConnectedDatabase = New clsXero With {._XeroConnection = xero}}
        Dim sCompany = "Xero Co " & Guid.NewGuid.ToString("N")

        Assert.True(oXero.PutCustomer(New GECustomerEntity With {.company_name = sCompany, .first_name = "Ann", .last_name = "Lee", .billing_address = New GEAddress With {.city_name = "Perth"}}))
        Assert.Contains(oXero.GetCustomers(New GECustomerParams), Function(c) c.company_name = sCompany)

        Dim sNumber = Guid.NewGuid.ToString("N").Substring(0, 7)
        Dim oSale As New GESale With {.document_number = sNumber, .sale_date = Today, .item_list = New List(Of GESaleItem) From {
            New GESaleItem With {.sku = "WIDGET", .item_name = "Widget", .quantity = 2, .tax_exclusive_price = 10, .tax_amount = 2}}}
        Assert.True(oXero.PutSale(oSale, New GESaleParams With {.Header = "WEB"}))
        Dim clSale = oXero.GetSales(New GESaleParams).Single(Function(s) s.document_number = sNumber)
        Assert.Equal(20.0, clSale.sale_exclusive_total)
    End Sub

    <Fact>
    Public Sub MyobLiveItemIsWrittenAndReadBack()
        ' The company file is opened through the AccountRight API's own root, as a run seeds it; the
        ' options keep its Id as the data file.
        Dim sFileId As String
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            sFileId = Newtonsoft.Json.Linq.JObject.Parse(wc.UploadString("http://localhost:8080/accountright", "{""Name"":""Shop"",""Username"":""Administrator"",""Password"":""""}"))("Id").ToString
            wc.Headers("x-myobapi-cftoken") = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("Administrator:"))
            wc.UploadString("http://localhost:8080/accountright/" & sFileId & "/GeneralLedger/Account", "{""DisplayID"":""4-1000"",""Name"":""Sales""}")
        End Using
        Dim db As New clsMYOBBrivodex
        Assert.True(db.NewConnect(New GEMYOBBrivodexParams With {.Server = "localhost", .brivodex_data_file = sFileId, .Username = "Administrator", .Password = ""}))

        Dim clItem As New CYMELIA_Brivodex.Item With {._ConnectedDatabase = db, .ItemNumber = "SKU-1", .ItemName = "Blue widget", .IncomeAccount = "41000", .ExpenseAccount = "", .Sell = "Y", .Inventory = "Y", .SellingPrice = "12.5"}
        Assert.True(clItem.Store())

        Dim oMYOB As New MYOBBrivodex.GEBrivodexAccountingSystem With {._ConnectedDatabase = db}
        Dim clRead = oMYOB.GetItems(New GEItemParams).Single()
        Assert.Equal("SKU-1", clRead.sku)
        Assert.Equal("Blue widget", clRead.displayNameField)
    End Sub

    <Fact>
    Public Sub UpdateCheckAnswersTheLatestVersion()
        ' The stand-in answers from latest-version-<app>.txt in its data folder, which the run sets.
        Dim sData = If(Environment.GetEnvironmentVariable("HOSTSTANDIN_DATA"),
                       IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "HostStandIn", "data"))
        Dim sApp = "RalleBexTest" & Guid.NewGuid.ToString("N")
        Dim sFile = IO.Path.Combine(sData, "latest-version-" & sApp & ".txt")
        IO.File.WriteAllText(sFile, "3.4.5.6")
        Try
            Dim v = New Version().GetLatestVersion(sApp.Insert(9, " "))
            Assert.Equal({3, 4, 5, 6}, {v.Major, v.Minor, v.Build, v.Revision})
        Finally
            IO.File.Delete(sFile)
        End Try
    End Sub
End Class
