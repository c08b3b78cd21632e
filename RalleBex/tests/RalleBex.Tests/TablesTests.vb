Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Public Class TablesTests
    ' The local MariaDB (stubs/mariadb/start.sh); RALLEBEX_TEST_DB_SERVER points the test at another one.
    Private ReadOnly DbServer As String = If(Environment.GetEnvironmentVariable("RALLEBEX_TEST_DB_SERVER"), "127.0.0.1")

    <Fact>
    Public Sub VersionRowIsWrittenAndReadBackThroughMysqlTable()
        Dim db As New clsMYSQL_NET
        ' Connects to the mysql schema first, since rallebex_tests may not exist yet; NewConnect
        ' returns True when the connection is made.
        Assert.True(db.NewConnect(New GEMysqlParams With {.Server = DbServer, .Port = "3306", .Database = "mysql", .Username = "backend", .Password = "backend"}))
        db.ExecuteSQL("CREATE DATABASE IF NOT EXISTS rallebex_tests")
        ' Dropping and recreating the table gives every run an empty valralia_versions, so the row
        ' count checked below can only come from getSupportDate.
        db.ExecuteSQL("DROP TABLE IF EXISTS rallebex_tests.valralia_versions")
        db.ExecuteSQL("CREATE TABLE rallebex_tests.valralia_versions (id INT AUTO_INCREMENT PRIMARY KEY, major INT, minor INT, build INT, revision INT, release_date DATETIME)")
        ' Reconnects with rallebex_tests as the database so that unqualified table names, such as
        ' the SELECT below, resolve there.
        Assert.True(db.NewConnect(New GEMysqlParams With {.Server = DbServer, .Port = "3306", .Database = "rallebex_tests", .Username = "backend", .Password = "backend"}))

        ' The first call finds no row for the running version and stores one; the second reads it.
        Dim dFirst As Date = New clsValraliaVersion With {._ConnectedDatabase = db}.getSupportDate()
        Dim dSecond As Date = New clsValraliaVersion With {._ConnectedDatabase = db}.getSupportDate()

        Assert.NotEqual(Date.MinValue, dFirst)
        ' Exactly one row means the second call read the first call's row and did not add another.
        Assert.Equal(1, db.getDataTable("SELECT * FROM valralia_versions").Rows.Count)
        ' Compared as text to whole seconds, so any part of a second does not count.
        Assert.Equal(dFirst.ToString("yyyy-MM-dd HH:mm:ss"), dSecond.ToString("yyyy-MM-dd HH:mm:ss"))
    End Sub

    <Fact>
    Public Sub CymeliaPurchaseQueryIsBuiltFromTheCriteria()
        Dim oParams As New GEPurchaseParams
        oParams.Criteria.Add("PurchaseID > 5")
        oParams.Criteria.Add("IsHistorical = 'N'")

        ' No Ordering is set, so the query uses the default order.
        Dim sSQL As String = New Tables.CYMELIA_19.ItemPurchase().getQuery(oParams.getSQLCriteria, oParams.Ordering)

        ' The criteria are joined with AND after WHERE, and the default order is by
        ' [PurchaseNumber].
        Assert.Equal("SELECT *  FROM MYOB.Purchases  WHERE PurchaseID > 5 AND IsHistorical = 'N' ORDER BY [PurchaseNumber];", sSQL)
        ' The same criteria become a $filter query string, joined with a lowercase and.
        Assert.Equal("?$filter=PurchaseID > 5 and IsHistorical = 'N'", oParams.GetBrivodexCriteria)
        ' With no criteria the result is an empty string, not a bare WHERE.
        Assert.Equal("", New GEPurchaseParams().getSQLCriteria)
    End Sub

    ''' <summary>A company file of its own in the MYOB AccountRight stand-in (stubs/HostStandIn, local route), with one record posted to sPath, connected.</summary>
    Private Shared Function ConnectNewCompanyFile(sName As String, sPath As String, sRecord As String) As clsMYOBBrivodex
        Dim sFileId As String
        Using wc As New Net.WebClient
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            ' A GUID is added to the name so each run creates its own company file; the Id in the
            ' reply is the file ID used in the paths below.
            sFileId = Newtonsoft.Json.Linq.JObject.Parse(wc.UploadString("http://localhost:8080/accountright", "{""Name"":""" & sName & Guid.NewGuid.ToString("N") & """,""Username"":""Administrator"",""Password"":""""}"))("Id").ToString
            ' The cftoken header is Base64 of "Administrator:", the user name and empty password
            ' the company file was created with.
            wc.Headers("x-myobapi-cftoken") = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("Administrator:"))
            wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            wc.UploadString("http://localhost:8080/accountright/" & sFileId & sPath, sRecord)
        End Using
        Dim db As New clsMYOBBrivodex
        Assert.True(db.NewConnect(New RalleBex.GEMYOBBrivodexParams With {.brivodex_data_file = sFileId, .Username = "Administrator", .Password = "", .Server = "localhost"}))
        Return db
    End Function

    <Fact>
    Public Sub LocationFindsTheJobByItsNumber()
        ' A company file with one job.
        Dim db = ConnectNewCompanyFile("Jobs", "/GeneralLedger/Job", "{""Number"":""J100"",""Name"":""Fit-out"",""IsActive"":true}")

        ' GetJobByNumber must look the job up by its Number; the Name check shows the posted
        ' record was the one found.
        Dim oJob = New Tables.CYMELIA_Brivodex.Location With {._ConnectedDatabase = db}.GetJobByNumber("J100")

        Assert.NotNull(oJob)
        Assert.Equal("Fit-out", oJob.Name)
    End Sub

    <Fact>
    Public Sub PaymentInAForeignCurrencyIsRead()
        ' A company file with one payment received in US dollars.
        Dim db = ConnectNewCompanyFile("Payments", "/Sale/CustomerPayment", "{""ReceiptNumber"":""R100"",""Date"":""2026-03-04T00:00:00"",""AmountReceived"":25,""Memo"":""Web order"",""ForeignCurrency"":{""UID"":""" & Guid.NewGuid.ToString & """,""Code"":""USD""}}")

        ' The start date of 1 Jan 2026 is before the payment's 4 Mar 2026 date, so the one payment
        ' falls in range.
        Dim oPayments = New MYOBBrivodex.GEBrivodexAccountingSystem With {._ConnectedDatabase = db}.GetPayments(New GEPaymentParams With {.StartDate = New Date(2026, 1, 1)})

        Dim oPayment = Assert.Single(oPayments)
        Assert.NotNull(oPayment)
        ' currency_code must come from the Code of the payment's ForeignCurrency.
        Assert.Equal("USD", oPayment.currency_code)
    End Sub
End Class
