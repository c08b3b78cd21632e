' Maps two prefixed shop tables, vm_orders and vm_order_item, onto the vmTable base so that each
' row's columns appear as string properties, with the table prefix read from the connection
' options when each object is built. VMOrder_old also builds its own order query. getQuery puts
' together a SELECT that joins each order to its latest order user-info row, country, vendor,
' payment and type-BT user-info row, filtered by the configured status list, and GetDataRecords
' runs that SELECT. GetUnCommissionedOrders returns earlier orders not yet linked to a purchase,
' but only while no purchase exists for the previous month's last day. Both classes read the
' vendor country and quote the configured statuses in the same way.
Imports RalleBex

''' <summary>
''' Order table wrapper whose overridable properties mirror vm_orders columns as strings; the
''' constructor supplies the table names and field mappings the base class works from.
''' </summary>
Public Class VMOrder_old : Inherits Tables.vmTable
	Protected _order_id As String
	Public Overridable Property order_id() As String
		Get
			Return _order_id
		End Get
		Set(ByVal value As String)
			_order_id = value
		End Set
	End Property
	Protected _user_id As String
	Public Overridable Property user_id() As String
		Get
			Return _user_id
		End Get
		Set(ByVal value As String)
			_user_id = value
		End Set
	End Property
	Protected _vendor_id As String
	Public Overridable Property vendor_id() As String
		Get
			Return _vendor_id
		End Get
		Set(ByVal value As String)
			_vendor_id = value
		End Set
	End Property
	Protected _order_number As String
	Public Overridable Property order_number() As String
		Get
			Return _order_number
		End Get
		Set(ByVal value As String)
			_order_number = value
		End Set
	End Property
	Protected _user_info_id As String
	Public Overridable Property user_info_id() As String
		Get
			Return _user_info_id
		End Get
		Set(ByVal value As String)
			_user_info_id = value
		End Set
	End Property
	Protected _order_total As String
	Public Overridable Property order_total() As String
		Get
			Return _order_total
		End Get
		Set(ByVal value As String)
			_order_total = value
		End Set
	End Property
	Protected _order_subtotal As String
	Public Overridable Property order_subtotal() As String
		Get
			Return _order_subtotal
		End Get
		Set(ByVal value As String)
			_order_subtotal = value
		End Set
	End Property
	Protected _order_tax As String
	Public Overridable Property order_tax() As String
		Get
			Return _order_tax
		End Get
		Set(ByVal value As String)
			_order_tax = value
		End Set
	End Property
	Protected _order_tax_details As String
	Public Overridable Property order_tax_details() As String
		Get
			Return _order_tax_details
		End Get
		Set(ByVal value As String)
			_order_tax_details = value
		End Set
	End Property
	Protected _order_shipping As String
	Public Overridable Property order_shipping() As String
		Get
			Return _order_shipping
		End Get
		Set(ByVal value As String)
			_order_shipping = value
		End Set
	End Property
	Protected _order_shipping_tax As String
	Public Overridable Property order_shipping_tax() As String
		Get
			Return _order_shipping_tax
		End Get
		Set(ByVal value As String)
			_order_shipping_tax = value
		End Set
	End Property
	Protected _coupon_discount As String
	Public Overridable Property coupon_discount() As String
		Get
			Return _coupon_discount
		End Get
		Set(ByVal value As String)
			_coupon_discount = value
		End Set
	End Property
	Protected _coupon_code As String
	Public Overridable Property coupon_code() As String
		Get
			Return _coupon_code
		End Get
		Set(ByVal value As String)
			_coupon_code = value
		End Set
	End Property
	Protected _order_discount As String
	Public Overridable Property order_discount() As String
		Get
			Return _order_discount
		End Get
		Set(ByVal value As String)
			_order_discount = value
		End Set
	End Property
	Protected _order_currency As String
	Public Overridable Property order_currency() As String
		Get
			Return _order_currency
		End Get
		Set(ByVal value As String)
			_order_currency = value
		End Set
	End Property
	Protected _order_status As String
	Public Overridable Property order_status() As String
		Get
			Return _order_status
		End Get
		Set(ByVal value As String)
			_order_status = value
		End Set
	End Property
	''' <summary>
	''' The backing field keeps the source column name, while the property uses c_date, the name
	''' given to cdate by the translation and mapping set in the constructor.
	''' </summary>
	Protected _cdate As String
	Public Overridable Property c_date() As String
		Get
			Return _cdate
		End Get
		Set(ByVal value As String)
			_cdate = value
		End Set
	End Property
	Protected _mdate As String
	Public Overridable Property mdate() As String
		Get
			Return _mdate
		End Get
		Set(ByVal value As String)
			_mdate = value
		End Set
	End Property
	Protected _ship_method_id As String
	Public Overridable Property ship_method_id() As String
		Get
			Return _ship_method_id
		End Get
		Set(ByVal value As String)
			_ship_method_id = value
		End Set
	End Property
	Protected _customer_note As String
	Public Overridable Property customer_note() As String
		Get
			Return _customer_note
		End Get
		Set(ByVal value As String)
			_customer_note = value
		End Set
	End Property
	Protected _ip_address As String
	Public Overridable Property ip_address() As String
		Get
			Return _ip_address
		End Get
		Set(ByVal value As String)
			_ip_address = value
		End Set
	End Property
	Public Sub New()
		' The same prefixed table name is passed as both the first and third base argument, and
		' order_id is the key; the prefix is read again on each line rather than cached.
		MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_orders", "order_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_orders", Nothing)
		' cdate is aliased to c_date here, and the source and destination lists hold cdate and
		' c_date at the same index so the two names stay paired.
		_TRANSLATION_FIELDS = ", cdate As c_date"
		_SRC_MAPPING_FIELDS = New ArrayList
		_SRC_MAPPING_FIELDS.Add("cdate")
		_DEST_MAPPING_FIELDS = New ArrayList
		_DEST_MAPPING_FIELDS.Add("c_date")
		_INDEX_FIELD = "order_id"
		' order_status is the field the base class is given as its status field; the order-line
		' class leaves this empty.
		_IN_MYOB_FIELD_NAME = "order_status"
		_JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
	End Sub
	''' <summary>
	''' With no ordering given, rows are sorted by the index field, backtick-quoted; the non-empty
	''' value then stops getQuery from applying its own default.
	''' </summary>
	Public Overrides Function GetDataRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As DataTable
		If Ordering = "" Then Ordering = "ORDER BY Sale.`" & SafeName(_INDEX_FIELD) & "`"
		Dim strSQL As String = getQuery(strCriteria, Ordering, MakeSafe)
		Return GetDataTable(strSQL)
	End Function
	''' <summary>
	''' Builds the full order SELECT but does not run it; strCriteria is inserted as-is right after
	''' the status filter, so callers pass it starting with a connective such as AND, or pass
	''' nothing.
	''' </summary>
	Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As String
		If Ordering = "" Then Ordering = "ORDER BY Sale." & SafeName(_INDEX_FIELD)
		Dim strSQL As String
		' The comma-separated status option becomes a quoted SQL list; for example, P,C becomes
		' 'P','C', before Chop is applied and the result goes into IN (...).
		Dim AvailableStatusList As String = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status
		Dim StatusListSplit As String() = AvailableStatusList.Split(",")
		AvailableStatusList = ""
		For Each strStatus As String In StatusListSplit
			AvailableStatusList = AvailableStatusList & "'" & strStatus & "',"
		Next
		AvailableStatusList = clCommon.Chop(AvailableStatusList)

        ' Without the primary_user_id column, user_id_field is simply the order's own user_id.
        Dim IncludedSelectedUserId As String = "Sale.user_id as user_id_field, "
        ' The primary_user_id column is looked up in the prefixed vm_user_info table.
        Dim IfExistsTableQuery As String = "SHOW columns FROM `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_user_info` WHERE field = 'primary_user_id'"
        ' A schema query runs on every call, so the chosen select expression follows whichever
        ' database is currently connected.
        Dim DoesTableExits As DataTable = GetDataTable(IfExistsTableQuery)
        If DoesTableExits.Rows.Count > 0 Then
            ' For example, a BT row with primary_user_id 12 on an order by user 40 gives 12; a
            ' value of 0 or NULL fails the > 0 test and gives 40.
            IncludedSelectedUserId = " IF(card.primary_user_id > 0, card.primary_user_id, Sale.user_id) as user_id_field, "
        End If

		' MakeSafe only decides whether the input table name goes through SafeName; the joins,
		' columns and filters of the two branches are the same.
		If MakeSafe Then
			' SaleDate turns the Unix-seconds cdate into yyyy-mm-dd. The user-info join keeps only
			' rows whose order_info_id is the highest recorded for some order. country_name is
			' blank when a vendor shares the customer's country and holds the country name when
			' none does.
			strSQL = "SELECT Sale.*, " & IncludedSelectedUserId & " DATE_FORMAT(FROM_UNIXTIME(Sale.cdate), '%Y-%m-%d') AS SaleDate, UserInfo.*, IF(Vendor.vendor_id IS NULL, Country.country_name, '') AS country_name, Payment.payment_method_id AS PaymentMethod " &
				"FROM " & SafeName(_INPUT_TABLE) & " AS Sale " &
				"LEFT JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_order_user_info AS UserInfo " &
				"ON Sale.order_id = UserInfo.order_id AND order_info_id IN (SELECT MAX( order_info_id ) FROM(" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_order_user_info) GROUP BY order_id) " &
				"LEFT JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_country AS Country " &
				"ON UserInfo.country = Country.country_3_code LEFT JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_vendor AS Vendor ON UserInfo.country = Vendor.vendor_country " &
				"LEFT JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_order_payment AS Payment ON Sale.order_id = Payment.order_id " &
				"LEFT JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_user_info AS card ON Sale.user_id = card.user_id AND card.address_type = 'BT' " &
				"WHERE order_status IN (" & AvailableStatusList & ") " & strCriteria & " " & Ordering & ";"
		Else
			strSQL = "SELECT Sale.*, " & IncludedSelectedUserId & " DATE_FORMAT(FROM_UNIXTIME(Sale.cdate), '%Y-%m-%d') AS SaleDate, UserInfo.*, IF(Vendor.vendor_id IS NULL, Country.country_name, '') AS country_name, Payment.payment_method_id AS PaymentMethod  " &
				"FROM " & _INPUT_TABLE & " AS Sale " &
				"LEFT JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_order_user_info AS UserInfo " &
				"ON Sale.order_id = UserInfo.order_id AND order_info_id IN (SELECT MAX( order_info_id ) FROM(" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_order_user_info) GROUP BY order_id) " &
				"LEFT JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_country AS Country " &
				"ON UserInfo.country = Country.country_3_code LEFT JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_vendor AS Vendor ON UserInfo.country = Vendor.vendor_country " &
				"LEFT JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_order_payment AS Payment ON Sale.order_id = Payment.order_id " &
				"LEFT JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_user_info AS card ON Sale.user_id = card.user_id AND card.address_type = 'BT' " &
				"WHERE order_status IN (" & AvailableStatusList & ") " & strCriteria & " " & Ordering & ";"
		End If
		Return strSQL
	End Function
	''' <summary>
	''' Returns orders in status S or M created before the first of the current month whose ids are
	''' absent from vm_order_purchase, or an empty result once a purchase exists for the previous
	''' month's last day.
	''' </summary>
	Overridable Function GetUnCommissionedOrders() As ADODB.Recordset
		' The cutoff is the first of the current month minus one day; run in month 3, it checks
		' purchases dated the last day of month 2.
		Dim strCheckExisting As String = _
			"SELECT COUNT(*) AS ExistingCount " & _
			"FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "is_purchase WHERE purchasedate = '" & _
			DateAdd(DateInterval.Day, -1, Date.Parse(Now.Year & "-" & Now.Month & "-01")).ToString("yyyy-MM-dd") & "';"
		Dim strSQL As String
		' The count decides the branch, so after purchases are recorded for that date, later calls
		' in the same month return nothing.
		If GetRecordset(strCheckExisting, "").Fields("ExistingCount").Value = 0 Then
			strSQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " WHERE " & SafeName(_INDEX_FIELD) & " NOT IN (" & _
				"SELECT DISTINCT OrderID FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_order_purchase" & _
			" ) AND order_status IN ('S', 'M') AND cdate < UNIX_Timestamp('" & Now.Year & "-" & Now.Month & "-01');"
		Else
			' A condition that is never true still returns a recordset with the table's columns,
			' so callers get the same shape either way.
			strSQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " WHERE 1 <> 1;"
		End If
		Return GetRecordset(strSQL, "")
	End Function
	''' <summary>
	''' Returns the upper-cased vendor_country of the given vendor, or of the first vendor row when
	''' VendorID is 0 or negative; no row or any exception gives an empty string.
	''' </summary>
	Overridable Function GetVendorCountry(Optional ByVal VendorID As Integer = 0) As String
		Try
			Dim SelectiveComanyCode As String = ""
			If VendorID > 0 Then SelectiveComanyCode = " WHERE vendor_id = " & VendorID
			Dim strSQL As String = "SELECT vendor_country FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_vendor " & SelectiveComanyCode & " LIMIT 0, 1;"
			Dim ObjRecCountry As DataTable = GetDataTable(strSQL)
			' LIMIT 0, 1 leaves at most one row, so the loop returns on its first pass or falls
			' through to the empty result.
			For Each DataRow As DataRow In ObjRecCountry.Rows
				Return DataRow("vendor_country").ToString.ToUpper
			Next
			Return ""
		Catch ex As Exception
			Return ""
		End Try
	End Function
	''' <summary>
	''' Produces the same quoted status list that getQuery builds inline, returning an empty string
	''' if reading or splitting the option throws.
	''' </summary>
	Function getOrderStatuses() As String
		Try
			Dim AvailableStatusList As String = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status
			Dim StatusListSplit As String() = AvailableStatusList.Split(",")
			AvailableStatusList = ""
			For Each strStatus As String In StatusListSplit
				AvailableStatusList = AvailableStatusList & "'" & strStatus & "',"
			Next
			AvailableStatusList = clCommon.Chop(AvailableStatusList)
			Return AvailableStatusList
		Catch ex As Exception
			Return ""
		End Try
	End Function
End Class

''' <summary>
''' Order-item table wrapper keyed on order_item_id, exposing line columns such as sku, quantity and
''' prices as strings, with the same cdate to c_date mapping as the order class.
''' </summary>
Public Class VMOrderLine : Inherits Tables.vmTable
	Protected _order_item_id As String
	Public Overridable Property order_item_id() As String
		Get
			Return _order_item_id
		End Get
		Set(ByVal value As String)
			_order_item_id = value
		End Set
	End Property
	Protected _order_id As String
	Public Overridable Property order_id() As String
		Get
			Return _order_id
		End Get
		Set(ByVal value As String)
			_order_id = value
		End Set
	End Property
	Protected _user_info_id As String
	Public Overridable Property user_info_id() As String
		Get
			Return _user_info_id
		End Get
		Set(ByVal value As String)
			_user_info_id = value
		End Set
	End Property
	Protected _vendor_id As String
	Public Overridable Property vendor_id() As String
		Get
			Return _vendor_id
		End Get
		Set(ByVal value As String)
			_vendor_id = value
		End Set
	End Property
	Protected _product_id As String
	Public Overridable Property product_id() As String
		Get
			Return _product_id
		End Get
		Set(ByVal value As String)
			_product_id = value
		End Set
	End Property
	Protected _order_item_sku As String
	Public Overridable Property order_item_sku() As String
		Get
			Return _order_item_sku
		End Get
		Set(ByVal value As String)
			_order_item_sku = value
		End Set
	End Property
	Protected _order_item_name As String
	Public Overridable Property order_item_name() As String
		Get
			Return _order_item_name
		End Get
		Set(ByVal value As String)
			_order_item_name = value
		End Set
	End Property
	Protected _product_quantity As String
	Public Overridable Property product_quantity() As String
		Get
			Return _product_quantity
		End Get
		Set(ByVal value As String)
			_product_quantity = value
		End Set
	End Property
	Protected _product_item_price As String
	Public Overridable Property product_item_price() As String
		Get
			Return _product_item_price
		End Get
		Set(ByVal value As String)
			_product_item_price = value
		End Set
	End Property
	Protected _product_final_price As String
	Public Overridable Property product_final_price() As String
		Get
			Return _product_final_price
		End Get
		Set(ByVal value As String)
			_product_final_price = value
		End Set
	End Property
	Protected _order_item_currency As String
	Public Overridable Property order_item_currency() As String
		Get
			Return _order_item_currency
		End Get
		Set(ByVal value As String)
			_order_item_currency = value
		End Set
	End Property
	Protected _order_status As String
	Public Overridable Property order_status() As String
		Get
			Return _order_status
		End Get
		Set(ByVal value As String)
			_order_status = value
		End Set
	End Property
	Protected _cdate As String
	Public Overridable Property c_date() As String
		Get
			Return _cdate
		End Get
		Set(ByVal value As String)
			_cdate = value
		End Set
	End Property
	Protected _mdate As String
	Public Overridable Property mdate() As String
		Get
			Return _mdate
		End Get
		Set(ByVal value As String)
			_mdate = value
		End Set
	End Property
	Protected _product_attribute As String
	Public Overridable Property product_attribute() As String
		Get
			Return _product_attribute
		End Get
		Set(ByVal value As String)
			_product_attribute = value
		End Set
	End Property
	''' <summary>
	''' Follows the same pattern as the order constructor, with the prefixed vm_order_item table as
	''' both the source and the target name.
	''' </summary>
	Public Sub New()
		MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_order_item", "order_item_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_order_item", Nothing)
		_TRANSLATION_FIELDS = ", cdate As c_date"
		_SRC_MAPPING_FIELDS = New ArrayList
		_SRC_MAPPING_FIELDS.Add("cdate")
		_DEST_MAPPING_FIELDS = New ArrayList
		_DEST_MAPPING_FIELDS.Add("c_date")
		_INDEX_FIELD = "order_item_id"
		' An empty status field name means no status column is given to the base class for order
		' lines.
		_IN_MYOB_FIELD_NAME = ""
		_JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
	End Sub
	''' <summary>
	''' Behaves like the order class version: a positive VendorID selects that vendor, anything else
	''' takes the first vendor row, and failures or no rows give an empty string.
	''' </summary>
	Overridable Function GetVendorCountry(Optional ByVal VendorID As Integer = 0) As String
		Try
			Dim SelectiveComanyCode As String = ""
			If VendorID > 0 Then SelectiveComanyCode = " WHERE vendor_id = " & VendorID
			Dim strSQL As String = "SELECT vendor_country FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_vendor " & SelectiveComanyCode & " LIMIT 0, 1;"
			Dim objRecCountry As DataTable = GetDataTable(strSQL)
			For Each DataRow As DataRow In objRecCountry.Rows
				Return DataRow("vendor_country").ToString.ToUpper
			Next
			Return ""
		Catch ex As Exception
			Return ""
		End Try
	End Function
	''' <summary>
	''' Quotes each configured status for use in an IN list, the same way the order class does, and
	''' returns an empty string on any exception.
	''' </summary>
	Function getOrderStatuses() As String
		Try
			Dim AvailableStatusList As String = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status
			Dim StatusListSplit As String() = AvailableStatusList.Split(",")
			AvailableStatusList = ""
			For Each strStatus As String In StatusListSplit
				AvailableStatusList = AvailableStatusList & "'" & strStatus & "',"
			Next
			AvailableStatusList = clCommon.Chop(AvailableStatusList)
			Return AvailableStatusList
		Catch ex As Exception
			Return ""
		End Try
	End Function
End Class
