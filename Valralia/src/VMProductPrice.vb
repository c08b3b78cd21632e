' Represents one row of the shop's product price table and wraps the SQL used to read and maintain
' those rows. The constructor sets the prefixed table name, the key column and a cdate-to-c_date
' field mapping on the base table class. The query methods here build their SQL on that base
' class's helpers: GetRecordset, GetDataTable, ExecuteSQL and SafeName. The two date properties
' store Unix timestamps and can convert on the way in and on the way out. SetParentNoPrice and
' RemoveQuantityDiscounts both rely on the cached default shopper group id to choose the group for
' new or surviving prices.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Math
Imports RalleBex
#End Region

Public Class VMProductPrice
    Inherits Tables.vmTable
    ''' <summary>
    ''' Selects the form the date getters return: only DateTime converts the stored timestamp, while
    ''' BaseType and UnixTimestamp both return it unchanged.
    ''' </summary>
    Public Enum DateTimeType
        BaseType
        UnixTimestamp
        DateTime
    End Enum

    ''' <summary>
    ''' Column values are held as strings, and the two date fields hold Unix timestamps whenever
    ''' they were set from a value IsDate accepts.
    ''' </summary>
    Protected _product_price_id As String
    Protected _product_id As String
    Protected _product_price As String
    Protected _product_currency As String
    Protected _product_price_vdate As String
    Protected _product_price_edate As String
    Protected _cdate As String
    Protected _mdate As String
    Protected _shopper_group_id As String
    Protected _price_quantity_start As String
    Protected _price_quantity_end As String
    ''' <summary>
    ''' Holds the cached result of GetDefaultShopperGroup. Zero means no default has been found yet,
    ''' so the lookup repeats until a default group exists.
    ''' </summary>
    Protected _default_shopper_group_id As Integer

    Public Overridable Property product_price_id() As String
        Get
            Return _product_price_id
        End Get
        Set(ByVal Value As String)
            _product_price_id = Value
        End Set
    End Property

    Public Overridable Property product_id() As String
        Get
            Return _product_id
        End Get
        Set(ByVal Value As String)
            _product_id = Value
        End Set
    End Property

    Public Overridable Property product_price() As String
        Get
            Return _product_price
        End Get
        Set(ByVal Value As String)
            _product_price = Value
        End Set
    End Property

    Public Overridable Property product_currency() As String
        Get
            Return _product_currency
        End Get
        Set(ByVal Value As String)
            _product_currency = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter converts the stored timestamp back to a date only when DateTime is requested.
    ''' </summary>
    Public Overridable Property product_price_vdate(Optional ByVal date_time_format As DateTimeType = DateTimeType.BaseType) As String
        Get
            Select Case date_time_format
                Case DateTimeType.DateTime
                    Return clCommon.FromUnixTime(_product_price_vdate)
                Case Else
                    Return _product_price_vdate

            End Select

        End Get
        Set(ByVal Value As String)
            ' Values IsDate accepts, such as a date string, become a Unix timestamp through
            ' clCommon.ToUnixTime; any other value is stored as given.
            If IsDate(Value) = True Then
                _product_price_vdate = clCommon.ToUnixTime(Value)
            Else
                _product_price_vdate = Value
            End If
        End Set
    End Property

    Public Overridable Property product_price_edate(Optional ByVal date_time_format As DateTimeType = DateTimeType.BaseType) As String
        Get
            Select Case date_time_format
                Case DateTimeType.DateTime
                    Return clCommon.FromUnixTime(_product_price_edate)
                Case Else
                    Return _product_price_edate

            End Select
        End Get
        Set(ByVal Value As String)
            ' Uses the same conversion rule as the valid-from date setter above.
            If IsDate(Value) = True Then
                _product_price_edate = clCommon.ToUnixTime(Value)
            Else
                _product_price_edate = Value
            End If
        End Set
    End Property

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

    Public Overridable Property shopper_group_id() As Integer
        Get
            Return _shopper_group_id
        End Get
        Set(ByVal Value As Integer)
            _shopper_group_id = Value
        End Set
    End Property


    Public Overridable Property price_quantity_start() As String
        Get
            Return _price_quantity_start
        End Get
        Set(ByVal Value As String)
            _price_quantity_start = Value
        End Set
    End Property

    Public Overridable Property price_quantity_end() As String
        Get
            Return _price_quantity_end
        End Get
        Set(ByVal Value As String)
            _price_quantity_end = Value
        End Set
    End Property

    Public Sub New()
        ' The same prefixed price table name is passed twice, on either side of the key column
        ' product_price_id.
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_product_price", "product_price_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_product_price")

        ' The table prefix is also kept as the header that later queries prepend to other table
        ' names.
        Me._JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix 'setting

        ' You should declare the translation fields here.  They are a string,
        ' comma-delimited, with the source database field in the front, followed by
        ' the destination field, Access-style.
        _TRANSLATION_FIELDS = ", cdate As c_date"
        ' Here we edit the mapping fields.  The default in the underlying layer is the same name.
        _SRC_MAPPING_FIELDS = New ArrayList
        ' Source and destination lists pair by position, so the database column cdate maps to
        ' c_date, matching the translation string above.
        _SRC_MAPPING_FIELDS.Add("cdate")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("c_date")
        _INDEX_FIELD = "product_price_id"
        _IN_MYOB_FIELD_NAME = ""

        Me._JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
    End Sub
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal CardID As String = "")

        Dim iID As Double
        ' A zero RecordID means use this object's own product_price_id, which is converted from
        ' its string form to a number.
        If RecordID <> 0 Then
            iID = RecordID
        Else
            iID = product_price_id
        End If
        MyBase.Load(iID)


    End Sub
    Public Overrides Function GetRecords(Optional ByVal dblItemID As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset

        ' The default ordering keeps each product's rows together, with quantity tiers in
        ' ascending order.
        If Ordering = "" Then
            Ordering = "ORDER BY product_id, price_quantity_start"
        End If

        Dim sItemID As String = ""
        Dim sSQL As String

        If dblItemID <> "" Then
            ' The item id is embedded as a quoted literal after backslashes and single quotes are
            ' doubled, so ab'c becomes 'ab''c'.
            sItemID = "WHERE product_id = '" & dblItemID.Replace("\", "\\").Replace("'", "''") & "' "
        End If

        Dim strInputTable As String = Me._INPUT_TABLE
        ' When MakeSafe is False, SafeName is skipped and the input table name is used as it
        ' stands.
        If MakeSafe = True Then
            strInputTable = SafeName(_INPUT_TABLE)
        End If

        ' With no item id and default ordering, this yields SELECT * FROM followed by the table,
        ' then ORDER BY product_id, price_quantity_start.
        sSQL = "SELECT * FROM " & strInputTable & " " & sItemID & " " & Ordering & ";"
        Return GetRecordset(sSQL)
    End Function

    Public Overridable Function GetShopperGroup() As DataTable
        Dim sSQL As String
        Dim dt As DataTable
        Try

            ' Lists every shopper group ordered by id. Any failure yields Nothing instead of an
            ' exception, so callers must test for Nothing.
            sSQL = "SELECT * FROM " & SafeName(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_shopper_group") & " ORDER BY shopper_group_id;"
            dt = GetDataTable(sSQL)
            Return dt
        Catch ex As Exception

            Return Nothing
        End Try
    End Function
    Public Overridable Function GetDefaultShopperGroup() As Integer
        ' The lookup runs only while the cache is zero; once a default group is found, it is
        ' reused for the life of this object.
        If _default_shopper_group_id = 0 Then
            Dim sSQL As String
            Dim rsGroup As ADODB.Recordset
            ' The word default is backquoted because it is a reserved SQL word. If several groups
            ' carry the flag, the first row returned wins.
            sSQL = "SELECT shopper_group_id FROM " & SafeName(_JOOMLA_HEADER & _TABLE_HEADER & "shopper_group") & " WHERE `default` = 1;"
            rsGroup = GetRecordset(sSQL)
            If rsGroup.EOF = False Then
                _default_shopper_group_id = rsGroup.Fields("shopper_group_id").Value
            End If
        End If

        Return _default_shopper_group_id
    End Function
    Public Overridable Function SetParentNoPrice() As Boolean
        Dim sSQL As String
        Try
            ' Gives each parent product that has no price row a placeholder price: zero, the
            ' transfer currency, the default shopper group, and quantities 1 to 99999. DISTINCT
            ' stops a parent with several children from being inserted more than once, and the NOT
            ' IN subquery skips parents that already have a price.
            sSQL = "INSERT INTO " & SafeName(_OUTPUT_TABLE) & " (product_id, product_price, product_currency, shopper_group_id, price_quantity_start, price_quantity_end) " _
                & " SELECT ToBeAdded.product_id, 0, '" & VALRALIA_OPTIONS.Transfers.currency_code & "', '" & Me.GetDefaultShopperGroup & "', 1, 99999 " _
                & "FROM (SELECT DISTINCT product_parent_id AS product_id " _
                & " FROM " & SafeName(_JOOMLA_HEADER & _TABLE_HEADER & "product") & " " _
                & " WHERE product_parent_id > 0 AND product_parent_id NOT IN (SELECT DISTINCT product_id FROM " & SafeName(_JOOMLA_HEADER & _TABLE_HEADER & "product_price") & ")) AS ToBeAdded  ;"
            Return ExecuteSQL(sSQL, False)
        Catch ex As Exception
            ' Any exception, including one raised while building the statement, is reported as
            ' False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Collapses a product's quantity tiers into one open-ended price. Example: rows 1-9 at 10.00
    ''' and 10-99999 at 8.00 lose the second row, and the first becomes 1-99999 at 10.00, the
    ''' default group's price.
    ''' </summary>
    Public Function RemoveQuantityDiscounts(ByVal iProductID As Integer) As Boolean
        Dim sSQL As String
        Try
            Dim bSucceeded As Boolean = True ' assumption
            ' Non-positive ids return False without touching the database.
            If iProductID > 0 Then
                Dim iDefaultGroup As Integer = Me.GetDefaultShopperGroup
                ' Deletes every tier that starts above quantity 1, in all shopper groups, which
                ' leaves only the first-tier rows.
                sSQL = "DELETE FROM " & SafeName(_INPUT_TABLE) & " WHERE product_id = " & iProductID.ToString _
                  & " AND (price_quantity_start > 1);"
                ' A failed step clears bSucceeded but the later steps still run, so the result
                ' tells whether every statement succeeded.
                If ExecuteSQL(sSQL, False) = False Then
                    bSucceeded = False
                End If
                ' The surviving default-group row supplies the price. If there is no such row, the
                ' remaining rows are left unchanged.
                sSQL = "SELECT product_price FROM " & SafeName(Me._INPUT_TABLE) _
                    & " WHERE product_id = " & iProductID.ToString _
                    & " AND shopper_group_id = " & Me.GetDefaultShopperGroup & ""
                Dim dt As DataTable = Me.GetDataTable(sSQL)
                Dim dblPrice As Double
                If dt.Rows.Count > 0 Then
                    dblPrice = dt.Rows(0).Item("product_price").ToString
                    ' Every remaining row for the product, in any shopper group, gets quantity end
                    ' 99999 and the default group's price. Invariant culture keeps the decimal
                    ' point, so 12.5 is written as 12.5, never 12,5.
                    sSQL = "UPDATE " & SafeName(_INPUT_TABLE) & " SET price_quantity_end = 99999, product_price = " & dblPrice.ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE product_id = " & iProductID.ToString & ";"
                    If ExecuteSQL(sSQL, False) = False Then
                        bSucceeded = False
                    End If
                End If
                Return bSucceeded
            Else
                Return False

            End If
        Catch ex As Exception
            Return False

        End Try
    End Function

    Public Overridable Function CorrectBlankPrices() As Boolean

    End Function

    Public Overridable Function getShopperGroupID(ByVal sShopperGroupName As String) As Integer
        Return 0
    End Function
    Public Overridable Function RemoveItemPrices(ByVal iItemId As Integer) As Boolean

        Try
            If iItemId > 0 Then
                ' Removes all price rows for the item from the output table, across all shopper
                ' groups and tiers.
                Dim sSQL As String = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE product_id = " & iItemId & ";"
                Return ExecuteSQL(sSQL, False)
            End If
        Catch ex As Exception
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Returns an empty string when no product has duplicate prices, and a readable message
    ''' otherwise. Errors also come back as message text, so callers should treat any non-empty
    ''' result as a problem.
    ''' </summary>
    Public Overridable Function IntegrityCheck() As String
        Try
            Dim sResult As String = ""
            ' Counts rows per product, shopper group and starting quantity, keeps the combinations
            ' seen more than once, adds each product's SKU, and caps the result at 50 rows.
            Dim sSQL As String = "SELECT ItegrityCheck.*, p.product_sku FROM (SELECT COUNT(*) AS ItemCount, product_id, shopper_group_id, price_quantity_start FROM " & SafeName(_INPUT_TABLE) & " GROUP BY product_id, shopper_group_id, price_quantity_start) AS ItegrityCheck " _
                                 & " JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_product AS p ON ItegrityCheck.product_id = p.product_id " _
                                 & " WHERE ItemCount > 1 LIMIT 0, 50 "
            Dim dt As DataTable = Me.GetDataTable(sSQL)
            If dt.Rows.Count = 0 Then
                Return ""
            End If
            sResult = "The following items appear to have multiple prices for the same customer group and quantity start: "
            For Each dr As DataRow In dt.Rows
                ' One SKU can appear in several rows when it is duplicated in more than one group
                ' or tier. The two InStr tests skip it if it already sits first after the colon or
                ' later after a comma.
                If InStr(sResult, "," & dr.Item("product_sku") & ",") <= 0 AndAlso InStr(sResult, ": " & dr.Item("product_sku") & ",") <= 0 Then
                    sResult &= dr.Item("product_sku") & ","
                End If
            Next
            ' The list ends with a comma, which passes through clCommon.Chop before the closing
            ' period is added.
            sResult = clCommon.Chop(sResult) & "."
            ' Since the query is limited to 50 rows, reaching 50 means the list may have been cut
            ' short.
            If dt.Rows.Count >= 50 Then
                sResult &= " (More than 50 results!)"
            End If

            Return sResult
        Catch ex As Exception
            Return "Unhandled error in Pricing Integrity Check, " & ex.Message
        End Try
    End Function

End Class
