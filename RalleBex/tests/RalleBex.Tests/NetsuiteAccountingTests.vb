Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' NetsuiteAccountingSystem against the NetSuite stand-in (stubs/HostStandIn on 127.0.0.1:8085).
''' </summary>
Public Class NetsuiteAccountingTests

    <Fact>
    Public Sub CustomersAreReadFromTheNetsuiteCustomerRecords()
        ' The connection options are built for the profile's Accounting Netsuite Connection
        ' section and are then given fixed account and token values.
        Dim svc As New clsUSNetsuiteService With {
            .Url = "http://127.0.0.1:8085/netsuite.com/services/NetSuitePort_2023_2",
            .NetsuiteConnectionOptions = New RegOptions.clsApplicationOptions.AccountingOptions.AccountingOptionsNetsuiteConnection(New String() {ModTransfer.PROFILE, "Accounting", "Netsuite", "Connection"}, ModTransfer.REGKEY_OPTIONS) With {
                .account_id = "TSTDRV1", .auth_consumer_key = "ck", .auth_consumer_secret = "cs", .auth_token_id = "ti", .auth_token_secret = "ts"}}
        ' A random eight-character suffix makes the entity id unique, so records left on the
        ' server by earlier runs can't match the filter below.
        Dim sEntityId As String = "NS-" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Assert.True(svc.add(New com.netsuite.webservices.Customer With {.entityId = sEntityId, .companyName = "Test Co", .email = sEntityId & "@example.com"}).status.isSuccess)
        ' NetsuiteAccountingSystem reads through a clsNetSuite that wraps the same service used to
        ' add the customer.
        Dim oSystem As New Netsuite.NetsuiteAccountingSystem With {._ConnectedDatabase = New clsNetSuite With {._NetsuiteConnection = svc}}

        Dim oCustomers = oSystem.GetCustomers(New GECustomerParams)

        Assert.NotNull(oCustomers)
        ' GetCustomers returns customers beyond this one, so the result is narrowed to the added
        ' id; Single fails on no match or on a duplicate.
        Dim oCustomer = Assert.Single(oCustomers.Where(Function(c) c.entity_number = sEntityId))
        Assert.Equal("Test Co", oCustomer.company_name)
        Assert.Equal(sEntityId & "@example.com", oCustomer.customer_email)
        Assert.False(String.IsNullOrEmpty(oCustomer.internal_id))
    End Sub

    ''' <summary>
    ''' This builds the same service setup as the first test, so the tests below share one way of
    ''' connecting.
    ''' </summary>
    Private Shared Function StandInService() As clsUSNetsuiteService
        Return New clsUSNetsuiteService With {
            .Url = "http://127.0.0.1:8085/netsuite.com/services/NetSuitePort_2023_2",
            .NetsuiteConnectionOptions = New RegOptions.clsApplicationOptions.AccountingOptions.AccountingOptionsNetsuiteConnection(New String() {ModTransfer.PROFILE, "Accounting", "Netsuite", "Connection"}, ModTransfer.REGKEY_OPTIONS) With {
                .account_id = "TSTDRV1", .auth_consumer_key = "ck", .auth_consumer_secret = "cs", .auth_token_id = "ti", .auth_token_secret = "ts"}}
    End Function

    <Fact>
    Public Sub CustomRecordListNamesTheCustomRecords()
        Dim svc = StandInService()
        Dim sName As String = "CR-" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim oAdded = svc.add(New com.netsuite.webservices.CustomRecord With {.name = sName, .recType = New com.netsuite.webservices.RecordRef With {.internalId = "7"}})
        Assert.True(oAdded.status.isSuccess)

        ' GetCustomRecordList returns a single string, which must contain a "|name|internalId"
        ' segment for the new record; the id is taken from the CustomRecordRef in the add reply.
        Dim sList As String = New NetsuiteTables.NetsuiteCustomRecord With {._NetSuiteConnection = svc}.GetCustomRecordList()

        Assert.NotNull(sList)
        Assert.Contains("|" & sName & "|" & DirectCast(oAdded.baseRef, com.netsuite.webservices.CustomRecordRef).internalId, sList)
    End Sub

    <Fact>
    Public Sub EverySiteCategoryIsReadPastTheFirstPage()
        Dim svc = StandInService()
        Dim sPrefix As String = "SC-" & Guid.NewGuid.ToString("N").Substring(0, 8) & "-"
        ' 1001 records are added in one addList call; the count can only reach 1001 if getItems
        ' reads more than its first page of results.
        Dim aCategories = Enumerable.Range(1, 1001).Select(Function(i) New com.netsuite.webservices.SiteCategory With {.externalId = sPrefix & i}).ToArray()
        Assert.True(svc.addList(aCategories).status.isSuccess)

        ' No filter is passed, and the prefix check then ignores categories from other runs.
        Dim lCategories = New NetsuiteTables.NetsuiteSiteCategory With {._NetSuiteConnection = svc}.getItems(Nothing)

        Assert.NotNull(lCategories)
        Assert.Equal(1001, lCategories.Where(Function(c) c.externalId.StartsWith(sPrefix)).Count())
    End Sub

    <Fact>
    Public Sub EveryBinIsReadPastTheFirstPage()
        Dim svc = StandInService()
        Dim sPrefix As String = "BIN-" & Guid.NewGuid.ToString("N").Substring(0, 8) & "-"
        ' The proxy's RecordType has no bin, so the bins are added by a plain SOAP call.
        Using clWeb As New Net.WebClient
            ' The SOAPAction header names the operation, and each record states its type through
            ' xsi:type in the accounting namespace, since this call bypasses the proxy's
            ' serializer.
            clWeb.Headers.Add("SOAPAction", "addList")
            clWeb.UploadString(svc.Url, "<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><soapenv:Body>" &
                "<addList xmlns=""urn:messages_2023_2.platform.webservices.netsuite.com"">" &
                String.Concat(Enumerable.Range(1, 1001).Select(Function(i) "<record xmlns:acct=""urn:accounting_2023_2.lists.webservices.netsuite.com"" xsi:type=""acct:Bin""><acct:binNumber>" & sPrefix & i & "</acct:binNumber></record>")) &
                "</addList></soapenv:Body></soapenv:Envelope>")
        End Using

        ' The filter is an array with one empty string, and the count checks only bins that carry
        ' this run's prefix.
        Dim lBins = New NetsuiteTables.NetsuiteBin With {._NetSuiteConnection = svc}.getItems(New String() {""})

        Assert.NotNull(lBins)
        Assert.Equal(1001, lBins.Where(Function(b) b.binNumber.StartsWith(sPrefix)).Count())
    End Sub

    <Fact>
    Public Sub EverySalesTaxItemIsReadPastTheFirstPage()
        Dim svc = StandInService()
        Dim sPrefix As String = "TAX-" & Guid.NewGuid.ToString("N").Substring(0, 8) & "-"
        Dim aTaxItems = Enumerable.Range(1, 1001).Select(Function(i) New com.netsuite.webservices.SalesTaxItem With {.itemId = sPrefix & i}).ToArray()
        Assert.True(svc.addList(aTaxItems).status.isSuccess)

        ' The call passes an empty filter array and True, and the count keeps only tax items with
        ' this run's prefix.
        Dim lTaxItems = New NetsuiteTables.NetsuiteSalesTaxCode With {._NetSuiteConnection = svc}.getItems(New String() {}, True)

        Assert.NotNull(lTaxItems)
        Assert.Equal(1001, lTaxItems.Where(Function(t) t.itemId.StartsWith(sPrefix)).Count())
    End Sub
End Class
