' Maps purchase rows in the prefixed is_purchase table; the prefix is read from the connection
' options in modTransfer. Storing a new purchase first assigns the next U-numbered purchase number
' and category 3, while an existing purchase is stored as it is. Listing purchases first
' recomputes each purchase's line and tax totals from the prefixed purchase line table, then
' returns the purchases with status 3.
Imports RalleBex.Common
Imports RalleBex.Tables

Public Class clsPurchase
    Inherits RalleBex.Tables.MYSQL_Table

    Public Property purchaseid As String
    Public Property cardrecordid As String
    Public Property purchasenumber As String
    Public Property supplierinvoicenumber As String
    Public Property backorderpurchaseid As String
    Public Property purchasedate As Nullable(Of Date)
    Public Property shiptoaddress As String
    Public Property shiptoaddressline1 As String
    Public Property shiptoaddressline2 As String
    Public Property shiptoaddressline3 As String
    Public Property shiptoaddressline4 As String
    Public Property shippingmethodid As String
    Public Property taxexclusivefreight As String
    Public Property taxInclusivefreight As String
    Public Property freighttaxcodeid As String
    Public Property totaltax As String
    Public Property purchasetypeid As String
    Public Property purchasestatusid As String
    Public Property termsid As String
    Public Property dueday As String
    Public Property totallines As String
    Public Property totaldiscounts As String
    Public Property memo As String
    Public Property comment As String
    Public Property istaxinclusive As String
    Public Property isprinted As String
    Public Property invoicedeliveryid As String
    Public Property categoryid As String
    Public Property MainJobID As String

    Public Sub New()
        MyBase.New(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "is_purchase", "purchaseid", modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "is_purchase", Nothing)
    End Sub

    Public Overloads Function Store() As Integer
        ' A positive purchaseid means an existing row, which is stored without renumbering.
        If purchaseid > 0 Then
            Store = CInt(MyBase.Store())
            Exit Function
        End If

        ' Purchase numbers are U plus seven zero-padded digits, so MAX over the last seven
        ' characters finds the highest one as text.
        Dim _SQL As String = "SELECT MAX(RIGHT(purchasenumber,7)) as lastnumber FROM " & _OUTPUT_TABLE & " WHERE LEFT(purchasenumber,1) = 'U';"

        Dim recOut As ADODB.Recordset = GetRecordset(_SQL)

        ' With no U-numbered purchases the maximum is NULL, whose text is empty, so numbering
        ' starts at U0000001.
        If recOut.Fields(0).Value.ToString = "" Then

            purchasenumber = "U" & Right("00000001", 7)

        Else

            ' Example: last number 0000041 gives Val 41, plus 1 is 42, and padding then cutting to
            ' the last seven characters gives U0000042. Only seven digits are kept, so 9999999 + 1
            ' becomes U0000000.
            purchasenumber = "U" & Right("0000000" & (CStr(Val(recOut.Fields("lastnumber").Value.ToString) + 1)), 7)

        End If
        categoryid = 3
        MyBase.Store()

        Store = CInt(MyBase.Store())
    End Function
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional UserID As String = "")
        Dim AllUserFields As String() = Nothing

        MyBase.Load(RecordID, AllUserFields)
    End Sub

    Public Sub UpdateTotals()
        ' Sums tax-exclusive and tax-inclusive line totals per purchase and sets totaltax to their
        ' difference. For example, lines of 100/110 and 50/55 give totallines 150 and totaltax 15.
        ' Because of the inner join, purchases without lines are left unchanged.
        Dim _SQL As String = "UPDATE " & _OUTPUT_TABLE & " as purchase " &
            "JOIN (SELECT purchaseid, SUM(taxexclusivetotal) AS ExTotal, SUM(taxinclusivetotal) AS IncTotal " &
                  "FROM " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "is_item_purchase_line " &
                  "GROUP by purchaseid) AS NewTotals " &
            "USING(purchaseID) " &
            "SET purchase.totallines = NewTotals.ExTotal, " &
                "purchase.totaltax = NewTotals.IncTotal - NewTotals.ExTotal;"
        ExecuteSQL(_SQL, False)
    End Sub

    Public Function GetRecords() As ADODB.Recordset
        ' Totals are refreshed first so the returned rows carry current values.
        UpdateTotals()
        Dim _SQL As String = "SELECT * FROM " & _INPUT_TABLE & " AS purchase WHERE purchasestatusid = 3;"
        Return GetRecordset(_SQL)
    End Function

End Class
