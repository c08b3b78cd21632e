''' <summary>
''' The update check host through the project's own Version class, against the local stand-in (stubs/HostStandIn,
''' started by .ci/run) at the addresses App.config sets.
''' </summary>
Public Class WebHostTests

    <Fact>
    Public Sub UpdateCheckAnswersTheLatestVersion()
        ' The stand-in answers from latest-version-<app>.txt in its data folder, which the run sets.
        Dim sData = If(Environment.GetEnvironmentVariable("HOSTSTANDIN_DATA"),
                       IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "HostStandIn", "data"))
        ' A unique app name gives each run its own latest-version file, so parallel or repeated
        ' runs do not read each other's answer.
        Dim sApp = "RalleBexTest" & Guid.NewGuid.ToString("N")
        Dim sFile = IO.Path.Combine(sData, "latest-version-" & sApp & ".txt")
        IO.File.WriteAllText(sFile, "3.4.5.6")
        Try
            Dim v = New Version().GetLatestVersion(sApp.Insert(9, " "))
            Assert.Equal({3, 4, 5, 6}, {v.Major, v.Minor, v.Build, v.Revision})
        Finally
            ' The file is deleted even when the assert fails.
            IO.File.Delete(sFile)
        End Try
    End Sub

    <Fact>
    Public Sub XeroSaleIsInvoicedToTheOrdersCustomer()
        Dim clXero As New clsUSXeroService With {.accessToken = "token", .tenantID = "tenant"}
        Dim sName As String = "Customer " & Guid.NewGuid.ToString("N")
        Assert.True(clXero.putContact(New Tables.XeroTables.Contact With {.Name = sName}))
        ' putContact returns only a Boolean, so the contact's ID is found again by its unique
        ' name.
        Dim sContactID As String = clXero.getContacts().Single(Function(c) c.company_name = sName).internal_id
        Dim oSystem As New Tables.GenericEntites.Xero.XeroAccountingSystem With {._ConnectedDatabase = New Tables.clsXero With {._XeroConnection = clXero}}
        Dim sDocument As String = "T" & Guid.NewGuid.ToString("N").Substring(0, 8)

        Assert.True(oSystem.PutSale(New Tables.GenericEntites.GESale With {.document_number = sDocument, .sale_date = Today,
            .customer_entity = New Tables.GenericEntites.GECustomerEntity With {.external_id = sContactID},
            .item_list = New List(Of Tables.GenericEntites.GESaleItem)}, New GESaleParams))

        ' The invoice is fetched by its document number from the Xero API address in the app
        ' settings; its ContactID must be the external_id given to the sale's customer.
        Dim sInvoice As String = New Net.WebClient().DownloadString(ModTransfer.AppSetting("XeroApiUrl") & "Invoices/" & sDocument)
        Assert.Contains("""ContactID"":""" & sContactID & """", sInvoice)
    End Sub
End Class
