' Maps one row of an OsCommerce-style orders table, whose name is a prefix plus "orders", and
' moves sales between that table and the generic sale objects in both directions. getItems reads
' matching order rows into GEZCSale objects. For each sale it fills the lines through
' getSalelines, the header totals and freight split through getTotals, and the comment through
' getSalesComment; getTotals must run after the lines are set because it sums them.
' SaveAccountingRecord goes the other way: it finds or creates an order by external_id, stores it,
' adds product lines when the order is new (removing the order if a line fails), and then appends
' a status history row. setStatus stores only the id, external id and status of one order.
Imports ADODB
Imports RalleBex
Imports RalleBex.Tables.GenericEntites
Imports System.Reflection
Imports UnifiedShoppingCarts.modOsCommerce
Imports UnifiedShoppingCarts.modOpencart

Namespace OsCommerce
#Region "Tables"
Partial Public Class os_order
    Inherits RalleBex.Tables.MYSQL_Table
    ''' <summary>
    ''' Backing fields for the public properties below, one per order column used in this class; the
    ''' nullable numeric and date types let a value stay Nothing instead of defaulting to zero.
    ''' </summary>
    Private _orders_id As Double?
    Private _customers_id As Double?
    Private _customers_name As String
    Private _customers_company As String
    Private _customers_street_address As String
    Private _customers_suburb As String
    Private _customers_city As String
    Private _customers_postcode As String
    Private _customers_state As String
    Private _customers_country As String
    Private _customers_telephone As String
    Private _customers_email_address As String
    Private _customers_address_format_id As Integer?
    Private _delivery_name As String
    Private _delivery_company As String
    Private _delivery_street_address As String
    Private _delivery_suburb As String
    Private _delivery_city As String
    Private _delivery_postcode As String
    Private _delivery_state As String
    Private _delivery_country As String
    Private _delivery_address_format_id As Integer?
    Private _billing_name As String
    Private _billing_company As String
    Private _billing_street_address As String
    Private _billing_suburb As String
    Private _billing_city As String
    Private _billing_postcode As String
    Private _billing_state As String
    Private _billing_country As String
    Private _billing_address_format_id As Integer?
    Private _payment_method As String
    Private _shipping_method As String
    Private _cc_type As String
    Private _cc_owner As String
    Private _cc_number As String
    Private _cc_expires As String
    Private _last_modified As Date?
    Private _date_purchased As Date?
    Private _orders_status As Integer?
    Private _orders_date_finished As Date?
    Private _currency As String
    Private _currency_value As String
    Private _order_total As Double?
    Private _order_tax As Double?
    Private _paypal_ipn_id As Integer?
    Private _ip_address As String
    Private _order_weight As Double?
    Private _external_id As String

    ''' <summary>
    ''' The key column passed to the base constructor; SaveAccountingRecord treats a looked-up value
    ''' of zero or less as meaning no matching order exists.
    ''' </summary>
    Public Property orders_id As Double?
        Get
            Return _orders_id
        End Get
        Set(value As Double?)
            _orders_id = value
        End Set
    End Property
    Public Property customers_id As Double?
        Get
            Return _customers_id
        End Get
        Set(value As Double?)
            _customers_id = value
        End Set
    End Property
    Public Property customers_name As String
        Get
            Return _customers_name
        End Get
        Set(value As String)
            _customers_name = value
        End Set
    End Property
    Public Property customers_company As String
        Get
            Return _customers_company
        End Get
        Set(value As String)
            _customers_company = value
        End Set
    End Property
    Public Property customers_street_address As String
        Get
            Return _customers_street_address
        End Get
        Set(value As String)
            _customers_street_address = value
        End Set
    End Property
    Public Property customers_suburb As String
        Get
            Return _customers_suburb
        End Get
        Set(value As String)
            _customers_suburb = value
        End Set
    End Property
    Public Property customers_city As String
        Get
            Return _customers_city
        End Get
        Set(value As String)
            _customers_city = value
        End Set
    End Property
    Public Property customers_postcode As String
        Get
            Return _customers_postcode
        End Get
        Set(value As String)
            _customers_postcode = value
        End Set
    End Property
    Public Property customers_state As String
        Get
            Return _customers_state
        End Get
        Set(value As String)
            _customers_state = value
        End Set
    End Property
    Public Property customers_country As String
        Get
            Return _customers_country
        End Get
        Set(value As String)
            _customers_country = value
        End Set
    End Property
    Public Property customers_telephone As String
        Get
            Return _customers_telephone
        End Get
        Set(value As String)
            _customers_telephone = value
        End Set
    End Property
    Public Property customers_email_address As String
        Get
            Return _customers_email_address
        End Get
        Set(value As String)
            _customers_email_address = value
        End Set
    End Property
    Public Property customers_address_format_id As Integer?
        Get
            Return _customers_address_format_id
        End Get
        Set(value As Integer?)
            _customers_address_format_id = value
        End Set
    End Property
    Public Property delivery_name As String
        Get
            Return _delivery_name
        End Get
        Set(value As String)
            _delivery_name = value
        End Set
    End Property
    Public Property delivery_company As String
        Get
            Return _delivery_company
        End Get
        Set(value As String)
            _delivery_company = value
        End Set
    End Property
    Public Property delivery_street_address As String
        Get
            Return _delivery_street_address
        End Get
        Set(value As String)
            _delivery_street_address = value
        End Set
    End Property
    Public Property delivery_suburb As String
        Get
            Return _delivery_suburb
        End Get
        Set(value As String)
            _delivery_suburb = value
        End Set
    End Property
    Public Property delivery_city As String
        Get
            Return _delivery_city
        End Get
        Set(value As String)
            _delivery_city = value
        End Set
    End Property
    Public Property delivery_postcode As String
        Get
            Return _delivery_postcode
        End Get
        Set(value As String)
            _delivery_postcode = value
        End Set
    End Property
    Public Property delivery_state As String
        Get
            Return _delivery_state
        End Get
        Set(value As String)
            _delivery_state = value
        End Set
    End Property
    Public Property delivery_country As String
        Get
            Return _delivery_country
        End Get
        Set(value As String)
            _delivery_country = value
        End Set
    End Property
    Public Property delivery_address_format_id As Integer?
        Get
            Return _delivery_address_format_id
        End Get
        Set(value As Integer?)
            _delivery_address_format_id = value
        End Set
    End Property
    Public Property billing_name As String
        Get
            Return _billing_name
        End Get
        Set(value As String)
            _billing_name = value
        End Set
    End Property
    Public Property billing_company As String
        Get
            Return _billing_company
        End Get
        Set(value As String)
            _billing_company = value
        End Set
    End Property
    Public Property billing_street_address As String
        Get
            Return _billing_street_address
        End Get
        Set(value As String)
            _billing_street_address = value
        End Set
    End Property
    Public Property billing_suburb As String
        Get
            Return _billing_suburb
        End Get
        Set(value As String)
            _billing_suburb = value
        End Set
    End Property
    Public Property billing_city As String
        Get
            Return _billing_city
        End Get
        Set(value As String)
            _billing_city = value
        End Set
    End Property
    Public Property billing_postcode As String
        Get
            Return _billing_postcode
        End Get
        Set(value As String)
            _billing_postcode = value
        End Set
    End Property
    Public Property billing_state As String
        Get
            Return _billing_state
        End Get
        Set(value As String)
            _billing_state = value
        End Set
    End Property
    Public Property billing_country As String
        Get
            Return _billing_country
        End Get
        Set(value As String)
            _billing_country = value
        End Set
    End Property
    Public Property billing_address_format_id As Integer?
        Get
            Return _billing_address_format_id
        End Get
        Set(value As Integer?)
            _billing_address_format_id = value
        End Set
    End Property
    Public Property payment_method As String
        Get
            Return _payment_method
        End Get
        Set(value As String)
            _payment_method = value
        End Set
    End Property
    Public Property shipping_method As String
        Get
            Return _shipping_method
        End Get
        Set(value As String)
            _shipping_method = value
        End Set
    End Property
    Public Property cc_type As String
        Get
            Return _cc_type
        End Get
        Set(value As String)
            _cc_type = value
        End Set
    End Property
    Public Property cc_owner As String
        Get
            Return _cc_owner
        End Get
        Set(value As String)
            _cc_owner = value
        End Set
    End Property
    Public Property cc_number As String
        Get
            Return _cc_number
        End Get
        Set(value As String)
            _cc_number = value
        End Set
    End Property
    Public Property cc_expires As String
        Get
            Return _cc_expires
        End Get
        Set(value As String)
            _cc_expires = value
        End Set
    End Property
    Public Property last_modified As Date?
        Get
            Return _last_modified
        End Get
        Set(value As Date?)
            _last_modified = value
        End Set
    End Property
    Public Property date_purchased As Date?
        Get
            Return _date_purchased
        End Get
        Set(value As Date?)
            _date_purchased = value
        End Set
    End Property
    Public Property orders_status As Integer?
        Get
            Return _orders_status
        End Get
        Set(value As Integer?)
            _orders_status = value
        End Set
    End Property
    Public Property orders_date_finished As Date?
        Get
            Return _orders_date_finished
        End Get
        Set(value As Date?)
            _orders_date_finished = value
        End Set
    End Property
    Public Property currency As String
        Get
            Return _currency
        End Get
        Set(value As String)
            _currency = value
        End Set
    End Property
    Public Property currency_value As String
        Get
            Return _currency_value
        End Get
        Set(value As String)
            _currency_value = value
        End Set
    End Property
    Public Property order_total As Double?
        Get
            Return _order_total
        End Get
        Set(value As Double?)
            _order_total = value
        End Set
    End Property
    Public Property order_tax As Double?
        Get
            Return _order_tax
        End Get
        Set(value As Double?)
            _order_tax = value
        End Set
    End Property
    Public Property paypal_ipn_id As Integer?
        Get
            Return _paypal_ipn_id
        End Get
        Set(value As Integer?)
            _paypal_ipn_id = value
        End Set
    End Property
    Public Property ip_address As String
        Get
            Return _ip_address
        End Get
        Set(value As String)
            _ip_address = value
        End Set
    End Property
    Public Property order_weight As Double?
        Get
            Return _order_weight
        End Get
        Set(value As Double?)
            _order_weight = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the id of the sale on the accounting side; SaveAccountingRecord finds orders by this
    ''' column through getInternalID and writes the incoming sale's internal_id into it.
    ''' </summary>
    Public Property external_id As String
        Get
            Return _external_id
        End Get
        Set(value As String)
            _external_id = value
        End Set
    End Property

    ''' <summary>
    ''' sTableHeader is a table-name prefix, so a prefix such as "os_" gives the table "os_orders",
    ''' keyed by orders_id.
    ''' </summary>
    Public Sub New(sTableHeader As String)
        MyBase.New(String.Concat(sTableHeader, "orders"), "orders_id", String.Concat(sTableHeader, "orders"), Nothing)
        _IN_MYOB_FIELD_NAME = "orders_status"
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

    ''' <summary>
    ''' Builds one GEZCSale per row matching oParams.getSQLCriteria and returns either all sales or
    ''' none: any failure ends in one exception whose message starts with "Unable to get Sales from
    ''' OsCommerce, ".
    ''' </summary>
    Public Function getItems(oParams As GESaleParams, ByRef _LogErrors As clsErrorLogging) As List(Of GESale)
        Try

            Dim Sales As New List(Of GESale)
            ' A Nothing result is a hard failure, while an empty table simply gives an empty list.
            Dim dt As DataTable = GetDataRecords(oParams.getSQLCriteria, "", True)
            If IsNothing(dt) Then Throw New Exception("Unable to get Sales from OsCommerce, no dataset returned")

            For Each dr As DataRow In dt.Rows
                Dim oSale As New GEZCSale
                ' A row that LoadDataRow rejects aborts the whole read instead of being skipped.
                If oSale.LoadDataRow(dr) Then
                    With oSale
                        ' Without a document number, one is built from the header plus the id
                        ' left-padded with zeros to seven characters: header "WEB" and internal_id
                        ' 42 give "WEB0000042". Right keeps only the last seven characters, so an
                        ' id longer than seven digits loses its leading digits.
                        If IsNothing(.document_number) Then .document_number = oParams.Header & Right("0000000" & .internal_id, 7)
                        .customer_entity = New GECustomerEntity
                        ' Each column is copied only when the query returned it, so a result with
                        ' fewer columns leaves those properties unset instead of throwing.
                        If dr.Table.Columns.Contains("customers_id") Then .customer_entity.internal_id = dr("customers_id")

                        ' Only the delivery_* columns feed this address; the customer and billing
                        ' address columns are not read here.
                        .shipping_address = New GEAddress
                        With .shipping_address
                            If dr.Table.Columns.Contains("delivery_street_address") Then .address_line_1 = dr("delivery_street_address")
                            If dr.Table.Columns.Contains("delivery_suburb") Then .address_line_2 = dr("delivery_suburb")
                            If dr.Table.Columns.Contains("delivery_city") Then .city_name = dr("delivery_city")
                            If dr.Table.Columns.Contains("delivery_postcode") Then .post_code = dr("delivery_postcode")
                            If dr.Table.Columns.Contains("delivery_country") Then .country_name = dr("delivery_country")
                        End With

                        If dr.Table.Columns.Contains("shipping_method") Then .shipping_method_name = dr("shipping_method")
                        ' This total is provisional: getTotals replaces sale_inclusive_total with
                        ' the ot_total row when the order has one.
                        If dr.Table.Columns.Contains("order_total") Then .sale_inclusive_total = dr("order_total")

                        ' Lines must be loaded before getTotals runs, because it sums them for the
                        ' line totals and the freight tax.
                        .item_list = getSalelines(oSale.internal_id)

                    End With
                    ' The Boolean results of getTotals and getSalesComment are not checked, so a
                    ' sale can be returned with partial totals or an empty comment.
                    getTotals(oSale, oParams)
                    Sales.Add(oSale)
                    ' This runs after Add, but GEZCSale is a class and the list holds the same
                    ' reference, so the comment still reaches the returned sale.
                    getSalesComment(oSale)
                Else
                    Throw New Exception("Unable to load Sale from Datarow")
                End If
            Next
            Return Sales
        Catch ex As Exception
            Throw New Exception("Unable to get Sales from OsCommerce, " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads the order's product rows in orders_products_id order and turns each into a GESaleItem,
    ''' deriving totals and tax-inclusive figures from price, quantity and a tax percentage. A
    ''' Nothing table gives an empty list; any error is rethrown with the order id in its message.
    ''' </summary>
    Protected Function getSalelines(iOrderID As Integer) As List(Of GESaleItem)
        Try

            Dim oSaleItems As New List(Of GESaleItem)

            Dim dt As DataTable = GetDataTable("SELECT * FROM " & OSCOMMERCE_TABLE_HEADER & "orders_products WHERE orders_id = " & iOrderID & " ORDER BY orders_products_id;")
            If Not IsNothing(dt) Then
                For Each dr As DataRow In dt.Rows
                    Dim oItem As New GESaleItem
                    With oItem
                        If dr.Table.Columns.Contains("products_name") Then .item_name = dr("products_name")
                        If dr.Table.Columns.Contains("products_id") Then .item_id = dr("products_id")
                        If dr.Table.Columns.Contains("products_model") Then .sku = dr("products_model")
                        ' Val parses the leading number of the value's text, so "2abc" gives 2 and
                        ' text with no leading number gives 0 instead of failing.
                        If dr.Table.Columns.Contains("products_quantity") Then .quantity = Val(dr("products_quantity"))
                        If dr.Table.Columns.Contains("final_price") Then .tax_exclusive_price = Val(dr("final_price"))
                        ' Worked example: final_price 10 and quantity 3 give an exclusive total of
                        ' 30; products_tax 10 then gives tax 3, an inclusive total of 33 and an
                        ' inclusive price of 11.
                        .tax_exclusive_total = .tax_exclusive_price * .quantity
                        ' products_tax is read as a percentage of the line total; without that
                        ' column tax_amount keeps its default.
                        If dr.Table.Columns.Contains("products_tax") Then .tax_amount = .tax_exclusive_total * (Val(dr("products_tax")) / 100)
                        .tax_inclusive_total = .tax_exclusive_total + .tax_amount
                        ' The zero check avoids dividing by a zero quantity; such a line keeps its
                        ' default inclusive price.
                        If .quantity <> 0 Then .tax_inclusive_price = .tax_inclusive_total / .quantity
                    End With
                    oSaleItems.Add(oItem)
                Next
            End If
            Return oSaleItems
        Catch ex As Exception
            Throw New Exception("Unable to get load Sale Lines from Order " & iOrderID & ", " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Fills the sale's header totals from the order's orders_total rows, chosen by their class
    ''' value, then recomputes the line totals from item_list and splits the order tax between the
    ''' lines and freight. Any exception, including a Nothing item_list, makes it return False with
    ''' the sale possibly half updated.
    ''' </summary>
    Protected Function getTotals(ByRef clSale As GEZCSale, oParams As GESaleParams) As Boolean
        Try
            Dim dblTax As Double = 0
            Dim dt As DataTable = GetDataTable("SELECT * FROM " & OSCOMMERCE_TABLE_HEADER & "orders_total WHERE orders_id = " & clSale.internal_id & ";")
            With clSale
                If Not IsNothing(dt) Then
                    For Each dr As DataRow In dt.Rows
                        ' Rows with other class values are ignored; if a class appears twice, the
                        ' later row wins.
                        Select Case dr("class").ToString
                            Case "ot_subtotal"
                                .sale_exclusive_total_lines = Val(dr("value"))
                            Case "ot_shipping"
                                ' FreightIncludesTax decides whether the shipping row is taken as
                                ' freight with or without tax; the other figure is derived after
                                ' the loop.
                                If oParams.FreightIncludesTax Then
                                    .freight_inclusive_amount = Val(dr("value"))
                                Else
                                    .freight_exclusive_amount = Val(dr("value"))
                                End If
                            Case "ot_tax"
                                dblTax = Val(dr("value"))
                            Case "ot_total"
                                .sale_inclusive_total = Val(dr("value"))
                        End Select
                    Next
                End If
                Dim dblLineTotal As Double = 0
                Dim dblLineTaxTotal As Double = 0
                ' The sums come from the items as built by getSalelines, so line totals follow
                ' from price, quantity and tax percentage rather than from the stored subtotal.
                For Each oItem In clSale.item_list
                    dblLineTotal += oItem.tax_exclusive_total
                    dblLineTaxTotal += oItem.tax_inclusive_total
                Next
                .sale_exclusive_total_lines = dblLineTotal
                .sale_inclusive_total_lines = dblLineTaxTotal
                ' sale_exclusive_total is ot_total minus ot_tax; with no ot_total row, it uses the
                ' order_total value already set in getItems, and with no ot_tax row, the tax is 0.
                .sale_exclusive_total = .sale_inclusive_total - dblTax
                ' Freight tax is whatever order tax the lines do not account for, rounded to two
                ' decimals with FormatNumber: ot_tax 5 with lines of 30 exclusive and 33 inclusive
                ' gives a freight tax of 5 - 3 = 2.
                .freight_tax_amount = FormatNumber(dblTax - (.sale_inclusive_total_lines - .sale_exclusive_total_lines), 2)
                ' Example: with FreightIncludesTax, ot_shipping 11 and freight tax 2 give
                ' exclusive freight 9.00; without it, ot_shipping 9 gives inclusive freight 11.00.
                If oParams.FreightIncludesTax Then
                    .freight_exclusive_amount = FormatNumber(.freight_inclusive_amount - .freight_tax_amount, 2)
                Else
                    .freight_inclusive_amount = FormatNumber(.freight_exclusive_amount + .freight_tax_amount, 2)
                End If
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Joins the comments of every orders_status_history row for the sale with commas, in the order
    ''' the rows come back, and stores the result as sale_comment. No rows give an empty comment; it
    ''' returns 1 (True) on success and 0 (False) on any error.
    ''' </summary>
    Protected Function getSalesComment(ByRef clSale As GEZCSale) As Boolean
        Try
            Dim dt As DataTable = GetDataTable("SELECT * FROM " & OSCOMMERCE_TABLE_HEADER & "orders_status_history WHERE orders_id = " & clSale.internal_id & ";")
            Dim sTxt As String = ""
            With clSale
                If Not IsNothing(dt) Then
                    For Each dr As DataRow In dt.Rows
                        ' The first comment is added without a comma so the text has no leading
                        ' separator; an empty first comment leaves sTxt empty, so the next comment
                        ' also gets no comma.
                        If sTxt = "" Then
                            sTxt &= dr("comments")
                        Else
                            sTxt &= "," & dr("comments")
                        End If
                    Next
                End If
                .sale_comment = sTxt
            End With
            Return 1
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Writes an accounting-side sale into the orders table, matching on external_id. An unmatched
    ''' sale becomes a new order with customer, addresses, totals and lines, while a matched one
    ''' only has its status, external_id and last_modified refreshed. bNewRecord is reassigned from
    ''' the lookup before it is read. Failures are logged to _LogErrors and reported as False.
    ''' </summary>
    Public Function SaveAccountingRecord(ByVal AccountingSale As GESale,
                                         ByVal bNewRecord As Boolean,
                                         ByVal oParams As GESaleParams,
                                         ByRef _LogErrors As clsErrorLogging) As Boolean
        Try
            Dim bReturnOK As Boolean = True
            ' A fresh instance that shares this object's database connection; Me supplies only the
            ' connection and the logging context.
            Dim oOrder As New os_order(OSCOMMERCE_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
            Dim oPrd As New os_product(OSCOMMERCE_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
            Dim oStatus As New os_order_status(OSCOMMERCE_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
            Dim oStatusHist As New os_order_status_history(OSCOMMERCE_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
            With oOrder
                ' getInternalID finds the local orders_id whose external_id equals the incoming
                ' sale's internal_id, and that result decides below whether this is an insert.
                ._orders_id = .getInternalID(AccountingSale.internal_id, "external_id")
                ._external_id = AccountingSale.internal_id
                ' The status name is mapped to its id through os_order_status by its name field,
                ' and this is done for new and existing orders alike.
                .orders_status = oStatus.GetIDByField(AccountingSale.sale_status, "name")
                bNewRecord = (._orders_id <= 0)
                ' For an existing order nothing in this block runs, so only status, external_id,
                ' orders_id and last_modified are set before Store.
                If bNewRecord Then
                    .date_purchased = modUnifiedMagento.clCommon.MYSQLDateTime(Now)
                    ' Without a customer_entity, the new order gets no customer, address, shipping
                    ' method or totals, since all those assignments sit inside this check.
                    If Not IsNothing(AccountingSale.customer_entity) Then
                        ' Trim drops the space when one name part is empty: first name "A" and an
                        ' empty last name give "A".
                        .customers_name = Trim(AccountingSale.customer_entity.first_name & " " & AccountingSale.customer_entity.last_name)

                        ' The customer's external_id is used directly as the local customer id
                        ' when present; otherwise os_customer is searched for a row whose
                        ' external_id equals the customer's internal_id.
                        If Not IsNothing(AccountingSale.customer_entity.external_id) Then
                            .customers_id = AccountingSale.customer_entity.external_id
                        Else
                            Dim oCust As New os_customer(OSCOMMERCE_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
                            .customers_id = oCust.getInternalID(AccountingSale.customer_entity.internal_id, "external_id")
                        End If
                        If Not IsNothing(AccountingSale.customer_entity.customer_email) Then
                            .customers_email_address = AccountingSale.customer_entity.customer_email
                        ElseIf Not IsNothing(AccountingSale.customer_entity.customer_email) Then
                            .customers_email_address = AccountingSale.customer_entity.customer_email
                        End If
                        ' The company name goes only to billing_company; customers_company and
                        ' delivery_company stay unset.
                        If Not IsNothing(AccountingSale.customer_entity.company_name) Then .billing_company = AccountingSale.customer_entity.company_name
                        If Not IsNothing(AccountingSale.customer_entity.billing_address) Then
                            With AccountingSale.customer_entity.billing_address
                                If Not IsNothing(.address_line_1) Then oOrder.billing_street_address = .address_line_1
                                If Not IsNothing(.address_line_2) Then oOrder.billing_suburb = .address_line_2
                                If Not IsNothing(.city_name) Then oOrder.billing_city = .city_name
                                If Not IsNothing(.post_code) Then oOrder.billing_postcode = .post_code
                                If Not IsNothing(.state_name) Then oOrder.billing_state = .state_name
                                If Not IsNothing(.country_name) Then oOrder.billing_country = .country_name
                            End With
                        End If

                        ' Only the first shipping address is used. The list must hold at least one
                        ' entry, because an empty list makes index 0 throw, and the outer handler
                        ' then logs the error and returns False.
                        If Not IsNothing(AccountingSale.customer_entity.shipping_addresses) Then
                            With AccountingSale.customer_entity.shipping_addresses(0)
                                If Not IsNothing(.address_line_1) Then oOrder.delivery_street_address = .address_line_1
                                If Not IsNothing(.address_line_2) Then oOrder.delivery_suburb = .address_line_2
                                If Not IsNothing(.city_name) Then oOrder.delivery_city = .city_name
                                If Not IsNothing(.post_code) Then oOrder.delivery_postcode = .post_code
                                If Not IsNothing(.state_name) Then oOrder.delivery_state = .state_name
                                If Not IsNothing(.country_name) Then oOrder.delivery_country = .country_name
                            End With
                        End If

                        If Not IsNothing(AccountingSale.shipping_method_name) Then .shipping_method = AccountingSale.shipping_method_name
                        If Not IsNothing(AccountingSale.sale_inclusive_total) Then .order_total = AccountingSale.sale_inclusive_total
                        ' order_tax is the inclusive minus the exclusive total, so 110 and 100
                        ' give 10.
                        If Not IsNothing(AccountingSale.sale_inclusive_total) And Not IsNothing(AccountingSale.sale_exclusive_total) Then .order_tax = AccountingSale.sale_inclusive_total - AccountingSale.sale_exclusive_total
                    End If
                End If
                .last_modified = modUnifiedMagento.clCommon.MYSQLDateTime(Now)
            End With
            ' Lines copy oOrder.orders_id after this Store, so they are written only once the
            ' order itself has stored successfully.
            bReturnOK = oOrder.Store(False, "", False)
            If bReturnOK And bNewRecord Then
                ' The loop stops at the first line that fails to store; lines stored before it are
                ' not removed in this loop.
                For Each oItem In AccountingSale.item_list
                    Dim oProd As New os_order_product(OSCOMMERCE_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
                    With oProd
                        .orders_id = oOrder.orders_id
                        With oItem
                            ' GetRecordID maps the sku to a product id through os_product, and the
                            ' same sku is also kept in products_model.
                            If Not IsNothing(.sku) Then oProd.products_id = oPrd.GetRecordID(oItem.sku)
                            If Not IsNothing(.quantity) Then oProd.products_quantity = .quantity
                            If Not IsNothing(.sku) Then oProd.products_model = .sku
                            If Not IsNothing(.tax_exclusive_price) Then oProd.products_price = .tax_exclusive_price
                            If Not IsNothing(.tax_exclusive_price) Then oProd.final_price = .tax_exclusive_price
                            ' Tax is stored back as a percentage of the line total, so tax 3 on a
                            ' total of 30 gives products_tax 10; a zero or missing total leaves
                            ' products_tax unset.
                            If Not IsNothing(.tax_amount) AndAlso Not IsNothing(.tax_exclusive_total) AndAlso .tax_exclusive_total <> 0 Then oProd.products_tax = .tax_amount / .tax_exclusive_total * 100
                        End With
                        If Not oProd.Store(False, "", False) Then
                            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Error adding line to order", "Sale: " & AccountingSale.document_number & ", Sku: " & oItem.sku)
                            ' Assigning 0 makes bReturnOK False through VB's numeric-to-Boolean
                            ' conversion.
                            bReturnOK = 0
                            Exit For
                        End If
                    End With
                Next
                ' A failed line removes the order row through Remove; bReturnOK stays False, so
                ' the history row below is skipped for this new order.
                If Not bReturnOK Then oOrder.Remove()
            ElseIf bNewRecord Then
                ' Reached when a new order failed to store, so no lines were attempted.
                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Error adding order", "Sale: " & AccountingSale.document_number)
            ElseIf Not bReturnOK Then
                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Error updating order", "Sale: " & AccountingSale.document_number)
            End If
            ' A history row is stored for every existing order, and for a new order once it and
            ' its lines are stored. If it fails, the result becomes False, but the order is not undone.
            If bReturnOK Or Not bNewRecord Then
            With oStatusHist
                .orders_id = oOrder.orders_id
                .orders_status_id = oOrder.orders_status
                ' Every history row this method writes has customer_notified set to 0, and the
                ' comment differs only by whether the order was new.
                .customer_notified = 0
                If bNewRecord Then
                    .comments = "Order added by Valralia"
                Else
                    .comments = "Status updated by Valralia"
                End If
                ' date_added takes Now directly, while the order's date fields go through
                ' MYSQLDateTime.
                .date_added = Now
                If Not .Store(True, "", False) Then
                    _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Error adding order status to order", "Sale: " & AccountingSale.document_number)
                    bReturnOK = 0
                End If
            End With
            End If
            Return bReturnOK
        Catch ex As Exception
            ' Any exception, such as an empty shipping address list, is logged with the sale's
            ' document number and reported as False; stores already made before it are not undone
            ' here.
            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error saving order", "Sale: " & AccountingSale.document_number)
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Stores orders_id, external_id and orders_status for one order, keyed by WebSale.internal_id;
    ''' the other properties of this new instance stay Nothing. Errors are logged to _LogErrors and
    ''' returned as False.
    ''' </summary>
    Public Function setStatus(ByVal WebSale As GEZCSale,
                              ByRef _LogErrors As clsErrorLogging) As Boolean

        Try
            Dim currObj As New os_order(OSCOMMERCE_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
            currObj.orders_id = WebSale.internal_id
            currObj.external_id = WebSale.external_id
            ' sale_status_id must already be an order status id, because no name lookup through
            ' os_order_status is done here, unlike in SaveAccountingRecord.
            currObj.orders_status = WebSale.sale_status_id
            Return currObj.Store(False, "", False)
        Catch ex As Exception
            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error settings order status", "Sale: " & WebSale.internal_id)
            Return 0
        End Try

    End Function
End Class
#End Region
End Namespace
