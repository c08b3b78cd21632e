''' <summary>
''' Maps a shop product table to properties and pushes stock levels, specials and publish flags into
''' it from accounting data. The constructor builds the input and output table names from the
''' connection's table prefix and sets the cdate to c_date mapping that inherited loading uses. Each
''' stock method builds one UPDATE with a CASE on product_sku holding one WHEN per source item, so
''' rows with no matching WHEN keep their stock, and then sets each parent's stock to the sum of its
''' children with a joined aggregate. SKU-to-id lookups can use a hashtable cache filled by
''' GetCacheProductIDs. SetSpecials only writes discount ids where a discount row exists, so any
''' earlier ResetSpecials call decides what the other rows keep.
''' </summary>
Public Class VMProduct
    Inherits RalleBex.Tables.vmTable

    Protected _product_id As String
    Protected _vendor_id As String
    Protected _product_parent_id As String
    Protected _product_sku As String
    Protected _product_s_desc As String
    Protected _product_desc As String
    Protected _product_thumb_image As String
    Protected _product_full_image As String
    Protected _product_publish As String
    Protected _product_weight As String
    Protected _product_weight_uom As String
    Protected _product_length As String
    Protected _product_width As String
    Protected _product_height As String
    Protected _product_lwh_uom As String
    Protected _product_url As String
    ''' <summary>
    ''' Stock and ordered counts are nullable integers, unlike the other fields, which are strings,
    ''' so a missing database value can stay distinct from zero.
    ''' </summary>
    Protected _product_in_stock As Nullable(Of Integer)
    Protected _product_ordered As Nullable(Of Integer)
    Protected _product_stockhandle As String
    Protected _product_available_date As String
    Protected _product_availability As String
    Protected _product_special As String
    Protected _product_discount_id As String
    Protected _ship_code_id As String
    Protected _cdate As String
    Protected _mdate As String
    Protected _product_name As String
    Protected _product_sales As String
    Protected _attribute As String
    Protected _custom_attribute As String
    Protected _product_tax_id As String
    Protected _product_unit As String
    Protected _product_packaging As String
    Protected _child_options As String
    Protected _quantity_options As String
    Protected _child_option_ids As String
    Protected _product_order_levels As String
    Protected _row_version As String
    ''' <summary>
    ''' Cache of SKU to product id, both stored as strings. It stays Nothing until
    ''' GetCacheProductIDs fills it, and GetProductID uses that Nothing check to decide whether to
    ''' build it.
    ''' </summary>
    Protected __product_ids As Hashtable


    Public Overridable Property product_id() As String
        Get
            Return _product_id
        End Get
        Set(ByVal Value As String)
            _product_id = Value
        End Set
    End Property
    Public Overridable Property vendor_id() As String
        Get
            Return _vendor_id
        End Get
        Set(ByVal Value As String)
            _vendor_id = Value
        End Set
    End Property
    Public Overridable Property product_parent_id() As String
        Get
            Return _product_parent_id
        End Get
        Set(ByVal Value As String)
            _product_parent_id = Value
        End Set
    End Property
    Public Overridable Property product_sku() As String
        Get
            Return _product_sku
        End Get
        Set(ByVal Value As String)
            _product_sku = Value
        End Set
    End Property
    Public Overridable Property product_s_desc() As String
        Get
            Return _product_s_desc
        End Get
        Set(ByVal Value As String)
            _product_s_desc = Value
        End Set
    End Property
    Public Overridable Property product_desc() As String
        Get
            Return _product_desc
        End Get
        Set(ByVal Value As String)
            _product_desc = Value
        End Set
    End Property
    Public Overridable Property product_thumb_image() As String
        Get
            Return _product_thumb_image
        End Get
        Set(ByVal Value As String)
            _product_thumb_image = Value
        End Set
    End Property
    Public Overridable Property product_full_image() As String
        Get
            Return _product_full_image
        End Get
        Set(ByVal Value As String)
            _product_full_image = Value
        End Set
    End Property
    Public Overridable Property product_publish() As String
        Get
            Return _product_publish
        End Get
        Set(ByVal Value As String)
            _product_publish = Value
        End Set
    End Property
    Public Overridable Property product_weight() As String
        Get
            Return _product_weight
        End Get
        Set(ByVal Value As String)
            _product_weight = Value
        End Set
    End Property
    Public Overridable Property product_weight_uom() As String
        Get
            Return _product_weight_uom
        End Get
        Set(ByVal Value As String)
            _product_weight_uom = Value
        End Set
    End Property
    Public Overridable Property product_length() As String
        Get
            Return _product_length
        End Get
        Set(ByVal Value As String)
            _product_length = Value
        End Set
    End Property
    Public Overridable Property product_width() As String
        Get
            Return _product_width
        End Get
        Set(ByVal Value As String)
            _product_width = Value
        End Set
    End Property
    Public Overridable Property product_height() As String
        Get
            Return _product_height
        End Get
        Set(ByVal Value As String)
            _product_height = Value
        End Set
    End Property
    Public Overridable Property product_lwh_uom() As String
        Get
            Return _product_lwh_uom
        End Get
        Set(ByVal Value As String)
            _product_lwh_uom = Value
        End Set
    End Property
    Public Overridable Property product_url() As String
        Get
            Return _product_url
        End Get
        Set(ByVal Value As String)
            _product_url = Value
        End Set
    End Property
    Public Overridable Property product_in_stock() As Nullable(Of Integer)
        Get
            Return _product_in_stock
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            _product_in_stock = Value
        End Set
    End Property
    Public Overridable Property product_ordered() As Nullable(Of Integer)
        Get
            Return _product_ordered
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            _product_ordered = Value
        End Set
    End Property
    Public Overridable Property product_stockhandle() As String
        Get
            Return _product_stockhandle
        End Get
        Set(ByVal Value As String)
            _product_stockhandle = Value
        End Set
    End Property
    Public Overridable Property product_available_date() As String
        Get
            Return _product_available_date
        End Get
        Set(ByVal Value As String)
            _product_available_date = Value
        End Set
    End Property
    Public Overridable Property product_availability() As String
        Get
            Return _product_availability
        End Get
        Set(ByVal Value As String)
            _product_availability = Value
        End Set
    End Property
    Public Overridable Property product_special() As String
        Get
            Return _product_special
        End Get
        Set(ByVal Value As String)
            _product_special = Value
        End Set
    End Property
    Public Overridable Property product_discount_id() As String
        Get
            Return _product_discount_id
        End Get
        Set(ByVal Value As String)
            _product_discount_id = Value
        End Set
    End Property
    Public Overridable Property ship_code_id() As String
        Get
            Return _ship_code_id
        End Get
        Set(ByVal Value As String)
            _ship_code_id = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposed as c_date, not cdate, because the constructor's translation field selects the cdate
    ''' column under the alias c_date.
    ''' </summary>
    Public Overridable Property c_date() As String
        Get
            Return _cdate
        End Get
        Set(ByVal Value As String)
            _cdate = Value
        End Set
    End Property
    Public Overridable Property mdate() As String
        Get
            Return _mdate
        End Get
        Set(ByVal Value As String)
            _mdate = Value
        End Set
    End Property
    Public Overridable Property product_name() As String
        Get
            Return _product_name
        End Get
        Set(ByVal Value As String)
            _product_name = Value
        End Set
    End Property
    Public Overridable Property product_sales() As String
        Get
            Return _product_sales
        End Get
        Set(ByVal Value As String)
            _product_sales = Value
        End Set
    End Property
    Public Overridable Property attribute() As String
        Get
            Return _attribute
        End Get
        Set(ByVal Value As String)
            _attribute = Value
        End Set
    End Property
    Public Overridable Property custom_attribute() As String
        Get
            Return _custom_attribute
        End Get
        Set(ByVal Value As String)
            _custom_attribute = Value
        End Set
    End Property
    Public Overridable Property product_tax_id() As String
        Get
            Return _product_tax_id
        End Get
        Set(ByVal Value As String)
            _product_tax_id = Value
        End Set
    End Property
    Public Overridable Property product_unit() As String
        Get
            Return _product_unit
        End Get
        Set(ByVal Value As String)
            _product_unit = Value
        End Set
    End Property
    Public Overridable Property product_packaging() As String
        Get
            Return _product_packaging
        End Get
        Set(ByVal Value As String)
            _product_packaging = Value
        End Set
    End Property
    Public Overridable Property child_options() As String
        Get
            Return _child_options
        End Get
        Set(ByVal Value As String)
            _child_options = Value
        End Set
    End Property
    Public Overridable Property quantity_options() As String
        Get
            Return _quantity_options
        End Get
        Set(ByVal Value As String)
            _quantity_options = Value
        End Set
    End Property
    Public Overridable Property child_option_ids() As String
        Get
            Return _child_option_ids
        End Get
        Set(ByVal Value As String)
            _child_option_ids = Value
        End Set
    End Property
    Public Overridable Property product_order_levels() As String
        Get
            Return _product_order_levels
        End Get
        Set(ByVal Value As String)
            _product_order_levels = Value
        End Set
    End Property
    Public Overridable Property row_version() As String
        Get
            Return _row_version
        End Get
        Set(ByVal Value As String)
            _row_version = Value
        End Set
    End Property
    ''' <summary>
    ''' The default arguments resolve both tables to the connection prefix followed by vm_product.
    ''' With a prefix p_, the input and output tables are both p_vm_product.
    ''' </summary>
    Sub New(Optional ByVal sInputTable As String = "vm_product", Optional ByVal sIndexField As String = "product_id", Optional ByVal sOutputTable As String = "vm_product")
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sInputTable, sIndexField, VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sOutputTable, Nothing)

        _TABLE_HEADER = "vm_"
        _TABLE_NAME = "product"

        'Note that if adding fields to this them you need to take into account that these will be carried into select queries
        _TRANSLATION_FIELDS = ", cdate As c_date"

        'Field name indicate what field has to be translated for use in the table (it is the field called in the update - see UpdateJoomShoppingProduct for an example)
        'Example "product_id, product_sku, product_name, product_desc, product_s_desc, product_mainImage as product_thumb_image, product_fullImageName as product_full_image, product_publish, qty, productDateAdded, product_weight, product_width, product_length, product_height, weight_volume_units, dimension_unit, product_available_date, product_availability"
        _SRC_MAPPING_FIELDS = New ArrayList
        ' The source and destination lists are paired by position: source column cdate maps to
        ' destination field c_date.
        _SRC_MAPPING_FIELDS.Add("cdate")

        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("c_date")

        ' This is set to product_id whatever sIndexField was passed to the base constructor, so
        ' getQuery, GetProductID, GetCacheProductIDs and GetLargestID always key on product_id.
        _INDEX_FIELD = "product_id" 'this field will be compared to find a matching record
        _NAME_FIELD = "product_sku"

        _IN_MYOB_FIELD_NAME = ""

        ' SetSpecials joins this prefix with _TABLE_HEADER to build the name of the
        ' product_discount table.
        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix

    End Sub
    Public Overrides Function Load(ByVal strIndex As String, Optional ByVal ExtraParams() As String = Nothing) As Boolean
        ' CDbl throws on a non-numeric index, so only numeric keys reach the base Load. The base
        ' Load always receives Nothing for the extra parameters.
        Dim dblParentIndex As Double = CDbl(strIndex)
        Return MyBase.Load(strIndex, Nothing)
    End Function
    ''' <summary>
    ''' strCriteria is inserted as written, so it must carry its own WHERE keyword. For example,
    ''' "WHERE product_sku = 'A1'" gives SELECT *, 'no' AS full_mdate FROM the table, then the
    ''' criteria, then ORDER BY product_id.
    ''' </summary>
    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As String

        ' With no ordering given, results are sorted by the index field, so repeated loads return
        ' rows in a stable id order.
        If Ordering = "" Then
            Ordering = "ORDER BY " & SafeName(_INDEX_FIELD) & " "
        End If
        ' MakeSafe only decides whether the table name goes through SafeName. The criteria and
        ' ordering text are never altered. The constant column full_mdate is always 'no'.
        If MakeSafe Then
            getQuery = "SELECT *, 'no' AS full_mdate FROM " & SafeName(_INPUT_TABLE) & " " & strCriteria & " " & Ordering & ";"
        Else
            getQuery = "SELECT *, 'no' AS full_mdate FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";"
        End If
    End Function
    ''' <summary>
    ''' The SKU is looked up either in the in-memory cache or with a direct query. Any exception,
    ''' including a SKU missing from the cache, ends in the Catch and returns 0.
    ''' </summary>
    Public Overridable Function GetProductID(ByVal product_sku As String, Optional ByVal bUseCache As Boolean = False) As Integer
        Try
            If bUseCache Then
                ' The cache is built on first cached use. If building it fails, the call repeats
                ' itself without the cache, so one database lookup still answers.
                If __product_ids Is Nothing Then
                    If Not GetCacheProductIDs() Then
                        Return GetProductID(product_sku)
                    End If
                End If
                ' The hashtable returns Nothing for an unknown SKU, and calling ToString on it
                ' throws, so an unknown SKU lands in the Catch and returns 0. A found id string is
                ' converted to the Integer return type.
                Return __product_ids(product_sku).ToString()
            Else
                ' The SKU is escaped with MYSQLText before being quoted into the WHERE clause. If
                ' several rows share the SKU, only the first row returned is used.
                Dim sSQL As String = "SELECT " & SafeName(_INDEX_FIELD) & " as id FROM " & SafeName(_INPUT_TABLE) & " WHERE product_sku = '" & modTransfer.clCommon.MYSQLText(product_sku) & "' "
                Dim dtRecs As DataTable = _ConnectedDatabase.getDataTable(sSQL, "")
                If dtRecs.Rows.Count > 0 Then
                    ' Val parses the leading number from the id text, so a non-numeric id gives 0,
                    ' the same result as no match.
                    Return CInt(Val(dtRecs.Rows(0)("id").ToString()))
                Else
                    Return 0
                End If
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Rebuilds the cache from scratch on every call, replacing any earlier contents. It returns
    ''' False on any query failure, which GetProductID treats as the signal to query directly.
    ''' </summary>
    Public Function GetCacheProductIDs() As Boolean
        Try
            __product_ids = New Hashtable()
            Dim sSQL As String = "SELECT " & SafeName(_INDEX_FIELD) & ", product_sku FROM " & SafeName(_INPUT_TABLE) & "; "
            Dim dtRecs As DataTable = GetDataTable(sSQL)
            For Each rwItem As DataRow In dtRecs.Rows
                ' Blank or whitespace-only SKUs are left out of the cache, so looking one up later
                ' fails and returns 0.
                If rwItem("product_sku").ToString().Trim().Length > 0 Then
                    Dim sProductSKU As String = rwItem("product_sku").ToString()
                    Dim sID As String = rwItem(_INDEX_FIELD).ToString()
                    ' Hashtable.Add throws on a duplicate key. Swallowing that exception keeps the
                    ' first id read for a repeated SKU and goes on to the next row.
                    Try
                        __product_ids.Add(sProductSKU, sID)
                    Catch ex As Exception

                    End Try
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the highest product_id in the input table. On an empty table MAX yields NULL, which
    ''' is returned as 0.0.
    ''' </summary>
    Public Function GetLargestID() As Double
        'check the largest ID already entered
        Dim _Largest = "SELECT MAX(" & SafeName(_INDEX_FIELD) & ") AS LargestID FROM " & SafeName(_INPUT_TABLE) & ";"
        Dim rstTransfer As ADODB.Recordset = _ConnectedDatabase.GetRecordset(_Largest, "")
        If IsDBNull(rstTransfer.Fields("LargestID").Value) Then
            GetLargestID = 0.0
        Else
            GetLargestID = rstTransfer.Fields("LargestID").Value
        End If
        rstTransfer.Close()
    End Function
    ''' <summary>
    ''' Sets product_in_stock for each item in oItems.items, matched by item number to product_sku,
    ''' in one CASE update. It then rolls child stock up to parents, and the Boolean returned is the
    ''' result of that second statement.
    ''' </summary>
    Public Overridable Function UpdateBrivodexStock(ByVal oItems As Object, ByRef MainProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, ByRef nvcNonSellableItemQty As System.Collections.Specialized.NameValueCollection) As Boolean
        Try
            Dim strSQL As String = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET product_in_stock = CASE product_sku "
            Dim strStockOnHand As String

            For Each oItem As MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item In oItems.items
                ' Items that are not inventoried get a fixed 99999, so they always show as in
                ' stock.
                If oItem.IsInventoried Then
                    ' The stock figure follows the configured option. For example, with on hand
                    ' 10, committed 3 and non-sellable 2, the options give 7, 10 or 5, and any
                    ' other option uses the item's available quantity.
                    Select Case VALRALIA_OPTIONS.Accounting.Current.Items.qty_stock_on_hand
                        Case RalleBex.QuantityStockOnHandOptions.On_Hand_Less_Sold_on_Orders
                            strStockOnHand = oItem.QuantityOnHand - Convert.ToDouble(oItem.QuantityCommitted)
                        Case RalleBex.QuantityStockOnHandOptions.On_Hand
                            strStockOnHand = oItem.QuantityOnHand
                        Case RalleBex.QuantityStockOnHandOptions.On_Hand_Less_Sold_on_Orders_and_Nonsellables
                            ' Non-sellable quantities are keyed by "I:" plus the item UID. A
                            ' missing key returns Nothing, which compares as not greater than 0,
                            ' so 0 is subtracted.
                            Dim NonSellableAmount As String = nvcNonSellableItemQty.Item("I:" & oItem.UID.ToString)
                            If Not NonSellableAmount > 0 Then
                                NonSellableAmount = 0
                            End If
                            strStockOnHand = oItem.QuantityOnHand - Convert.ToDouble(oItem.QuantityCommitted) - NonSellableAmount
                        Case Else
                            strStockOnHand = oItem.QuantityAvailable
                    End Select
                Else
                    strStockOnHand = "99999"
                End If
                ' Each item adds one WHEN clause, with its number escaped. If a number repeats,
                ' the first matching WHEN in the CASE decides the value.
                strSQL = strSQL & "WHEN '" & clCommon.MYSQLText(oItem.Number) & "' THEN '" & strStockOnHand & "' "
            Next

            ' The ELSE branch keeps the current stock for products that match no item, so the
            ' update only changes listed SKUs.
            strSQL = strSQL & " ELSE product_in_stock END "
            ExecuteSQL(strSQL, False)

            'Make sure that the parent product stock level is set to the sum of the child options
            strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " AS BaseTable " & _
            " JOIN (SELECT product_parent_id, sum(product_in_stock) AS stock_count FROM `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products` WHERE product_parent_id > 0 GROUP BY product_parent_id) AS ChildStockCount ON BaseTable.virtuemart_product_id = ChildStockCount.product_parent_id " & _
            " SET product_in_stock = stock_count;"
            ' Joins each parent row to the sum of product_in_stock over its children
            ' (product_parent_id > 0). A parent whose children hold 2 and 3 is set to 5. Parents
            ' with no children are not matched by the join and keep their value.
            Return ExecuteSQL(strSQL, False)
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Same flow as UpdateBrivodexStock, fed from a recordset. Each statement runs even after an
    ''' earlier one fails, and bolResult turns False if any of them fails.
    ''' </summary>
    Public Overridable Function UpdateStock(ByVal rstMyobStockList As ADODB.Recordset, ByRef MainProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, ByRef nvcNonSellableItemQty As System.Collections.Specialized.NameValueCollection) As Boolean
        Try

            Dim bolResult As Boolean = True
            Dim strSQL As String = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET product_in_stock = CASE product_sku "
            Dim strStockOnHand As String

            ' Reads the recordset forward to EOF, so the caller's cursor is left at the end.
            While Not rstMyobStockList.EOF

                ' Only the exact value "Y" counts as inventoried. Any other value gets 99999.
                If rstMyobStockList.Fields("ItemIsInventoried").Value = "Y" Then
                    Select Case VALRALIA_OPTIONS.Accounting.Current.Items.qty_stock_on_hand
                        Case RalleBex.QuantityStockOnHandOptions.On_Hand_Less_Sold_on_Orders
                            strStockOnHand = rstMyobStockList.Fields("QuantityOnHand").Value - rstMyobStockList.Fields("SellOnOrder").Value

                        Case RalleBex.QuantityStockOnHandOptions.On_Hand
                            strStockOnHand = rstMyobStockList.Fields("QuantityOnHand").Value
                        Case RalleBex.QuantityStockOnHandOptions.On_Hand_Less_Sold_on_Orders_and_Nonsellables
                            ' Keyed by "I:" plus ItemID. A missing entry is Nothing, does not pass
                            ' the > 0 test and becomes 0.
                            Dim NonSellableAmount As Object = nvcNonSellableItemQty.Item("I:" & rstMyobStockList.Fields("ItemID").Value)
                            If Not NonSellableAmount > 0 Then
                                NonSellableAmount = 0
                            End If
                            strStockOnHand = rstMyobStockList.Fields("QuantityOnHand").Value - rstMyobStockList.Fields("SellOnOrder").Value - NonSellableAmount
                        Case Else
                            strStockOnHand = rstMyobStockList.Fields("QuantityAvailable").Value
                    End Select
                Else
                    strStockOnHand = "99999"
                End If

                ' The item number is escaped with MYSQLText. The computed stock is quoted as a
                ' string and converted by the database when assigned.
                strSQL = strSQL & "WHEN '" & clCommon.MYSQLText(rstMyobStockList.Fields("ItemNumber").Value.ToString()) & "' THEN '" & strStockOnHand & "' "     'sets the qty in stock according to that of myob
                rstMyobStockList.MoveNext()


            End While
            strSQL = strSQL & " ELSE product_in_stock END "
            If Not ExecuteSQL(strSQL, False) Then
                bolResult = False
            End If


            'Make sure that the parent product stock level is set to the sum of the child options
            strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " AS BaseTable " & _
            " JOIN (SELECT product_parent_id, sum(product_in_stock) AS stock_count FROM `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products` WHERE product_parent_id > 0 GROUP BY product_parent_id) AS ChildStockCount ON BaseTable.virtuemart_product_id = ChildStockCount.product_parent_id " & _
            " SET product_in_stock = stock_count;"
            If Not ExecuteSQL(strSQL, False) Then
                bolResult = False
            End If

            ' Negative product_ordered values are raised to 0 across the whole table. Zero and
            ' positive values are left alone.
            strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " AS BaseTable " & _
" SET product_ordered = 0 where product_ordered < 0;"
            If Not ExecuteSQL(strSQL, False) Then
                bolResult = False
            End If


            Return bolResult

        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Source rows are grouped by itemId and each group's stock is summed. Rows for one item must
    ''' be adjacent, because a group is written only when the next itemId starts. Products sold in
    ''' the last hour whose stock would rise are skipped.
    ''' </summary>
    Public Overridable Function UpdateStockFromNetsuite(ByVal AccountItems As System.Collections.Generic.List(Of RalleBex.Tables.NetsuiteTables.SerializedNetsuiteItem.StockLevelResult), ByRef MainProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, ByRef nvcNonSellableItemQty As System.Collections.Specialized.NameValueCollection, Optional ByVal bRunResetOrdered As Boolean = True) As Boolean
        Try
            Dim strSQL As String
            Dim intTotalDocumentStock As Integer = 0
            Dim intTotalBackOrderedStock As Integer = 0
            Dim strCurrentItemNumber As String = ""
            ' Reads the first itemId so the first row is not treated as a change of item. A
            ' Nothing list still fails on the Count check below, and the Catch then returns False.
            If Not IsNothing(AccountItems) Then
                If AccountItems.Count > 0 Then
                    strCurrentItemNumber = AccountItems.Item(0).itemId
                End If
            End If
            Dim bolResult As Boolean = True
            ' An empty list returns True straight away and runs no SQL, so product_ordered is not
            ' reset either.
            If AccountItems.Count = 0 Then
                UpdateStockFromNetsuite = True
                GoTo SkipUpdateQuantityAll
            End If
            'Create a list of products sold in the last 60 minutes
            Dim rstRecentProductChanges As DataTable = GetDataTable("SELECT * from _last_product_sale WHERE last_sale_date > '" & clCommon.MYSQLDateTime(ConvertToGMT(Now.AddMinutes(-60), "GMT")) & "';")
            Dim dicRecentProductChanges As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
            ' Add throws if a SKU appears twice in the recent-sale rows, which ends the whole
            ' method with False through the Catch.
            For Each rwNextRow In rstRecentProductChanges.Rows
                dicRecentProductChanges.Add(rwNextRow("product_sku"), rwNextRow("products_available"))
                Application.DoEvents()
            Next

            'Get details of current stock levels
            strSQL = "SELECT product_sku, product_in_stock FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_product_id"

            Dim dicMyobIDs As New Dictionary(Of String, Integer)

            Dim strUpdateBackorderSQL As String
            strUpdateBackorderSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET product_backordered = CASE product_sku "

            ' Besides the CASE on stock, this statement has no WHERE clause, so product_ordered is
            ' set to 0 on every row whenever it runs.
            strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET product_ordered = 0, product_in_stock = CASE product_sku "


            Dim blnSkipItemDueToOutofStock As Boolean = False
            Dim bolSkipAdd As Boolean = False
            For Each oItem As RalleBex.Tables.NetsuiteTables.SerializedNetsuiteItem.StockLevelResult In AccountItems
                ' A change of itemId writes the finished group's totals and then resets both
                ' totals. For example, with the On_Hand option, rows A:5, A:3, B:2 write A as 8
                ' when B is reached, and B as 2 after the loop.
                If oItem.itemId <> strCurrentItemNumber And strCurrentItemNumber <> "" Then
                    If Not blnSkipItemDueToOutofStock Then
                        strSQL = strSQL & "WHEN '" & clCommon.MYSQLText(strCurrentItemNumber) & "' THEN '" & intTotalDocumentStock & "' "
                        strUpdateBackorderSQL = strUpdateBackorderSQL & " WHEN '" & clCommon.MYSQLText(strCurrentItemNumber) & "' THEN '" & intTotalBackOrderedStock & "' "
                    End If
                    intTotalDocumentStock = 0
                    intTotalBackOrderedStock = 0
                End If
                strCurrentItemNumber = oItem.itemId
                ' The skip flag is cleared on every row, so for an item with several rows only the
                ' check on its last row decides whether the group is written.
                blnSkipItemDueToOutofStock = False


                ' Backordered quantity is assigned, not added, so a group records the value from
                ' its last row.
                intTotalBackOrderedStock = oItem.quantityBackOrdered
                Select Case VALRALIA_OPTIONS.Accounting.Current.Items.qty_stock_on_hand
                    Case RalleBex.QuantityStockOnHandOptions.On_Hand_Less_Sold_on_Orders
                        intTotalDocumentStock = intTotalDocumentStock + (oItem.quantityOnHand - oItem.quantityCommitted)
                    Case RalleBex.QuantityStockOnHandOptions.On_Hand
                        intTotalDocumentStock = intTotalDocumentStock + oItem.quantityOnHand
                    Case Else
                        intTotalDocumentStock = intTotalDocumentStock + oItem.quantityAvailable
                End Select

                'Check to see if available stock has gone up since last product update (and if it has, check if the product was sold in the last 60 minutes)
                'Get the existing instock value (including fetch from database on the initial iteration)
                If dicRecentProductChanges.ContainsKey(oItem.itemId) Then
                    ' If the shop's recorded availability after a recent sale is below the new
                    ' running total, the item is skipped. Once that happens, the parent update
                    ' will not reset product_ordered for this run.
                    If dicRecentProductChanges(oItem.itemId) < intTotalDocumentStock Then
                        blnSkipItemDueToOutofStock = True
                        bRunResetOrdered = False    'Dont set the ordered count to zero if we are going to skip this item
                    End If
                End If
                If Not blnSkipItemDueToOutofStock Then 'Skip records if they have gone out of stock since the last sale - if they come into stock then they should be updated on the next run (or 60 minutes later)
                    ' This is set once any row passes the recent-sale check. If no row passes,
                    ' neither CASE statement is executed.
                    bolSkipAdd = True
                    If dicMyobIDs.ContainsKey(oItem.itemId) = False Then
                        dicMyobIDs.Add(oItem.itemId, oItem.bin_InternalID)
                    End If
                End If
            Next

            ' Earlier groups are written when the next itemId starts. This final write covers
            ' the last group only, and checks the skip flag like the earlier writes.
            If Not blnSkipItemDueToOutofStock Then
                strSQL = strSQL & "WHEN '" & clCommon.MYSQLText(strCurrentItemNumber) & "' THEN '" & intTotalDocumentStock & "' "
                strUpdateBackorderSQL = strUpdateBackorderSQL & "WHEN '" & clCommon.MYSQLText(strCurrentItemNumber) & "' THEN '" & intTotalBackOrderedStock & "' "
            End If
            strSQL = strSQL & " ELSE product_in_stock END "
            strUpdateBackorderSQL = strUpdateBackorderSQL & " ELSE product_backordered END "


            ' The backorder update runs only if the stock update succeeded, so a failure leaves
            ' backorder values as they were.
            If bolSkipAdd Then
                bolResult = ExecuteSQL(strSQL, False)
            End If
            If bolSkipAdd And bolResult Then
                'Update backorderd field
                bolResult = ExecuteSQL(strUpdateBackorderSQL, False)
            End If
            ' The parent roll-up runs only when the earlier statements succeeded. product_ordered
            ' is reset there too unless a recent-sale skip cleared bRunResetOrdered.
            If bolResult Then
                'Make sure that the parent product stock level is set to the sum of the child options
                Dim strAddSQL As String = ""
                If bRunResetOrdered Then
                    strAddSQL = ", product_ordered = 0"
                End If
                strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " AS BaseTable " & _
                " JOIN (SELECT product_parent_id, sum(product_in_stock) AS stock_count FROM `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products` WHERE product_parent_id > 0 GROUP BY product_parent_id) AS ChildStockCount ON BaseTable.virtuemart_product_id = ChildStockCount.product_parent_id " & _
                " SET product_in_stock = stock_count" & strAddSQL & ";"
                bolResult = ExecuteSQL(strSQL, False)
            End If

            UpdateStockFromNetsuite = bolResult
        Catch ex As Exception
            Return False
        End Try
' An empty list jumps here, past the Try, keeping the True already assigned as the return value.
SkipUpdateQuantityAll:
    End Function
    ''' <summary>
    ''' With iProductID above 0, only that product's discount id and special flag are cleared.
    ''' Otherwise every row is cleared. The ExecuteSQL result is not checked, so only an exception
    ''' gives False.
    ''' </summary>
    Public Overridable Function ResetSpecials(Optional ByVal bolToBeFixed As Boolean = False, Optional ByVal iProductID As Integer = 0) As Boolean
        Try
            'This procedure cheats the mysql view that is created on your server which always has the records marked as special unless there is a discount entry for it.

            Dim strSQL As String
            If iProductID > 0 Then
                strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET product_discount_id = 0, product_special = 'N' WHERE product_id = " & iProductID & ";"
            Else
                strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET product_discount_id = 0, product_special = 'N';"
            End If

            _ConnectedDatabase.ExecuteSQL(strSQL, False)

            ResetSpecials = True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Two statements run in order: the discount id is copied from the discount table joined on
    ''' temp_product_id, then rows with a non-zero id are flagged 'Y'. Running the second first
    ''' would flag by stale ids.
    ''' </summary>
    Public Overridable Function SetSpecials(Optional ByVal bolToBeFixed As Boolean = False, Optional ByVal nvcProductsOnSpecial As Specialized.NameValueCollection = Nothing) As Boolean
        Try
            'This procedure cheats the mysql view that is created on your server which always has the records marked as special unless there is a discount entry for it.

            Dim strSQL As String = "UPDATE " & SafeName(_OUTPUT_TABLE) & " AS product " & _
                "JOIN " & SafeName(_JOOMLA_HEADER & _TABLE_HEADER & "product_discount") & " AS disc " & _
                "ON product.product_id = disc.temp_product_id " & _
                "SET product.product_discount_id = disc.discount_id;"

            _ConnectedDatabase.ExecuteSQL(strSQL, False)

            strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET product_special = 'Y' WHERE product_discount_id <> 0;"

            _ConnectedDatabase.ExecuteSQL(strSQL, False)
            SetSpecials = True
        Catch ex As Exception
            Return False
        End Try

    End Function
    Public Overridable Function DeactivateProducts() As Boolean

    End Function
    ''' <summary>
    ''' First unpublishes every product, then republishes those whose product_sku is in ProductIDs.
    ''' The argument must already be a SQL list of quoted SKUs, such as 'A1','B2'.
    ''' </summary>
    Public Overridable Function ActivateProducts(ByVal ProductIDs As String) As Boolean

        Try
            Dim strSQL As String = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET product_publish = 'N';"

            If Not _ConnectedDatabase.ExecuteSQL(strSQL, False) Then Return False

            ' If this second statement fails, the method returns False with all products left
            ' unpublished by the first. An empty ProductIDs produces IN (), which MySQL rejects,
            ' giving the same outcome.
            strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET product_publish = 'Y' WHERE product_sku IN (" & ProductIDs & ");"

            If Not _ConnectedDatabase.ExecuteSQL(strSQL, False) Then Return False

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Overridable step for work after the specials are set. Here it does nothing and reports
    ''' success.
    ''' </summary>
    Public Overridable Function FinalizeSpecials() As Boolean
        Return True
    End Function
End Class
