' Reads and writes product price rows in the prefixed virtuemart_product_prices table, keyed by
' virtuemart_product_price_id, and adds bulk SQL helpers around them. Date properties convert
' between stored values and Unix timestamps through clCommon. Price lookups tie shopper groups to
' price rows: getShopperGroupID maps a group name to an id (0 for the default price level, 99999
' for SPECIAL, -1 when unknown), and getProductPrice takes the lowest matching price among a
' user's groups plus group 0. SetParentNoPrice inserts zero-priced rows for parent products that
' lack any, and CorrectBlankPrices, if run afterwards, lifts those zeros to 0.001. Failures mostly
' surface as False, 0, -1 or Nothing rather than exceptions.
Imports System.Collections.Specialized

Public Class VM2_ProductPrice
    Inherits VMProductPrice

    ''' <summary>
    ''' Cache of shopper group ids keyed by "SG:" plus the upper-cased, trimmed group name. It is
    ''' filled on the first getShopperGroupID call that finds groups and is kept for the life of
    ''' this instance.
    ''' </summary>
    Protected _nvcShopperGroupMatch As NameValueCollection
    Dim _override As String
    Dim _product_override_price As String
    Dim _product_tax_id As String
    Dim _product_discount_id As String
    Dim _created_on As Nullable(Of DateTime)
    Dim _created_by As Integer
    Dim _modified_on As Nullable(Of DateTime)
    Dim _modified_by As Integer
    Dim _locked_on As Nullable(Of DateTime)
    Dim _locked_by As Integer

    Public Property virtuemart_product_price_id As String
        Get
            Return _product_price_id
        End Get
        Set(value As String)
            _product_price_id = value
        End Set
    End Property

    Public Property virtuemart_product_id As Integer
        Get
            Return _product_id
        End Get
        Set(value As Integer)
            _product_id = value
        End Set
    End Property

    Public Property virtuemart_shoppergroup_id As Integer
        Get
            Return _shopper_group_id
        End Get
        Set(value As Integer)
            shopper_group_id = value
        End Set
    End Property

    Public Property override As String
        Get
            Return _override
        End Get
        Set(value As String)
            _override = value
        End Set
    End Property

    Public Property product_override_price As String
        Get
            Return _product_override_price
        End Get
        Set(value As String)
            _product_override_price = value
        End Set
    End Property

    Public Property product_tax_id As String
        Get
            Return _product_tax_id
        End Get
        Set(value As String)
            _product_tax_id = value
        End Set
    End Property

    Public Property product_discount_id As String
        Get
            Return _product_discount_id
        End Get
        Set(value As String)
            _product_discount_id = value
        End Set
    End Property

    Public Overrides Property c_date As String
        Get
            ' An unset creation date reads as an empty string;
            ' mdate behaves the same for modified_on.
            If Not created_on.HasValue Then Return ""
            Return clCommon.ToUnixTime(created_on.Value)
        End Get
        Set(value As String)
            created_on = clCommon.FromUnixTime(value)
        End Set
    End Property

    Public Overrides Property mdate As String
        Get
            If Not modified_on.HasValue Then Return ""
            Return clCommon.ToUnixTime(modified_on.Value)
        End Get
        Set(value As String)
            modified_on = clCommon.FromUnixTime(value)
        End Set
    End Property

    ''' <summary>
    ''' The optional argument only matters when reading: UnixTimestamp converts the stored value
    ''' through clCommon.ToUnixTime, and any other format returns it as stored. The setter keeps a
    ''' string IsDate accepts unchanged and sends any other string through clCommon.FromUnixTime, so
    ''' both text dates and timestamps can be assigned.
    ''' </summary>
    Public Overrides Property product_price_vdate(Optional ByVal date_time_format As DateTimeType = DateTimeType.BaseType) As String
        Get
            Select Case date_time_format
                Case DateTimeType.UnixTimestamp
                    Return clCommon.ToUnixTime(_product_price_vdate)
                Case Else
                    Return _product_price_vdate
            End Select
        End Get
        Set(value As String)
            If IsDate(value) Then
                _product_price_vdate = value
            Else
                _product_price_vdate = clCommon.FromUnixTime(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same read and write conversion rules as product_price_vdate, applied to the end date.
    ''' </summary>
    Public Overrides Property product_price_edate(Optional ByVal date_time_format As DateTimeType = DateTimeType.BaseType) As String
        Get
            Select Case date_time_format
                Case DateTimeType.UnixTimestamp
                    Return clCommon.ToUnixTime(_product_price_edate)
                Case Else
                    Return _product_price_edate
            End Select
        End Get
        Set(value As String)
            If IsDate(value) Then
                _product_price_edate = value
            Else
                _product_price_edate = clCommon.FromUnixTime(value)
            End If
        End Set
    End Property


    Public Property created_on As Nullable(Of DateTime)
        Get
            Return _created_on
        End Get
        Set(value As Nullable(Of DateTime))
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

    Public Property modified_on As Nullable(Of DateTime)
        Get
            Return _modified_on
        End Get
        Set(value As Nullable(Of DateTime))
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

    Public Property locked_on As Nullable(Of DateTime)
        Get
            Return _locked_on
        End Get
        Set(value As Nullable(Of DateTime))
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

    ''' <summary>
    ''' The table name is the connection's prefix followed by virtuemart_ and product_prices; input
    ''' and output use the same table.
    ''' </summary>
    Sub New()
        MyBase.new()

        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"

        ''' Table Name
        _TABLE_NAME = "product_prices"

        ''' Import Data
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME

        ''' Export Data
        _OUTPUT_TABLE = _INPUT_TABLE

        ''' Index field.
        _INDEX_FIELD = "virtuemart_product_price_id"

        ''' Translation Table field name.
        _TRANSLATION_FIELDS = ""

        ''' Dest TableField Source TableField(s) - ordered by priority
        _SRC_MAPPING_FIELDS = New ArrayList From {""}
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")

        '' MYOB Table Load vars
        _INDEX_FIELD = "virtuemart_product_price_id"
        _NAME_FIELD = "product_price"
        _IN_MYOB_FIELD_NAME = ""

    End Sub

    ''' <summary>
    ''' The UserID argument is accepted but not forwarded; the base Load always receives an empty
    ''' string.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID, "")
    End Sub

    ''' <summary>
    ''' Without Ordering, rows come sorted by product and then by starting quantity. A
    ''' caller-supplied Ordering is appended verbatim, so it must carry its own ORDER BY. dblItemID
    ''' is quoted after doubling backslashes and single quotes, so a\b'c becomes 'a\\b''c'. With
    ''' MakeSafe False, the raw table name is used instead of SafeName's result.
    ''' </summary>
    Public Overrides Function GetRecords(Optional ByVal dblItemID As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        Dim sSQL As String
        Dim sWhere As String


        If (Ordering = "") Then

            Ordering = "ORDER BY virtuemart_product_id, price_quantity_start"
        End If
        sWhere = ""
        If (dblItemID <> "") Then
            sWhere = "WHERE virtuemart_product_id = '" & Replace(Replace(dblItemID, "\", "\\"), "'", "''") & "' "
        End If

        Dim sTablename As String = _INPUT_TABLE
        If MakeSafe Then sTablename = SafeName(_INPUT_TABLE)

        sSQL = "SELECT * FROM " & sTablename & " " & sWhere & " " & Ordering & ";"
        Return GetRecordset(sSQL, "")
    End Function

    ''' <summary>
    ''' The id column is also returned under the alias shopper_group_id; any exception yields
    ''' Nothing.
    ''' </summary>
    Public Overrides Function GetShopperGroup() As DataTable
        Try


            Dim sSQL As String
            sSQL = "SELECT *, virtuemart_shoppergroup_id AS shopper_group_id FROM " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups " &
            "ORDER BY Shopper_Group_ID;"

            Return GetDataTable(sSQL)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Group 0 acts as the default here: getShopperGroupID maps the default price level to it, and
    ''' getProductPrice always includes it.
    ''' </summary>
    Public Overrides Function GetDefaultShopperGroup() As Integer
        Return 0
    End Function


    ''' <summary>
    ''' Each distinct product_parent_id above 0 that has no price row gets exactly one. That row has
    ''' price 0, the id VM2_Currencies.getID returns for the configured currency code, the default
    ''' shopper group, and quantities 1 to 99999. The currency lookup reuses this object's
    ''' _ConnectedDatabase. The result is ExecuteSQL's return value, or False on an exception.
    ''' </summary>
    Public Overrides Function SetParentNoPrice() As Boolean
        Try
            Dim xCurrency As New VM2_Currencies
            xCurrency._ConnectedDatabase = _ConnectedDatabase
            Dim sSQL As String = "INSERT INTO " & SafeName(_OUTPUT_TABLE) & " (virtuemart_product_id, product_price, product_currency, virtuemart_shoppergroup_id, price_quantity_start, price_quantity_end) " &
                " SELECT ToBeAdded.product_id, 0, '" & xCurrency.getID(VALRALIA_OPTIONS.Transfers.currency_code) & "', '" & GetDefaultShopperGroup() & "', 1, 99999 FROM " &
                "(SELECT DISTINCT product_parent_id AS product_id " &
                " FROM " & SafeName(_JOOMLA_HEADER & _TABLE_HEADER & "products") &
                "  WHERE product_parent_id > 0 AND product_parent_id NOT IN " &
                "(SELECT DISTINCT virtuemart_product_id FROM " & SafeName(_INPUT_TABLE) & ")) AS ToBeAdded " &
                " ;"

            Return ExecuteSQL(sSQL, False)
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Only zero prices of products that appear as some product's product_parent_id are raised to
    ''' 0.001; zero prices on other products stay 0.
    ''' </summary>
    Public Overrides Function CorrectBlankPrices() As Boolean
        Try


            Dim sSQL As String = "UPDATE " & SafeName(_OUTPUT_TABLE) &
                " SET product_price = 0.001 WHERE product_price = 0 and virtuemart_product_id IN " &
                "(SELECT DISTINCT product_parent_id FROM " & SafeName(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products") & ")" &
                ";"

            Return ExecuteSQL(sSQL, False)

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An id of 0 or less skips the DELETE and reaches the end without a Return, giving Boolean's
    ''' default False.
    ''' </summary>
    Public Overrides Function RemoveItemPrices(ByVal iItemId As Integer) As Boolean
        Try
            If iItemId > 0 Then
                Dim sSQL As String = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE virtuemart_product_id = " & iItemId & ";"

                Return ExecuteSQL(sSQL, False)
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Finds groups of rows sharing product, shopper group and starting quantity that hold more
    ''' than one price, joined to products for the SKU. An empty result returns an empty string. Any
    ''' exception, including reading Rows of a Nothing table, becomes a message rather than a throw.
    ''' </summary>
    Public Overrides Function IntegrityCheck() As String
        Try
            Dim sMessage As String = ""
            Dim sSQL As String = "SELECT ItegrityCheck.*, p.product_sku FROM " &
                "(SELECT COUNT(*) AS ItemCount, virtuemart_product_id, virtuemart_shoppergroup_id, price_quantity_start FROM " & SafeName(_INPUT_TABLE) & " GROUP BY virtuemart_product_id, virtuemart_shoppergroup_id, price_quantity_start) AS ItegrityCheck " &
                " JOIN " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products AS p ON ItegrityCheck.virtuemart_product_id = p.virtuemart_product_id " &
                " WHERE ItemCount > 1"

            Dim dr As DataRow

            Dim dt As DataTable = GetDataTable(sSQL)

            If dt.Rows.Count = 0 Then Return ""

            sMessage = "The following items appear to have multiple prices for the same customer group and quantity start: "

            ' One SKU can appear in several duplicate groups, so it is appended only if it is not
            ' already present after the colon or between commas. Rows A, B, A build ": A,B,"
            ' before clCommon.Chop runs and the period is added.
            For Each dr In dt.Rows
                If InStr(sMessage, ": " & dr("product_sku") & ",") <= 0 AndAlso InStr(sMessage, "," & dr("product_sku") & ",") <= 0 Then
                    sMessage = sMessage & dr("product_sku") & ","
                End If
            Next
            sMessage = clCommon.Chop(sMessage) & "."

            Return sMessage

        Catch ex As Exception
            Return "Unhandled error in Pricing Integrity Check, " & ex.Message
        End Try
    End Function

    Public Function getProductPrice(ByVal iProductID As Integer, ByVal iUserID As Integer, ByVal iQty As Integer) As Double
        ''return the lowest price for the quantity among the user's shopper groups and the default group.
        Try
            ' A row counts when iQty lies within its start and end quantities inclusive and it
            ' belongs to one of the user's shopper groups or to group 0. With rows 1-10 at 12 and
            ' 5-99999 at 10, iQty 5 returns 10.
            Dim sSQL As String = "SELECT MIN(product_price) as product_price FROM " & SafeName(_INPUT_TABLE) & " " &
                "WHERE virtuemart_product_id = " & iProductID & " AND " & iQty & " >= price_quantity_start AND " & iQty & " <= price_quantity_end " &
                "AND (virtuemart_shoppergroup_id IN (SELECT virtuemart_shoppergroup_id FROM " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_vmuser_shoppergroups WHERE virtuemart_user_id = " & iUserID & ")" &
                " OR virtuemart_shoppergroup_id = 0) "
            Dim dt As DataTable

            dt = GetDataTable(sSQL)

            ' MIN returns one row even when nothing matches, holding NULL. Converting that DBNull
            ' to Double throws InvalidCastException, which the Catch turns into 0.
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0)("product_price")
            End If


            Return 0

        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' SPECIAL and the default price level are checked first and never touch the database. Names
    ''' are upper-cased and trimmed before lookup, so " wholesale" looks up the key SG:WHOLESALE.
    ''' </summary>
    Public Overrides Function getShopperGroupID(sShopperGroupName As String) As Integer
        Try
            If sShopperGroupName.ToUpper().Trim() = "SPECIAL" Then
                Return 99999

            ElseIf sShopperGroupName.ToUpper.Trim = VALRALIA_OPTIONS.Accounting.Current.Items.default_price_level Then
                Return 0
            End If

            ''fit the indexing for popular groups
            If IsNothing(_nvcShopperGroupMatch) Then
                Dim strSQL As String = "SELECT *, virtuemart_shoppergroup_id AS shopper_group_id FROM " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_shoppergroups " &
                    "ORDER BY Shopper_Group_ID;"

                Dim dt As DataTable = GetDataTable(strSQL)

                If dt.Rows.Count > 0 Then
                    _nvcShopperGroupMatch = New NameValueCollection
                    For Each dr As DataRow In dt.Rows
                        ' NameValueCollection.Add keeps duplicates under one key, and its indexer
                        ' then returns them comma-joined. Two groups with the same name therefore
                        ' make CInt fail, and the Catch returns -1.
                        _nvcShopperGroupMatch.Add("SG:" & dr("shopper_group_name").ToString.ToUpper.Trim(), dr("virtuemart_shoppergroup_id"))
                    Next
                Else
                    Return -1
                End If
            End If

            If IsNothing(_nvcShopperGroupMatch("SG:" & sShopperGroupName.ToString.ToUpper.Trim())) Then
                Return -1
            Else
                Return CInt(_nvcShopperGroupMatch("SG:" & sShopperGroupName.ToString.ToUpper.Trim()))
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function
End Class
