Imports System.Data.Odbc
Imports RalleBex.Tables.GenericEntites
Imports UnifiedShoppingCarts.Fairscan

''' <summary>
''' Fairscan's file read through the Access driver name (stubs/fairscan: a SQLite file behind it),
''' made from stubs/fairscan/fairscan.sql and connected as the run connects it.
''' </summary>
Public Class FairscanTablesTests

    ' RalleBex's clsAccessDatabase.getDataTable fills its DataTable with OleDbDataAdapter.Fill(table,
    ' recordset), which Mono does not implement ("OleDb is not implemented"), so every Access read
    ' comes back Nothing here; the mend belongs to RalleBex.
    <Fact(Skip:="RalleBex's Access reads use OleDbDataAdapter.Fill, not implemented under Mono")>
    Public Sub Sale_IsReadWithCustomerAndLines()
        Dim sFile As String = IO.Path.Combine(IO.Path.GetTempPath, "usc_fairscan_tests.mdb")
        If IO.File.Exists(sFile) Then IO.File.Delete(sFile)
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(sDir, "stubs/fairscan/fairscan.sql"))
            sDir = IO.Path.GetDirectoryName(sDir.TrimEnd("/"c))
        Loop
        Dim lstSQL As New List(Of String)(IO.File.ReadAllLines(IO.Path.Combine(sDir, "stubs/fairscan/fairscan.sql")).Where(Function(s) s.StartsWith("CREATE")))
        lstSQL.Add("INSERT INTO [DEBTOR DETAILS TABLE] (Licensee, AccountCode, shortname, external_id, cardid) VALUES (1, 'D100', 'Corner Store', '555', 'C0001')")
        lstSQL.Add("INSERT INTO Header (OrderNbr, Licensee, DebtorCode, BeginDate, OrderTotal, GSTRate, Exported, Notes) VALUES (42, 1, 'D100', '2026-03-04 00:00:00', 33, 10, 0, 'Back door')")
        lstSQL.Add("INSERT INTO Body (Licensee, OrderNbr, StockCode, Quantity, Price, Discount, ModDesc) VALUES (1, 42, 'FS-1', 3, 10, 0, 'Flour')")
        Using oConnection As New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};Dbq=" & sFile & ";")
            oConnection.Open()
            For Each sSQL As String In lstSQL
                Using oCommand As New OdbcCommand(sSQL, oConnection)
                    oCommand.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim oDatabase As New RalleBex.Tables.clsAccessDatabase
        Assert.True(oDatabase.NewConnect(New RalleBex.GEAccessConnectionParams With {.MDBFile = sFile, .Username = "", .Password = ""}))
        Dim oParams As New RalleBex.GESaleParams With {.Header = "FS"}
        oParams.Criteria.Add("Header.Exported = False")

        Dim oSale As GESale = New fs_header With {._ConnectedDatabase = oDatabase}.getItems(oParams, Nothing).Single

        Assert.Equal("FS0000042", oSale.document_number)
        Assert.Equal("555", oSale.customer_entity.external_id)
        Assert.Equal("C0001", oSale.customer_entity.entity_number)
        Assert.Equal("Fairscan Sale; Corner Store", oSale.sale_memo)
        Assert.Equal(33, oSale.sale_inclusive_total)
        Dim oLine As GESaleItem = oSale.item_list.Single
        Assert.Equal("FS-1", oLine.sku)
        Assert.Equal(33.0, CDbl(oLine.tax_inclusive_total), 6)
    End Sub
End Class
