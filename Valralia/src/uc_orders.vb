Imports RalleBex.Tables

''' <summary>
''' Order header rows keyed by order_id. Delivery and billing details are held as Strings exactly as
''' read.
''' </summary>
Public Class uc_orders
    Inherits MYSQL_Table
#Region "Field Declarations"
    ''' <summary>
    ''' Kept as a String like every column here. getShipping and getExtraFieldValue convert it to
    ''' Integer when their OrderID is 0, so in that case it must hold a whole number, e.g. "1234".
    ''' </summary>
    Private _order_id As String
    Public Property order_id() As String
        Get
            Return _order_id
        End Get
        Set(Value As String)
            _order_id = Value
        End Set
    End Property
    Private _uid As String
    Public Property uid() As String
        Get
            Return _uid
        End Get
        Set(Value As String)
            _uid = Value
        End Set
    End Property
    ''' <summary>
    ''' GetRecords keeps only rows whose order_status is in the configured status list.
    ''' getOrderStatuses returns that same setting as a quoted list for an IN clause.
    ''' </summary>
    Private _order_status As String
    Public Property order_status() As String
        Get
            Return _order_status
        End Get
        Set(Value As String)
            _order_status = Value
        End Set
    End Property
    Private _order_total As String
    Public Property order_total() As String
        Get
            Return _order_total
        End Get
        Set(Value As String)
            _order_total = Value
        End Set
    End Property
    Private _product_count As String
    Public Property product_count() As String
        Get
            Return _product_count
        End Get
        Set(Value As String)
            _product_count = Value
        End Set
    End Property
    Private _primary_email As String
    Public Property primary_email() As String
        Get
            Return _primary_email
        End Get
        Set(Value As String)
            _primary_email = Value
        End Set
    End Property
    Private _delivery_first_name As String
    Public Property delivery_first_name() As String
        Get
            Return _delivery_first_name
        End Get
        Set(Value As String)
            _delivery_first_name = Value
        End Set
    End Property
    Private _delivery_last_name As String
    Public Property delivery_last_name() As String
        Get
            Return _delivery_last_name
        End Get
        Set(Value As String)
            _delivery_last_name = Value
        End Set
    End Property
    Private _delivery_phone As String
    Public Property delivery_phone() As String
        Get
            Return _delivery_phone
        End Get
        Set(Value As String)
            _delivery_phone = Value
        End Set
    End Property
    Private _delivery_company As String
    Public Property delivery_company() As String
        Get
            Return _delivery_company
        End Get
        Set(Value As String)
            _delivery_company = Value
        End Set
    End Property
    Private _delivery_street1 As String
    Public Property delivery_street1() As String
        Get
            Return _delivery_street1
        End Get
        Set(Value As String)
            _delivery_street1 = Value
        End Set
    End Property
    Private _delivery_street2 As String
    Public Property delivery_street2() As String
        Get
            Return _delivery_street2
        End Get
        Set(Value As String)
            _delivery_street2 = Value
        End Set
    End Property
    Private _delivery_city As String
    Public Property delivery_city() As String
        Get
            Return _delivery_city
        End Get
        Set(Value As String)
            _delivery_city = Value
        End Set
    End Property
    ''' <summary>
    ''' Matched against uc_zones.zone_id in both GetRecords and getQuery to supply zone_name.
    ''' </summary>
    Private _delivery_zone As String
    Public Property delivery_zone() As String
        Get
            Return _delivery_zone
        End Get
        Set(Value As String)
            _delivery_zone = Value
        End Set
    End Property
    Private _delivery_postal_code As String
    Public Property delivery_postal_code() As String
        Get
            Return _delivery_postal_code
        End Get
        Set(Value As String)
            _delivery_postal_code = Value
        End Set
    End Property
    ''' <summary>
    ''' Matched against uc_countries.country_id in both GetRecords and getQuery to supply
    ''' country_name.
    ''' </summary>
    Private _delivery_country As String
    Public Property delivery_country() As String
        Get
            Return _delivery_country
        End Get
        Set(Value As String)
            _delivery_country = Value
        End Set
    End Property
    Private _billing_first_name As String
    Public Property billing_first_name() As String
        Get
            Return _billing_first_name
        End Get
        Set(Value As String)
            _billing_first_name = Value
        End Set
    End Property
    Private _billing_last_name As String
    Public Property billing_last_name() As String
        Get
            Return _billing_last_name
        End Get
        Set(Value As String)
            _billing_last_name = Value
        End Set
    End Property
    Private _billing_phone As String
    Public Property billing_phone() As String
        Get
            Return _billing_phone
        End Get
        Set(Value As String)
            _billing_phone = Value
        End Set
    End Property
    Private _billing_company As String
    Public Property billing_company() As String
        Get
            Return _billing_company
        End Get
        Set(Value As String)
            _billing_company = Value
        End Set
    End Property
    Private _billing_street1 As String
    Public Property billing_street1() As String
        Get
            Return _billing_street1
        End Get
        Set(Value As String)
            _billing_street1 = Value
        End Set
    End Property
    Private _billing_street2 As String
    Public Property billing_street2() As String
        Get
            Return _billing_street2
        End Get
        Set(Value As String)
            _billing_street2 = Value
        End Set
    End Property
    Private _billing_city As String
    Public Property billing_city() As String
        Get
            Return _billing_city
        End Get
        Set(Value As String)
            _billing_city = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the delivery ids, the billing zone and country are not joined by either query, so
    ''' callers get only the stored values.
    ''' </summary>
    Private _billing_zone As String
    Public Property billing_zone() As String
        Get
            Return _billing_zone
        End Get
        Set(Value As String)
            _billing_zone = Value
        End Set
    End Property
    Private _billing_postal_code As String
    Public Property billing_postal_code() As String
        Get
            Return _billing_postal_code
        End Get
        Set(Value As String)
            _billing_postal_code = Value
        End Set
    End Property
    Private _billing_country As String
    Public Property billing_country() As String
        Get
            Return _billing_country
        End Get
        Set(Value As String)
            _billing_country = Value
        End Set
    End Property
    Private _payment_method As String
    Public Property payment_method() As String
        Get
            Return _payment_method
        End Get
        Set(Value As String)
            _payment_method = Value
        End Set
    End Property
    Private _data As String
    Public Property data() As String
        Get
            Return _data
        End Get
        Set(Value As String)
            _data = Value
        End Set
    End Property
    ''' <summary>
    ''' Both queries also return this column converted with FROM_UNIXTIME, as SaleDate.
    ''' </summary>
    Private _created As String
    Public Property created() As String
        Get
            Return _created
        End Get
        Set(Value As String)
            _created = Value
        End Set
    End Property
    Private _modified As String
    Public Property modified() As String
        Get
            Return _modified
        End Get
        Set(Value As String)
            _modified = Value
        End Set
    End Property
    Private _host As String
    Public Property host() As String
        Get
            Return _host
        End Get
        Set(Value As String)
            _host = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' The base constructor receives the table name, the key name and a third name. _INDEX_FIELD is
    ''' then set to the same key, and GetRecords uses it for its default ORDER BY.
    ''' </summary>
    Public Sub New()
        MyBase.New("uc_orders", "order_id", "uc_orders")
        _INDEX_FIELD = "order_id"
        ' order_status is the field named in _IN_MYOB_FIELD_NAME; uc_products leaves it empty.
        _IN_MYOB_FIELD_NAME = "order_status"
    End Sub
    ''' <summary>
    ''' Only RecordID reaches the base Load, and a RecordID of 0 is passed through as 0. UserID is
    ''' accepted and discarded.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID)
    End Sub
#Region "New"
    ''' <summary>
    ''' Unlike uc_order_products, every query here is limited to the configured statuses and joined
    ''' to zones and countries. strCriteria can only narrow that set. A bare number is not read as
    ''' an order_id but is wrapped like any other text.
    ''' </summary>
    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        If Ordering = "" Then
            ' A caller-supplied Ordering must include its own ORDER BY keyword.
            Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
        End If
        Dim strSQL As String
        ' MakeSafe affects only the table name. The default ORDER BY above quotes the index field
        ' either way.
        Dim strOutputTable As String = _INPUT_TABLE
        If MakeSafe Then strOutputTable = SafeName(_INPUT_TABLE)

        ' The setting is read on every call, so a changed status list takes effect on the next
        ' query without a new object.
        Dim strStatusList As String = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status

        ' A comma-separated setting becomes a quoted IN list, e.g. "pending,completed" gives
        ' 'pending','completed'. Spaces after commas are kept inside the quotes, so "pending,
        ' completed" will not match 'completed'. An empty setting gives '' and matches only an
        ' empty status.
        strStatusList = "'" & Join(Split(clCommon.MYSQLText(strStatusList), ","), "','") & "'"

        ' strCriteria may be given with or without its own WHERE keyword; it narrows the status list.
        Dim strExtraCriteria As String = ""
        ' Blank or whitespace-only criteria add nothing, which leaves only the status filter.
        If strCriteria.Trim() <> "" Then
            strExtraCriteria = strCriteria.Trim()
            ' The prefix test ignores case but needs a space after WHERE. For example, "where uid
            ' = 5" becomes "uid = 5", while "WHERE(uid = 5)" keeps its keyword and is wrapped as
            ' it stands.
            If strExtraCriteria.StartsWith("WHERE ", StringComparison.OrdinalIgnoreCase) Then strExtraCriteria = strExtraCriteria.Substring(6)
            ' The parentheses stop an OR inside the criteria from bypassing the status filter. For
            ' example, "uid = 5 OR uid = 6" gives " AND (uid = 5 OR uid = 6) ".
            strExtraCriteria = " AND (" & strExtraCriteria & ") "
        End If

        ' The LEFT JOINs keep orders whose zone or country id has no match; zone_name and
        ' country_name then come back NULL. SaleDate converts the created Unix seconds to a MySQL
        ' datetime in the session time zone.
        strSQL = "SELECT orders.*, zones.zone_name, countries.country_name, FROM_UNIXTIME(created) AS SaleDate" & _
                 " FROM " & strOutputTable & " AS orders" & _
                 " LEFT JOIN uc_zones as zones on zones.zone_id = orders.delivery_zone " & _
                 " LEFT JOIN uc_countries as countries on countries.country_id = orders.delivery_country" & _
                 " WHERE order_status IN (" & strStatusList & ") " & strExtraCriteria & _
                 Ordering & ";"
        ' Besides the order columns, the recordset carries zone_name, country_name and SaleDate,
        ' so callers can read those three names from it.
        Return GetRecordset(strSQL)
    End Function
    ''' <summary>
    ''' Returns the SQL text without running it. For versions 6 and 7 the query has no status filter
    ''' and always quotes the table name, whatever MakeSafe says. strCriteria must also bring its
    ''' own WHERE keyword.
    ''' </summary>
    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As String
        Dim strSQL As String
        Select Case UBERCART_VERSION
            Case 6, 7
                ' For versions 6 and 7, strCriteria and Ordering go in as given.
                ' _TRANSLATION_FIELDS follows country_name directly, so it must be empty or begin
                ' with a comma.
                strSQL = "SELECT Orders.*, Zone.zone_name, Country.country_name " & _TRANSLATION_FIELDS & _
                         ", FROM_UNIXTIME(Orders.created) as SaleDate" & _
                         " FROM " & SafeName(_INPUT_TABLE) & " AS Orders" & _
                         " LEFT JOIN uc_zones as Zone on Orders.delivery_zone = Zone.zone_id" & _
                         " LEFT JOIN uc_countries as Country on Orders.delivery_country = Country.country_id " & _
                         " " & strCriteria & " " & Ordering & ";"
            Case Else
                ' Any other version uses the base query.
                strSQL = MyBase.getQuery(strCriteria, Ordering, MakeSafe)
        End Select
        Return strSQL
    End Function
#End Region
#Region "Getters"
    ''' <summary>
    ''' Returns the shipping amount of an order from uc_order_line_items. Unlike getExtraFieldValue
    ''' it has no Try, so a NULL amount or an _order_id that cannot convert to Integer reaches the
    ''' caller as an exception.
    ''' </summary>
    Public Function getShipping(Optional ByVal OrderID As Integer = 0) As Double
        ' OrderID 0 falls back to the loaded order's _order_id, so Load must have run first.
        If OrderID = 0 Then OrderID = _order_id
        ' OrderID is an Integer, so it goes in unquoted. For example, 1234 gives "... WHERE
        ' order_id = 1234 AND type = 'shipping';".
        Dim strSQL As String = "SELECT amount FROM uc_order_line_items WHERE order_id = " & OrderID & " AND type = 'shipping';"
        Dim rstShipping As ADODB.Recordset = GetRecordset(strSQL)
        ' Only the first shipping line is read, and an order without one costs 0.
        If rstShipping.EOF Then
            Return 0
        Else
            Return rstShipping.Fields("amount").Value
        End If
    End Function
    ''' <summary>
    ''' Reads one extra field for an order. A missing row, a NULL and any error all come back as "",
    ''' so an empty result cannot tell a missing value from a failure.
    ''' </summary>
    Public Function getExtraFieldValue(ByVal strExtraFieldName As String, Optional ByVal OrderID As Integer = 0) As String
        Try
            ' Uses the same fallback as getShipping, but here an _order_id that cannot convert
            ' ends in the catch and yields "".
            If OrderID = 0 Then OrderID = _order_id
            Dim strSQL As String
            ' Version 6 keeps one row per order and field, matched on element_id and field_id.
            ' Other versions keep one row per order with a column named after the field plus
            ' "_billing", e.g. "company" reads company_billing.
            If UBERCART_VERSION = CStr(6) Then
                ' Version 6 compares element_id as quoted text, e.g. '1234'. The field name is
                ' escaped with MYSQLText and then compared as a quoted value.
                strSQL = "SELECT value AS ExtraField FROM uc_extra_fields_values WHERE element_id = '" & OrderID & "' AND field_id = '" & clCommon.MYSQLText(strExtraFieldName) & "';"
            Else
                ' Here order_id is compared unquoted, and the field name becomes part of a column
                ' name rather than a quoted value.
                strSQL = "SELECT " & clCommon.MYSQLText(strExtraFieldName) & "_billing AS ExtraField FROM uc_extra_fields_values WHERE order_id = " & OrderID & ";"
            End If
            Dim rstRecord As ADODB.Recordset = GetRecordset(strSQL)
            ' A NULL value cannot convert to String and, like a missing column or table, ends in
            ' the catch and returns "".
            If Not rstRecord.EOF Then
                Return rstRecord.Fields("ExtraField").Value
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the configured statuses as a quoted list for use inside IN (...), without running a
    ''' query. Any exception gives "".
    ''' </summary>
    Public Function getOrderStatuses() As String
        Try
            Dim strResult As String
            Dim strStatusList As String = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status
            ' Builds the same quoted list as GetRecords, e.g. "pending,completed" gives
            ' 'pending','completed'. The loop leaves a trailing comma, which is passed to Chop.
            Dim strArray() As String = strStatusList.Split(","c)
            ' The setting is cleared here and rebuilt piece by piece from the split array.
            strStatusList = ""
            ' An empty setting splits into one empty piece, which produces '', before Chop.
            For Each strResult In strArray
                ' Each piece is escaped and quoted on its own, and spaces are kept. For example,
                ' "pending, completed" produces 'pending',' completed', before Chop.
                strStatusList &= "'" & clCommon.MYSQLText(strResult) & "',"
            Next
            strStatusList = clCommon.Chop(strStatusList)
            Return strStatusList
        Catch ex As Exception
            Return ""
        End Try
    End Function
#End Region
End Class
