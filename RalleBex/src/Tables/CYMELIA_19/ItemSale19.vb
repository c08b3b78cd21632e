Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.GenericEntites.MYOB19
Imports RalleBex.Tables.CYMELIA


Namespace Tables.CYMELIA_19
    Public Class ItemSaleLine
        Inherits CYMELIA.ItemSaleLine

        ''' <summary>
        ''' Reads and writes the inherited _RecordID field under the name CardRecordId.
        ''' </summary>
        Public Property CardRecordId As String
            Get
                Return _RecordID
            End Get
            Set(value As String)
                _RecordID = value
            End Set
        End Property

        ''' <summary>
        ''' The default input table, record ID column and output table are passed unchanged to the
        ''' base constructor.
        ''' </summary>
        Public Sub New(Optional ByVal sInputTable As String = "MYOB.ItemSaleLines", Optional ByVal sRecordID As String = "ItemSaleLineID", Optional sOutputTable As String = "MYOB.Import_Item_Sales")
            MyBase.New(sInputTable, sRecordID, sOutputTable)
        End Sub

        ''' <summary>
        ''' Returns a new ItemSale on each call; that constructor builds its own new ItemSaleLine.
        ''' </summary>
        Public Overrides Function getParent() As ML_MYOB_Table
            Return New ItemSale
        End Function

        ''' <summary>
        ''' Fills oParams.SkuList only when it is Nothing, using an item handler that shares this
        ''' line's database connection. Because the list is stored on the params object, later lines
        ''' loaded with the same params reuse it instead of querying again. Any exception, from the
        ''' SKU lookup or from the base load, gives False.
        ''' </summary>
        Public Overrides Function LoadFromGESaleItem(oWebsiteOrderItem As GESaleItem, ByRef ConnectedAccountingSystem As GEAccountingSystem, ByRef oParams As GESaleParams) As Boolean
            Try
                If IsNothing(oParams.SkuList) Then
                    Dim oItemHandler As New CYMELIA_19.Item
                    oItemHandler._ConnectedDatabase = _ConnectedDatabase
                    oParams.SkuList = oItemHandler.GetSkuList()
                End If
                Return MyBase.LoadFromGESaleItem(oWebsiteOrderItem, ConnectedAccountingSystem, oParams)
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class
    Public Class ItemSale
        Inherits CYMELIA.ItemSale

        Public Sub New()
            ' Uses InvoiceNumber as the key column, with a new ItemSaleLine as the line handler.
            MyBase.New("MYOB.ItemSaleLines", "InvoiceNumber", "Myob.Import_Item_Sales", New ItemSaleLine)
        End Sub

        ''' <summary>
        ''' Reads sale headers from MYOB.Sales. Criteria are inserted verbatim, and an empty
        ''' Ordering becomes "ORDER BY" on the safe-quoted index field.
        ''' </summary>
        Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD) & " "
            GetRecords = Common.DatabaseFunctions.GetMYOBRecordset("SELECT * FROM MYOB.Sales " & strCriteria & " " & Ordering & ";", 0)
        End Function

        ''' <summary>
        ''' Builds the same query shape as GetRecords but selects only the InvoiceNumber column.
        ''' </summary>
        Public Overridable Function GetInvoiceNumbers(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD) & " "
            Return Common.DatabaseFunctions.GetMYOBRecordset("SELECT InvoiceNumber FROM MYOB.Sales " & strCriteria & " " & Ordering & ";", 0)
        End Function

        ''' <summary>
        ''' _TRANSLATION_FIELDS follows "SELECT *", so it must be empty or begin with a comma.
        ''' </summary>
        Public Overrides Function getQuery(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As String
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            Return "SELECT * " & _TRANSLATION_FIELDS & " FROM MYOB.Sales  " & strCriteria & " " & Ordering & ";"
        End Function

        ''' <summary>
        ''' Fills in defaults for unset params: no criteria, empty ordering, MakeSafe True. It then
        ''' loads each header row into a GEMYOB19Sale. If the recordset is Nothing, reading EOF
        ''' throws, which is caught, so the result is Nothing.
        ''' </summary>
        Public Overrides Function getGenericSales(oParams As GESaleParams) As List(Of GESale)
            Try
                If IsNothing(oParams.LoadFullRecord) Then
                    oParams.LoadFullRecord = False
                End If
                Dim strCriteria = ""
                If Not IsNothing(oParams.Criteria) Then
                    strCriteria = oParams.getSQLCriteria
                End If
                Dim Ordering = ""
                If Not IsNothing(oParams.Ordering) Then
                    Ordering = oParams.Ordering
                End If
                Dim bMakeSafe = True
                If Not IsNothing(oParams.MakeSafe) Then
                    bMakeSafe = oParams.MakeSafe
                End If
                Dim rst As ADODB.Recordset = GetRecords(strCriteria, Ordering, bMakeSafe)
                Dim RecordList As New List(Of GESale)
                ' Both branches return the list, so an empty recordset gives an empty list rather
                ' than Nothing.
                If Not rst.EOF Then
                    Do While Not rst.EOF
                        Dim r As New GEMYOB19Sale
                        If r.LoadRecordset(rst) Then
                            If oParams.LoadFullRecord Then
                                ' Full loading runs one extra line query per sale, filtered by
                                ' that sale's internal_id. For example, a sale with internal_id 42
                                ' uses "WHERE SaleID = 42". The header's Ordering is passed to the
                                ' line query as well.
                                Dim oLine As New ItemSaleLine()
                                oLine._ConnectedDatabase = _ConnectedDatabase
                                r.item_list = oLine.GetGenericRecords("WHERE SaleID = " & r.internal_id, Ordering)
                            End If
                            ' With the Accounting source the external ID comes from the customer
                            ' PO number; any other source uses the document number.
                            If oParams.InvoiceNumberSource = InvoiceNumberSources.Accounting Then
                                r.external_id = r.cust_po_number
                            Else
                                r.external_id = r.document_number
                            End If
                            RecordList.Add(r)
                        End If
                        rst.MoveNext()
                    Loop
                    Return RecordList
                Else
                    Return RecordList
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Function


        ''' <summary>
        ''' Forwards every argument to the base Store unchanged.
        ''' </summary>
        Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional SpecifiedKeyValue As String = "", Optional SaveParent As Boolean = False) As Boolean
            Return MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent)
        End Function

        ''' <summary>
        ''' With an empty header it takes the maximum InvoiceNumber across all sales. Otherwise it
        ''' filters on the prefix: for header "INV" the condition is LEFT(InvoiceNumber, 3) = 'INV'.
        ''' Single quotes in the header are doubled before it goes into the SQL.
        ''' </summary>
        Public Overrides Function GetLastInvoiceNumber(sHeader As String) As String

            Try
                Dim sql As String
                If sHeader = "" Then
                    sql = "SELECT MAX(InvoiceNumber) As LastNumber FROM MYOB.Sales;"
                Else
                    sql = "SELECT MAX(InvoiceNumber) As LastNumber FROM MYOB.Sales WHERE LEFT(InvoiceNumber, " & sHeader.Length & ") = '" & Replace(sHeader, "'", "''") & "';"
                End If
                ' A Nothing recordset, no rows, or any exception all give an empty string, so
                ' callers cannot tell "no invoices" from a failed query.
                Dim rst As ADODB.Recordset = GetRecordset(sql, "")
                If IsNothing(rst) Then
                    Return ""
                End If
                If Not rst.EOF Then
                    Return rst.Fields("LastNumber").Value
                End If
                Return ""
            Catch ex As Exception
                Return ""
            End Try
        End Function

    End Class
End Namespace
