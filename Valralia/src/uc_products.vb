' Maps a row of uc_products, keyed by vid, and carries the product-level sync operations: finding
' vid or nid by model or item id, indexing products by item_id in memory, switching product nodes
' on and off, rebuilding the stock table from an external stock recordset, and deleting rows with
' a zero id. UpdateStock drives a uc_product_stock object on the same connection and then joins
' back to uc_products by model. Several methods write to the node table directly, so they change
' the rows that uc_node maps.
Imports RalleBex.Tables
Public Class uc_products
    Inherits MYSQL_Table
#Region "Field Declarations"
    Private _vid As String
    Public Property vid() As String
        Get
            Return _vid
        End Get
        Set(Value As String)
            _vid = Value
        End Set
    End Property
    Private _nid As String
    Public Property nid() As String
        Get
            Return _nid
        End Get
        Set(Value As String)
            _nid = Value
        End Set
    End Property
    Private _model As String
    Public Property model() As String
        Get
            Return _model
        End Get
        Set(Value As String)
            _model = Value
        End Set
    End Property
    Private _list_price As String
    Public Property list_price() As String
        Get
            Return _list_price
        End Get
        Set(Value As String)
            _list_price = Value
        End Set
    End Property
    Private _cost As String
    Public Property cost() As String
        Get
            Return _cost
        End Get
        Set(Value As String)
            _cost = Value
        End Set
    End Property
    Private _sell_price As String
    Public Property sell_price() As String
        Get
            Return _sell_price
        End Get
        Set(Value As String)
            _sell_price = Value
        End Set
    End Property
    Private _weight As String
    Public Property weight() As String
        Get
            Return _weight
        End Get
        Set(Value As String)
            _weight = Value
        End Set
    End Property
    Private _weight_units As String
    Public Property weight_units() As String
        Get
            Return _weight_units
        End Get
        Set(Value As String)
            _weight_units = Value
        End Set
    End Property
    Private _length As String
    Public Property length() As String
        Get
            Return _length
        End Get
        Set(Value As String)
            _length = Value
        End Set
    End Property
    Private _width As String
    Public Property width() As String
        Get
            Return _width
        End Get
        Set(Value As String)
            _width = Value
        End Set
    End Property
    Private _height As String
    Public Property height() As String
        Get
            Return _height
        End Get
        Set(Value As String)
            _height = Value
        End Set
    End Property
    Private _length_units As String
    Public Property length_units() As String
        Get
            Return _length_units
        End Get
        Set(Value As String)
            _length_units = Value
        End Set
    End Property
    Private _pkg_qty As String
    Public Property pkg_qty() As String
        Get
            Return _pkg_qty
        End Get
        Set(Value As String)
            _pkg_qty = Value
        End Set
    End Property
    Private _default_qty As String
    Public Property default_qty() As String
        Get
            Return _default_qty
        End Get
        Set(Value As String)
            _default_qty = Value
        End Set
    End Property
    Private _ordering As String
    Public Property ordering() As String
        Get
            Return _ordering
        End Get
        Set(Value As String)
            _ordering = Value
        End Set
    End Property
    Private _shippable As String
    Public Property shippable() As String
        Get
            Return _shippable
        End Get
        Set(Value As String)
            _shippable = Value
        End Set
    End Property
    Private _mdate As String
    Public Property mdate() As String
        Get
            Return _mdate
        End Get
        Set(Value As String)
            _mdate = Value
        End Set
    End Property
    Private _item_id As String
    Public Property item_id() As String
        Get
            Return _item_id
        End Get
        Set(Value As String)
            _item_id = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' After the base constructor, vid is set again as the index field, model is registered as the
    ''' name field, and _IN_MYOB_FIELD_NAME is cleared to an empty string.
    ''' </summary>
    Public Sub New()
        MyBase.New("uc_products", "vid", "uc_products")
        _INDEX_FIELD = "vid"
        _NAME_FIELD = "model"
        _IN_MYOB_FIELD_NAME = ""
    End Sub
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID)
    End Sub
    ''' <summary>
    ''' Each row gets an extra constant column full_mdate holding 'no', next to all real columns,
    ''' ordered by vid.
    ''' </summary>
    Public Overloads Function GetRecords() As ADODB.Recordset
        Dim strSQL As String = "SELECT *, 'no' as full_mdate " & _
                                " FROM " & _INPUT_TABLE & _
                                " ORDER BY " & _INDEX_FIELD & ";"

        Return GetRecordset(strSQL)
    End Function
    Public Sub ResetSpecials()
        Dim strSQL As String = "UPDATE " & _OUTPUT_TABLE & " SET product_discount_id = 0, product_special = 'N';"
    End Sub
    ''' <summary>
    ''' Sets every product node to status 0. If this runs before ActivateProducts, only the nodes
    ''' named in its list end up with status 1.
    ''' </summary>
    Public Sub DeactivateProducts()
        Dim strSQL As String = "UPDATE node SET status = 0 WHERE type = 'product';"
        ExecuteSQL(strSQL)
    End Sub
    Public Sub ActivateProducts(ByVal ProductIDs As String)
        ' Sets status 1 on the product nodes whose nid is in the comma-separated ProductIDs list.
        Dim strSQL As String = "UPDATE node SET status = 1 WHERE type = 'product' AND nid IN (" & ProductIDs & ");"
        ExecuteSQL(strSQL)
    End Sub
    ''' <summary>
    ''' Unlike uc_node.Store, all three arguments are forwarded here and the base result is returned
    ''' as is.
    ''' </summary>
    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal strSpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
        If MyBase.Store(bolUpdateDuplicates, strSpecifiedKeyValue, SaveParent) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The model lookup wins when both arguments are given. With an empty model and an ItemID of 0
    ''' or less, 0 is returned without any query. Only the first matching row is read, and 0 also
    ''' means no match.
    ''' </summary>
    Public Function getVid(Optional strModel As String = "", Optional ItemID As Integer = 0) As Integer
        Dim strSQL As String
        If strModel <> "" Then
            strSQL = "SELECT vid FROM uc_products WHERE model = '" & clCommon.MYSQLText(strModel) & "'"

        ElseIf ItemID > 0 Then
            ' ItemID is compared as a quoted string, as in item_id = '17'.
            strSQL = "SELECT vid FROM uc_products WHERE item_id = '" & ItemID & "'"

        Else
            Return 0
        End If
        Dim rstProduct As ADODB.Recordset = GetRecordset(strSQL)
        If Not rstProduct.EOF Then
            Return rstProduct.Fields("vid").Value
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Works like the model lookup in getVid and returns the nid of the first match, or 0 when
    ''' nothing matches. An empty model is still queried.
    ''' </summary>
    Public Function getNid(ByVal strModel As String) As Integer
        Dim strSQL As String = "SELECT nid FROM uc_products WHERE model = '" & clCommon.MYSQLText(strModel) & "'"

        Dim rstProduct As ADODB.Recordset = GetRecordset(strSQL)
        If Not rstProduct.EOF Then
            Return rstProduct.Fields("nid").Value
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Holds one slot of GetProductArray. Because this is a Structure, each ArrayList entry is a
    ''' separate boxed copy, so reusing one variable while filling does not alter entries already
    ''' stored.
    ''' </summary>
    Public Structure ProductArrayRecord
        Dim item_id As Integer
        Dim vid As Integer
        Dim nid As Integer
        Dim model As String
        Dim sell_price As Double
    End Structure

    ''' <summary>
    ''' Returns an ArrayList indexed by item_id, so a product is found with aryArray(item_id)
    ''' instead of a search. Slots with no product hold an all-default record whose item_id is 0. An
    ''' empty table gives an empty list, and an error outside the per-row Try gives Nothing.
    ''' </summary>
    Public Function GetProductArray() As ArrayList
        Try
            Dim strSQL As String = "SELECT item_id, vid, nid, model, sell_price FROM uc_products ORDER BY item_id DESC;"
            Dim rstArray As ADODB.Recordset = GetRecordset(strSQL)
            Dim aryArray As New ArrayList
            Dim PARec As New ProductArrayRecord
            If Not rstArray.EOF Then
                ' Rows arrive sorted by item_id descending, so the first row holds the largest id,
                ' and the list is padded to that id plus one. With a top item_id of 42, this adds
                ' 43 records at indices 0 to 42, so every later item_id has a slot.
                While aryArray.Count < rstArray.Fields("item_id").Value + 1
                    aryArray.Add(PARec)
                    Application.DoEvents()
                End While
                While Not rstArray.EOF
                    ' A row whose fields cannot be converted, such as one holding a null, is
                    ' skipped silently and its slot keeps the default record. The same happens to
                    ' a negative item_id, which has no slot.
                    Try
                        PARec.item_id = rstArray.Fields("item_id").Value
                        PARec.vid = rstArray.Fields("vid").Value
                        PARec.nid = rstArray.Fields("nid").Value
                        PARec.model = rstArray.Fields("model").Value
                        PARec.sell_price = rstArray.Fields("sell_price").Value
                        aryArray(PARec.item_id) = PARec
                    Catch ex As Exception

                    End Try
                    Application.DoEvents()
                    rstArray.MoveNext()
                End While
            End If
            Return aryArray
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Empties uc_product_stock, queues one row per stock record with active "1" and a quantity
    ''' picked by the qty_stock_on_hand option, stores the batch, and then copies nid from
    ''' uc_products where model equals sku. A failed StoreBatch or nid update makes the result
    ''' False, but the later steps still run. An exception returns False after the truncate has
    ''' already happened.
    ''' </summary>
    Public Function UpdateStock(ByVal rstMyobStockList As ADODB.Recordset, ByRef MainProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel, ByRef nvcNonSellableItemQty As System.Collections.Specialized.NameValueCollection) As Boolean
        Try
            Dim bolOK As Boolean = True
            Dim strSQL As String
            Dim objStock As New uc_product_stock
            strSQL = "TRUNCATE TABLE uc_product_stock;"
            ExecuteSQL(strSQL)

            ' Gives the stock object this object's connection, so the truncate, the batch and the
            ' join all reach the same database.
            objStock._ConnectedDatabase = _ConnectedDatabase
            MainProgressBar.Value = 0
            MainProgressBar.Maximum = rstMyobStockList.RecordCount
            lblStatusLabel.Text = "Transferring Products " & MainProgressBar.Value & " of " & MainProgressBar.Maximum
            Application.DoEvents()
            While Not rstMyobStockList.EOF
                With objStock
                    .active = "1"
                    .sku = rstMyobStockList.Fields("ItemNumber").Value
                    .stock = rstMyobStockList.Fields("QuantityOnHand").Value - rstMyobStockList.Fields("SellOnOrder").Value
                    ' With Available_After_Committed, stock is on hand minus sold on order, so 10
                    ' on hand and 3 on order gives 7. On_Hand_Only keeps 10, and any option not
                    ' listed uses QuantityAvailable as given.
                    If VALRALIA_OPTIONS.Accounting.Current.Items.qty_stock_on_hand = RalleBex.QuantityStockOnHandOptions.Available_After_Committed Then
                        .stock = rstMyobStockList.Fields("QuantityOnHand").Value - rstMyobStockList.Fields("SellOnOrder").Value
                    ElseIf VALRALIA_OPTIONS.Accounting.Current.Items.qty_stock_on_hand = RalleBex.QuantityStockOnHandOptions.On_Hand_Only Then
                        .stock = rstMyobStockList.Fields("QuantityOnHand").Value
                    ElseIf VALRALIA_OPTIONS.Accounting.Current.Items.qty_stock_on_hand = RalleBex.QuantityStockOnHandOptions.Available_After_On_Purchase_Not_Sold Then
                        ' Non-sellable quantities are looked up under "I:" plus the ItemID. A
                        ' missing key gives Nothing, and that or any value not above zero counts
                        ' as 0. So 10 on hand, 3 on order and 2 non-sellable gives 5.
                        Dim NonSalable As Object = nvcNonSellableItemQty.Item("I:" & rstMyobStockList.Fields("ItemID").Value)
                        If Not NonSalable > 0 Then NonSalable = 0
                        .stock = rstMyobStockList.Fields("QuantityOnHand").Value - rstMyobStockList.Fields("SellOnOrder").Value - NonSalable
                    Else
                        .stock = rstMyobStockList.Fields("QuantityAvailable").Value
                    End If
                    .AddToBatch()
                End With
                With MainProgressBar
                    ' Maximum comes from RecordCount, and the bar stops there, so extra records
                    ' never push Value past it.
                    If .Value < .Maximum Then
                        .Increment(1)
                        lblStatusLabel.Text = "Transferring Products " & MainProgressBar.Value & " of " & MainProgressBar.Maximum
                        Application.DoEvents()
                    End If
                End With
                rstMyobStockList.MoveNext()
            End While
            If Not objStock.StoreBatch() Then
                bolOK = False
            End If
            ' Must run after StoreBatch so the new rows exist. Stock rows whose sku matches no
            ' model are left untouched by this update.
            strSQL = "UPDATE uc_product_stock AS s" & _
                     " JOIN uc_products AS p ON s.sku = p.model" & _
                     " SET s.nid = p.nid;"

            If Not ExecuteSQL(strSQL) Then
                bolOK = False
            End If
            Return bolOK
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes product rows where vid or nid is 0, since vid * nid is 0 exactly when either is: vid
    ''' 5 with nid 0 gives 0. A NULL id gives a NULL product, so that row is not deleted. Only the
    ''' result of the second ExecuteSQL, which removes product nodes with a zero nid or vid, is
    ''' returned.
    ''' </summary>
    Public Function RemoveOrphans()
        Dim strSQL As String = "DELETE FROM " & _OUTPUT_TABLE & " WHERE vid * nid = 0;"
        ExecuteSQL(strSQL)
        strSQL = "DELETE FROM node WHERE nid * vid = 0 AND type = 'product';"
        Return ExecuteSQL(strSQL)
    End Function
End Class
