Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

''' <summary>
''' MYOB AccountRight 19 (Classic) through its ODBC stand-in (stubs/myob-odbc over the MariaDB database MYOB,
''' set up by stubs/mariadb/start.sh), joined as the program joins it: clsMYOBClassic with GEMYOB19Params under
''' MYOB19AccountingSystem.
''' </summary>
Public Class MYOBClassicTests

    ''' <summary>
    ''' Makes a new clsMYOBClassic connection on every call and fails the test at once if NewConnect
    ''' returns False, then hands that connection to a MYOB19AccountingSystem so the tests go
    ''' through the same layers the program uses.
    ''' </summary>
    Private Shared Function Connect() As MYOB19.MYOB19AccountingSystem
        Dim db As New clsMYOBClassic
        Assert.True(db.NewConnect(New GEMYOB19Params With {.Driver = "MYOB ODBC", .Location = "MYOB", .Username = "backend", .Password = "backend"}))
        Return New MYOB19.MYOB19AccountingSystem With {._ConnectedDatabase = db}
    End Function

    ' Runs one statement on the stand-in with its values as ODBC parameters.
    Private Shared Sub Exec(sSQL As String, ParamArray values() As Object)
        ' Each statement gets its own connection, which keeps test setup separate from the
        ' connection the code under test opens through Connect.
        Using con As New Odbc.OdbcConnection("Driver={MYOB ODBC};Database=MYOB;UID=backend;PWD=backend;")
            con.Open()
            Using cmd As New Odbc.OdbcCommand(sSQL, con)
                For Each v In values
                    ' ODBC parameters are positional, so the name "p" is ignored and each value
                    ' binds to the next ? in order; values must be passed in the order their
                    ' placeholders appear.
                    cmd.Parameters.AddWithValue("p", v)
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FailedQueryRaisesItsCause()
        Dim db = Connect()._ConnectedDatabase

        ' GetRecordset is expected to throw rather than return an empty or Nothing result, and the
        ' message must still carry the driver's mention of the unknown column.
        Dim ex = Assert.ThrowsAny(Of Exception)(Function() db.GetRecordset("SELECT NoSuchField FROM MYOB.Customers"))

        Assert.Contains("NoSuchField", ex.Message)
    End Sub

    <Fact>
    Public Sub ItemIsReadThroughTheClassicTables()
        ' The rows are deleted first so that leftovers from an earlier run with the same ids can't
        ' make the inserts fail or make the lookup return two items.
        Exec("DELETE FROM Items WHERE ItemID = ?", 9100)
        Exec("DELETE FROM ItemPrices WHERE ItemID = ?", 9100)
        Exec("DELETE FROM TaxCodes WHERE TaxCodeID = ?", 91)
        Exec("DELETE FROM PriceLevels WHERE PriceLevelID = ?", "PLA")
        Exec("INSERT INTO TaxCodes (TaxCodeID, TaxCode, TaxPercentageRate) VALUES (?, ?, ?)", 91, "GST", 10)
        Exec("INSERT INTO PriceLevels (PriceLevelID, Description) VALUES (?, ?)", "PLA", "Level A")
        ' The price of 11 at level PLA is marked tax-inclusive, and tax code 91 is GST at 10
        ' percent, so the exclusive price should come out as 11 / (1 + 10/100) = 10.
        Exec("INSERT INTO ItemPrices (ItemID, QuantityBreak, QuantityBreakAmount, PriceLevelNameID, SellingPrice, PriceIsInclusive) VALUES (?, 1, 0, ?, ?, 'Y')", 9100, "PLA", 11)
        Exec("INSERT INTO Items (ItemID, ItemNumber, ItemName, IsInactive, ItemIsSold, ItemIsInventoried, SellTaxCodeID, CustomList1ID) VALUES (?, ?, ?, 'N', 'Y', 'Y', ?, ?)", 9100, "T-100", "Test widget", 91, 1)
        Dim oSystem = Connect()
        Dim oParams As New GEItemParams
        ' The criteria list from GetItemCriteria is extended with a raw SQL condition on
        ' ItemNumber, which narrows the result to the one inserted item.
        oParams.Criteria = oSystem.GetItemCriteria(1, 0, Nothing)
        oParams.Criteria.Add("ItemNumber = 'T-100'")

        Dim oItems = oSystem.GetItems(oParams)

        Assert.NotNull(oItems)
        Dim oItem = Assert.Single(oItems)
        Assert.Equal("T-100", oItem.sku)
        Assert.Equal("Test widget", oItem.displayNameField)
        Assert.Equal("GST", oItem.sell_tax_code)
        Dim oPrice = Assert.Single(oItem.pricing)
        ' Both prices are compared to six decimal places, so rounding in the tax division doesn't
        ' fail the test.
        Assert.Equal(11.0, oPrice.incPrice.Value, 6)
        Assert.Equal(10.0, oPrice.exPrice.Value, 6)
    End Sub

    <Fact>
    Public Sub NextItemKeepsItsBasePrice()
        ' Two items share the same price level and price, and only the second is fetched; its
        ' single pricing entry must still come back as 11.
        Exec("DELETE FROM Items WHERE ItemID IN (9101, 9102)")
        Exec("DELETE FROM ItemPrices WHERE ItemID IN (9101, 9102)")
        Exec("DELETE FROM PriceLevels WHERE PriceLevelID = ?", "PLA")
        Exec("INSERT INTO PriceLevels (PriceLevelID, Description) VALUES (?, ?)", "PLA", "Level A")
        For Each iID In {9101, 9102}
            Exec("INSERT INTO ItemPrices (ItemID, QuantityBreak, QuantityBreakAmount, PriceLevelNameID, SellingPrice, PriceIsInclusive) VALUES (?, 1, 0, 'PLA', 11, 'Y')", iID)
            ' The ItemNumber is built from the id, which gives T-9101 and T-9102.
            Exec("INSERT INTO Items (ItemID, ItemNumber, ItemName, IsInactive, ItemIsSold, ItemIsInventoried, SellTaxCodeID, CustomList1ID) VALUES (?, ?, 'Widget', 'N', 'Y', 'Y', 0, 1)", iID, "T-" & iID)
        Next
        Dim oSystem = Connect()
        Dim oParams As New GEItemParams
        oParams.Criteria = oSystem.GetItemCriteria(1, 0, Nothing)
        oParams.Criteria.Add("ItemNumber = 'T-9102'")

        Dim oItem = Assert.Single(oSystem.GetItems(oParams))

        Assert.Equal(11.0, Assert.Single(oItem.pricing).incPrice.Value, 6)
    End Sub

    <Fact>
    Public Sub SaleIsWrittenToTheItemSalesImport()
        Exec("DELETE FROM Customers WHERE CardIdentification = ?", "CUST01")
        Exec("DELETE FROM Import_Item_Sales WHERE CustomersNumber = ?", "PO-77")
        ' CardRecordID 9200 is the value later expected in the import row's CardRecordId; the sale
        ' finds this customer by matching entity_number to CardIdentification CUST01.
        Exec("INSERT INTO Customers (CardRecordID, CardIdentification, Name, SalespersonID, ShippingMethodID, InvoiceDeliveryID) VALUES (?, ?, ?, 0, 0, 'P')", 9200, "CUST01", "Test Customer")
        Dim oSystem = Connect()
        Dim oSale As New GESale With {
            .document_number = "W0000077", .cust_po_number = "PO-77", .sale_date = New Date(2026, 3, 4), .freight_tax_code = "GST",
            .customer_entity = New GECustomerEntity With {.entity_number = "CUST01"},
            .item_list = New List(Of GESaleItem) From {New GESaleItem With {.sku = "T-100", .quantity = 2, .tax_exclusive_price = 10, .tax_inclusive_price = 11,
                                                                             .tax_exclusive_total = 20, .tax_inclusive_total = 22, .tax_code = "GST", .tax_amount = 2}}}
        Dim oParams As New GESaleParams With {.Header = "W", .SaleStatus = "I", .CurrencyCode = "", .ImportTaxInclusive = False}

        ' PutSale must return True and write exactly one Import_Item_Sales row, which is then
        ' found by the sale's cust_po_number in CustomersNumber.
        Assert.True(oSystem.PutSale(oSale, oParams))

        Using con As New Odbc.OdbcConnection("Driver={MYOB ODBC};Database=MYOB;UID=backend;PWD=backend;")
            con.Open()
            Dim oRows As New DataTable
            Using cmd As New Odbc.OdbcCommand("SELECT * FROM Import_Item_Sales WHERE CustomersNumber = ?", con)
                cmd.Parameters.AddWithValue("p", "PO-77")
                oRows.Load(cmd.ExecuteReader())
            End Using
            ' Single fails if more than one row matches; the delete at the start of the test keeps
            ' earlier runs from adding a second one.
            Dim oRow = Assert.Single(oRows.Rows.Cast(Of DataRow))
            ' Accounting numbering (the default) leaves the invoice number to MYOB.
            Assert.True(IsDBNull(oRow("InvoiceNumber")))
            Assert.Equal("T-100", oRow("ItemNumber"))
            ' Assert.Equal here compares as Object, so these columns must come back as strings; a
            ' numeric 2 or 9200 would not be equal to them.
            Assert.Equal("2", oRow("Quantity"))
            Assert.Equal("GST", oRow("TaxCode"))
            Assert.Equal("9200", oRow("CardRecordId"))
        End Using
    End Sub

    <Fact>
    Public Sub TaxFreeLineIsWrittenWithItsZeroTax()
        Exec("DELETE FROM Customers WHERE CardIdentification = ?", "CUST01")
        Exec("DELETE FROM Import_Item_Sales WHERE CustomersNumber = ?", "PO-78")
        Exec("INSERT INTO Customers (CardRecordID, CardIdentification, Name, SalespersonID, ShippingMethodID, InvoiceDeliveryID) VALUES (?, ?, ?, 0, 0, 'P')", 9200, "CUST01", "Test Customer")
        Dim oSale As New GESale With {
            .document_number = "W0000078", .cust_po_number = "PO-78", .sale_date = New Date(2026, 3, 4), .freight_tax_code = "FRE",
            .customer_entity = New GECustomerEntity With {.entity_number = "CUST01"},
            .item_list = New List(Of GESaleItem) From {New GESaleItem With {.sku = "T-100", .quantity = 1, .tax_exclusive_price = 10, .tax_inclusive_price = 10,
                                                                             .tax_exclusive_total = 10, .tax_inclusive_total = 10, .tax_code = "FRE", .tax_amount = 0}}}

        ' The tax-free line has equal inclusive and exclusive amounts and a tax_amount of 0, under
        ' the FRE code for both the line and the freight.
        Assert.True(Connect().PutSale(oSale, New GESaleParams With {.Header = "W", .SaleStatus = "I", .CurrencyCode = "", .ImportTaxInclusive = False}))

        Using con As New Odbc.OdbcConnection("Driver={MYOB ODBC};Database=MYOB;UID=backend;PWD=backend;")
            con.Open()
            Using cmd As New Odbc.OdbcCommand("SELECT GSTAmount FROM Import_Item_Sales WHERE CustomersNumber = ?", con)
                cmd.Parameters.AddWithValue("p", "PO-78")
                ' ToString turns a DBNull into an empty string, so a GSTAmount left unwritten
                ' fails this check, and only an explicit 0 passes.
                Assert.Equal("0", cmd.ExecuteScalar().ToString)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub NextInvoiceNumberIsNotOneAlreadyIssued()
        ' Every Q-prefixed invoice is cleared, so the only existing numbers are the two inserted
        ' below.
        Exec("DELETE FROM Sales WHERE InvoiceNumber LIKE 'Q%'")
        Exec("INSERT INTO Sales (InvoiceNumber) VALUES (?)", "Q0000001")
        ' The last number, by MYOB's MAX, has a letter after its digits.
        Exec("INSERT INTO Sales (InvoiceNumber) VALUES (?)", "Q0000001B")
        Dim oSale As New Tables.CYMELIA_19.ItemSale With {._ConnectedDatabase = Connect()._ConnectedDatabase}

        ' Q0000001 is already taken, so whatever the letter suffix on the other row does to
        ' reading the number, the result must not repeat it.
        Assert.NotEqual("Q0000001", oSale.GetNextInvoiceNumber("Q"))
    End Sub

    <Fact>
    Public Sub CustomListEntryIsReadRightAfterConnecting()
        Exec("DELETE FROM CustomLists WHERE CustomListNumber = ?", "3")
        ' The entry is custom list number 3 of type Item, with id 25103 and the given text.
        Exec("INSERT INTO CustomLists (CustomListID, CustomListType, CustomListText, CustomListNumber, CustomListName) VALUES (?, 'Item', ?, '3', 'Item Manufacturer')", "25103", "Acme Tools")

        ' Each lookup goes through its own fresh Connect, so each is the first query on its
        ' connection. The manufacturer must take its externalIdField from CustomListID, and the
        ' department its displayNameField from CustomListText.
        Dim oManufacturer = Connect().GetManufacturer(New GEManufacturerParams With {.ItemManufacturer = "3"})
        Dim oDepartment = Connect().GetDepartment(New GEDepartmentParams With {.ItemCategory = "3"})

        Assert.Equal("25103", oManufacturer.externalIdField)
        Assert.Equal("Acme Tools", oDepartment.displayNameField)
    End Sub
End Class
