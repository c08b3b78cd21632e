' Maps one row of the VirtueMart product price table, whose name is built from the configured
' table prefix, and adds SQL helpers that read, insert, correct and check price rows. The
' constructor fills the inherited table settings that the other methods use to build their
' queries: _INPUT_TABLE for reads and _OUTPUT_TABLE for writes, both the same table here. Shopper
' group names are resolved through a name-to-id cache that is filled from the shopper group table
' on the first lookup that needs it and then kept for the object's lifetime. SetParentNoPrice
' inserts zero-price rows for parent products, and a later CorrectBlankPrices call raises exactly
' those zero prices to 0.001.
Imports RalleBex.Tables

Public Class VM2_ProductPriceStandAlone
    Inherits vmTable
    Protected _virtuemart_product_price_id As Integer
    Protected _virtuemart_product_id As Integer
    Protected _virtuemart_shoppergroup_id As Integer
    Protected _product_price As Double?
    Protected _override As String
    Protected _product_override_price As Double?
    Protected _product_tax_id As Integer
    Protected _product_discount_id As Integer
    Protected _product_currency As Integer
    Protected _product_price_publish_up As Date?
    Protected _product_price_publish_down As Date?
    Protected _price_quantity_start As String
    Protected _price_quantity_end As String
    Protected _created_on As Date?
    Protected _created_by As Integer
    Protected _modified_on As Date?
    Protected _modified_by As Integer
    Protected _locked_on As Date?
    Protected _locked_by As Integer
    ''' <summary>
    ''' Cache keyed by "SG:" plus the upper-cased, trimmed group name, holding the group id as text;
    ''' it stays Nothing until getShopperGroupID first needs it and is never reloaded afterwards.
    ''' </summary>
    Protected _nvcShopperGroupMatch As Specialized.NameValueCollection

    Public Property virtuemart_product_price_id As Integer
        Get
            Return _virtuemart_product_price_id
        End Get
        Set(value As Integer)
            _virtuemart_product_price_id = value
        End Set
    End Property
    Public Property virtuemart_product_id As Integer
        Get
            Return _virtuemart_product_id
        End Get
        Set(value As Integer)
            _virtuemart_product_id = value
        End Set
    End Property
    Public Property virtuemart_shoppergroup_id As Integer
        Get
            Return _virtuemart_shoppergroup_id
        End Get
        Set(value As Integer)
            _virtuemart_shoppergroup_id = value
        End Set
    End Property
    Public Property product_price As Double?
        Get
            Return _product_price
        End Get
        Set(value As Double?)
            _product_price = value
        End Set
    End Property
    Public Property override As Integer
        Get
            Return _override
        End Get
        Set(value As Integer)
            _override = value
        End Set
    End Property
    Public Property product_override_price As Double?
        Get
            Return _product_override_price
        End Get
        Set(value As Double?)
            _product_override_price = value
        End Set
    End Property
    Public Property product_tax_id As Integer
        Get
            Return _product_tax_id
        End Get
        Set(value As Integer)
            _product_tax_id = value
        End Set
    End Property
    Public Property product_discount_id As Integer
        Get
            Return _product_discount_id
        End Get
        Set(value As Integer)
            _product_discount_id = value
        End Set
    End Property
    Public Property product_currency As Integer
        Get
            Return _product_currency
        End Get
        Set(value As Integer)
            _product_currency = value
        End Set
    End Property
    Public Property product_price_publish_up As Date?
        Get
            Return _product_price_publish_up
        End Get
        Set(value As Date?)
            _product_price_publish_up = value
        End Set
    End Property
    Public Property product_price_publish_down As Date?
        Get
            Return _product_price_publish_down
        End Get
        Set(value As Date?)
            _product_price_publish_down = value
        End Set
    End Property
    Public Property price_quantity_start As Integer
        Get
            Return _price_quantity_start
        End Get
        Set(value As Integer)
            _price_quantity_start = value
        End Set
    End Property
    Public Property price_quantity_end As Integer
        Get
            Return _price_quantity_end
        End Get
        Set(value As Integer)
            _price_quantity_end = value
        End Set
    End Property
    Public Property created_on As Date?
        Get
            Return _created_on
        End Get
        Set(value As Date?)
            _created_on = value
        End Set
    End Property
    Public Property created_by As Integer
        Get
            Return _created_by
        End Get
        Set(value As Integer)
            _created_by = value
        End Set
    End Property
    Public Property modified_on As Date?
        Get
            Return _modified_on
        End Get
        Set(value As Date?)
            _modified_on = value
        End Set
    End Property
    Public Property modified_by As Integer
        Get
            Return _modified_by
        End Get
        Set(value As Integer)
            _modified_by = value
        End Set
    End Property
    Public Property locked_on As Date?
        Get
            Return _locked_on
        End Get
        Set(value As Date?)
            _locked_on = value
        End Set
    End Property
    Public Property locked_by As Integer
        Get
            Return _locked_by
        End Get
        Set(value As Integer)
            _locked_by = value
        End Set
    End Property
    Sub New()
        ' The prefix is read once here, so members that use _INPUT_TABLE or _OUTPUT_TABLE keep the
        ' prefix that was configured when the object was built, while members that read the prefix
        ' setting directly pick up later changes.
        MyBase.New(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_product_prices", _
                   "virtuemart_product_price_id", _
                   modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_product_prices", _
                   Nothing)
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "product_prices"
        ' With a prefix of "jos_" this gives "jos_virtuemart_product_prices".
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE
        _INDEX_FIELD = "virtuemart_product_price_id"
        _TRANSLATION_FIELDS = ""
        'source and destination tables
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _INDEX_FIELD = "virtuemart_product_price_id"
        _NAME_FIELD = "product_price"
        _IN_MYOB_FIELD_NAME = ""
    End Sub
    ''' <summary>
    ''' UserID is accepted but never forwarded; the base Load always receives Nothing in its place.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID, Nothing)
    End Sub
    ''' <summary>
    ''' dblItemID is a product id given as text, and MakeSafe decides whether the table name goes
    ''' through SafeName. The default ordering returns each product's quantity tiers in ascending
    ''' order of their start quantity.
    ''' </summary>
    Public Overrides Function GetRecords(Optional ByVal dblItemID As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
        Dim strSQL As String
        If Ordering = "" Then
            Ordering = "ORDER BY virtuemart_product_id, price_quantity_start"
        End If
        Dim strWhere As String = ""
        If dblItemID <> "" Then
            ' Backslashes and single quotes are doubled before the value is quoted, so "12"
            ' becomes WHERE virtuemart_product_id = '12'.
            strWhere = "WHERE virtuemart_product_id = '" & dblItemID.Replace("\", "\\").Replace("'", "''") & "' "
        End If
        Dim strTable = _INPUT_TABLE
        If MakeSafe Then
            strTable = SafeName(_INPUT_TABLE)
        End If
        ' Ordering is inserted verbatim, so a caller-supplied value must include its own ORDER BY
        ' keywords.
        strSQL = "SELECT * FROM " & strTable & " " & strWhere & " " & Ordering & ";"
        Return GetRecordset(strSQL, "")
    End Function
    ''' <summary>
    ''' Returns every shopper group with its id repeated under the alias shopper_group_id; any
    ''' exception yields Nothing, so callers must check for it before reading rows.
    ''' </summary>
    Public Function GetShopperGroup() As DataTable
        Try
            Dim strSQL = "SELECT *, virtuemart_shoppergroup_id AS shopper_group_id FROM " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups ORDER BY Shopper_Group_ID;"
            Return GetDataTable(strSQL)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' getProductPrice and getShopperGroupID also hard-code 0 as the default group, so changing
    ''' this value alone would not move them.
    ''' </summary>
    Public Function GetDefaultShopperGroup() As Integer
        Return 0 'Should always be 0 in VirtueMart
    End Function

    Public Function SetParentNoPrice() As Boolean
        'This function sets products with a parent id to a fixed price of 0.00 as they must be set.
        Try
            Dim objVM2Currencies As New VM2_Currencies
            ' The currency lookup shares this object's database connection, so the id comes from
            ' the same database the insert runs against.
            objVM2Currencies._ConnectedDatabase = _ConnectedDatabase
            ' The inner query picks each distinct parent id that has no price row yet; each gets
            ' one row with price 0, the id of the configured currency code, the default group and
            ' quantities 1 to 99999. Because of the NOT IN test, running this again adds nothing
            ' for parents already priced.
            Dim strSQL As String = "INSERT INTO " & SafeName(_OUTPUT_TABLE) & " (virtuemart_product_id, product_price, product_currency, virtuemart_shoppergroup_id, price_quantity_start, price_quantity_end) " & _
                                   " SELECT ToBeAdded.product_id, 0, '" & objVM2Currencies.getID(modTransfer.VALRALIA_OPTIONS.Transfers.currency_code) & "', '" & GetDefaultShopperGroup() & "', 1, 99999 FROM " & _
                                   "(SELECT DISTINCT product_parent_id AS product_id " & _
                                    " FROM " & SafeName(_JOOMLA_HEADER & _TABLE_HEADER & "products") & _
                                    "  WHERE product_parent_id > 0 AND product_parent_id NOT IN " & _
                                    "(SELECT DISTINCT virtuemart_product_id FROM " & SafeName(_INPUT_TABLE) & ")) AS ToBeAdded " & _
                                    " ;"
            ' Any exception while building or running the statement is reported as False.
            Return ExecuteSQL(strSQL, False)
        Catch ex As Exception
            Return False
        End Try

    End Function
    'Correct zero prices of products that are parents of other products
    Public Function CorrectBlankPrices() As Boolean
        Try
            ' Only rows priced exactly 0 whose product appears as a parent are changed: a parent
            ' with id 7 and a 0 row becomes 0.001, while a child priced 0 stays 0.
            Dim strSQL As String = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET product_price = 0.001 WHERE product_price = 0 " & _
                                   "and virtuemart_product_id IN " & _
                                   "(SELECT DISTINCT product_parent_id FROM " & SafeName(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products") & ")" & _
                                   ";"
            Return ExecuteSQL(strSQL, False)

        Catch ex As Exception
            Return False
        End Try
    End Function

    'Deletes all of the prices stored for an item.
    Public Function RemoveItemPrices(iItemId As Integer) As Boolean
        Try
            ' Ids of 0 or below skip the delete entirely.
            If iItemId > 0 Then
                Dim strSQL As String = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE virtuemart_product_id = " & iItemId & ";"
                Return ExecuteSQL(strSQL, False)
            End If
            ' Nothing converts to False for a Boolean return, so a non-positive id reports False
            ' without touching the table.
            Return Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function
    'Checks for items with 2 prices for the same customer group
    Public Function IntegrityCheck() As String
        Try
            Dim strErrors As String = ""
            ' Rows are grouped by product, shopper group and start quantity, and any group with
            ' more than one row is a duplicate tier. The inner join to the products table supplies
            ' the SKU, so duplicate rows whose product is absent there do not appear in the
            ' report.
            Dim strSQL As String = "SELECT ItegrityCheck.*, p.product_sku FROM " & _
                                    "(SELECT COUNT(*) AS ItemCount, virtuemart_product_id, virtuemart_shoppergroup_id, price_quantity_start " & _
                                    "FROM " & SafeName(_INPUT_TABLE) & " " & _
                                    "GROUP BY virtuemart_product_id, virtuemart_shoppergroup_id, price_quantity_start" & _
                                    ") AS ItegrityCheck " & _
                                    " JOIN " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products AS p ON ItegrityCheck.virtuemart_product_id = p.virtuemart_product_id " & _
                                    " WHERE " & _
                                    "ItemCount > 1"
            Dim datTemp As DataTable = GetDataTable(strSQL)
            ' An empty string means no duplicates were found.
            If datTemp.Rows.Count = 0 Then
                Return ""
            Else
                strErrors = "The following items appear to have multiple prices for the same customer group and quantity start: "
                For Each row As DataRow In datTemp.Rows
                    ' Each SKU is listed once even if it is duplicated in several groups: after
                    ' "A1," is added the text ends with ": A1,", so a second A1 row matches and is
                    ' skipped.
                    If InStr(strErrors, ": " & row("product_sku") & ",") <= 0 AndAlso InStr(strErrors, "," & row("product_sku") & ",") <= 0 Then
                        strErrors &= row("product_sku") & ","
                    End If
                Next
                ' Every SKU was appended with a trailing comma, and the list goes through Chop
                ' before the closing full stop.
                strErrors = modTransfer.clCommon.Chop(strErrors) & "."
                Return strErrors
            End If
        Catch ex As Exception
            ' Errors come back as non-empty text, so a caller treating "" as a pass will see the
            ' failure.
            Return "Unhandled error in Pricing Integrity Check, " & ex.Message
        End Try

    End Function
    Public Function getProductPrice(iProductID As Integer, iUserID As Integer, iQty As Integer) As Double
        'Returns the actual price for any given iProductID, iUserID and iQty (Quantity)

        Try
            ' Takes the lowest price among the product's rows whose quantity range contains iQty
            ' and whose group is one of the user's groups or the default group 0. With 10.00 for
            ' quantities 1 to 99999 in group 0 and 8.50 for quantities 10 to 99999 in the user's
            ' group, a quantity of 5 gives 10.00 and a quantity of 12 gives 8.50.
            Dim strSQL As String = "SELECT MIN(product_price) as product_price FROM " & SafeName(_INPUT_TABLE) & " " & _
                                   "WHERE virtuemart_product_id = " & iProductID & " AND " & iQty & " >= price_quantity_start AND " & iQty & " <= price_quantity_end " & _
                                   "AND (virtuemart_shoppergroup_id IN " & _
                                   "(SELECT virtuemart_shoppergroup_id FROM " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmuser_shoppergroups WHERE virtuemart_user_id = " & iUserID & ") " & _
                                   "OR virtuemart_shoppergroup_id = 0) "

            Dim datTemp As DataTable = GetDataTable(strSQL)
            ' MIN over no matching rows still returns one row holding NULL, and converting that
            ' DBNull to Double throws, so both "no price" and failures end as 0.
            If datTemp.Rows.Count > 0 Then
                Return datTemp.Rows(0).Item("product_price")
            End If
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Public Function getShopperGroupID(sShopperGroupName As String) As Integer
        Try
            ' The comparisons are case-insensitive and ignore surrounding spaces. "SPECIAL" maps
            ' to 99999 and the configured default price level maps to 0, and neither of these
            ' needs the database.
            If sShopperGroupName.ToUpper.Trim = "SPECIAL" Then
                Return 99999
            End If
            If sShopperGroupName.ToUpper.Trim = modTransfer.VALRALIA_OPTIONS.Accounting.Current.Items.default_price_level.ToUpper.Trim Then
                Return 0
            End If
            ' The cache is built only once; if the table returns no rows the cache stays Nothing,
            ' -1 is returned, and the next call queries again.
            If IsNothing(_nvcShopperGroupMatch) Then
                Dim strSQL As String = "SELECT *, virtuemart_shoppergroup_id AS shopper_group_id FROM " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups ORDER BY Shopper_Group_ID;"
                Dim datTemp As DataTable = GetDataTable(strSQL)
                If datTemp.Rows.Count > 0 Then
                    _nvcShopperGroupMatch = New Specialized.NameValueCollection
                    For Each r As DataRow In datTemp.Rows
                        ' NameValueCollection.Add joins repeated keys with a comma, so two groups
                        ' whose names match after upper-casing (ids 3 and 5) are stored as "3,5";
                        ' converting that to Integer on return throws, and the caller gets -1.
                        _nvcShopperGroupMatch.Add("SG:" & r.Item("shopper_group_name").ToString.ToUpper.Trim, r.Item("virtuemart_shoppergroup_id"))
                    Next
                Else
                    Return -1
                End If
            End If
            ' Names not found in the cache give -1, the same value used for an empty group table
            ' and for errors.
            If IsNothing(_nvcShopperGroupMatch.Item("SG:" & sShopperGroupName.ToString.ToUpper.Trim)) Then
                Return -1
            Else
                Return _nvcShopperGroupMatch.Item("SG:" & sShopperGroupName.ToString.ToUpper.Trim)
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function
End Class
