Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' NetsuiteAccountingSystem against the NetSuite stand-in (stubs/HostStandIn on 127.0.0.1:8085).
''' </summary>
Public Class NetsuiteAccountingTests

    <Fact>
    Public Sub CustomersAreReadFromTheNetsuiteCustomerRecords()
        Dim svc As New clsUSNetsuiteService With {
            .Url = "http://127.0.0.1:8085/netsuite.com/services/NetSuitePort_2023_2",
            .NetsuiteConnectionOptions = New RegOptions.clsApplicationOptions.AccountingOptions.AccountingOptionsNetsuiteConnection(New String() {ModTransfer.PROFILE, "Accounting", "Netsuite", "Connection"}, ModTransfer.REGKEY_OPTIONS) With {
                .account_id = "TSTDRV1", .auth_consumer_key = "ck", .auth_consumer_secret = "cs", .auth_token_id = "ti", .auth_token_secret = "ts"}}
        Dim sEntityId As String = "NS-" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Assert.True(svc.add(New com.netsuite.webservices.Customer With {.entityId = sEntityId, .companyName = "Test Co", .email = sEntityId & "@example.com"}).status.isSuccess)
        Dim oSystem As New Netsuite.NetsuiteAccountingSystem With {._ConnectedDatabase = New clsNetSuite With {._NetsuiteConnection = svc}}

        Dim oCustomers = oSystem.GetCustomers(New GECustomerParams)

        Assert.NotNull(oCustomers)
        Dim oCustomer = Assert.Single(oCustomers.Where(Function(c) c.entity_number = sEntityId))
        Assert.Equal("Test Co", oCustomer.company_name)
        Assert.Equal(sEntityId & "@example.com", oCustomer.customer_email)
        Assert.False(String.IsNullOrEmpty(oCustomer.internal_id))
    End Sub
End Class
