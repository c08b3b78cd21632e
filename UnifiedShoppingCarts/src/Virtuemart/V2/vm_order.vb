Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GeoTable
Imports RalleBex.Tables.GenericEntites
Namespace Virtuemart.V2
    ''' <summary>
    ''' Maps one VirtueMart orders table, whose name is built from a table prefix, and converts its
    ''' rows into GEVMSale objects for the rest of the program. getItems reads the orders through
    ''' the joined query from getQuery and adds shipping addresses. It fills in order lines with
    ''' getSalelines and payment details with getPaymentInfo, LoadPaymentMethodInfo and
    ''' LoadPaymentInfo, and prices coupon rebates. setStatus, UpdateOrderStatus, setExternalID and
    ''' CorrectOrderNumber write changes back to the orders tables. The prefix given to the
    ''' constructor is prepended to every related table name. The instance keeps the coupon-rebate
    ''' and payment-method lookups across calls, so reusing one instance avoids reloading them.
    ''' </summary>
    Public Class vm_order
        Inherits MYSQL_Table

        Public Property virtuemart_order_id As Integer?
        Public Property virtuemart_user_id As Integer?
        Public Property virtuemart_vendor_id As Integer?
        Public Property order_number As String

        Public Property customer_number As String
        Public Property order_pass As String
        Public Property order_create_invoice_pass As String
        Public Property order_total As Double
        Public Property order_salesPrice As Double
        Public Property order_billTaxAmount As Double?
        Public Property order_billTax As String
        Public Property order_billDiscountAmount As Double?
        Public Property order_discountAmount As Double?

        Public Property order_subtotal As Double?
        Public Property order_tax As Double?
        Public Property order_shipment As Double?
        Public Property order_shipment_tax As Double?
        Public Property order_payment As Double?
        Public Property order_payment_tax As Double?
        Public Property coupon_discount As Double?
        Public Property coupon_code As String
        Public Property order_discount As Double
        Public Property order_currency As String
        Public Property order_status As String
        Public Property user_currency_id As Integer?
        Public Property user_currency_rate As Double
        Public Property user_shoppergroups As String
        Public Property payment_currency_id As Integer?
        Public Property payment_currency_rate As Double
        Public Property virtuemart_paymentmethod_id As Integer?
        Public Property virtuemart_shipmentmethod_id As Integer?
        Public Property delivery_date As Date?
        Public Property order_language As String
        Public Property ip_address As String

        Public Property STsameAsBT As Integer


        Public Property o_hash As String

        Public Property created_on As DateTime?
        Public Property created_by As Integer

        Public Property modified_on As Date?
        Public Property modified_by As Integer
        Public Property locked_on As Date?
        Public Property locked_by As Integer
        Public Property customer_po_number As String
        Public Property external_id As String

        ''' <summary>
        ''' The prefix is prepended to the table name for both the input and output table, with
        ''' virtuemart_order_id as the key. For example, "jos_" gives "jos_virtuemart_orders". The
        ''' prefix is also stored so that queries on the related item, history, user-info and
        ''' payment tables use the same prefix.
        ''' </summary>
        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "virtuemart_orders", "virtuemart_order_id", sTableHeader & "virtuemart_orders")
            JOOMLA_TABLE_HEADER = sTableHeader
        End Sub

        ''' <summary>
        ''' Maps each coupon code to its rebate amount. It is built on the first getItems call and
        ''' then reused by later calls on the same instance. Only positive rebates are kept, and
        ''' when a code appears twice the first rebate wins.
        ''' </summary>
        Private _coupon_codes As Dictionary(Of String, Double) = Nothing

        Public Function getItems(oParams As GESaleParams, ByRef _LogErrors As clsErrorLogging) As List(Of GESale)
            Try
                Dim lstSales As New List(Of GESale)
                Dim _Coupons As New vm_awocoupon(JOOMLA_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}

                If IsNothing(_coupon_codes) Then
                    _coupon_codes = New Dictionary(Of String, Double)
                    For Each oCoupon In _Coupons.getCouponRebates()
                        If IsNothing(oCoupon.RebateAmount) Then Continue For
                        If oCoupon.RebateAmount <= 0 Then Continue For
                        If _coupon_codes.ContainsKey(oCoupon.Code) = False Then
                            _coupon_codes.Add(oCoupon.Code, oCoupon.RebateAmount.Value)
                        End If
                    Next
                End If
                ' Returning Nothing on a failed read but an empty list when no rows match lets
                ' callers tell a failure apart from having no orders.
                Dim tOrders As DataTable = GetDataRecords(oParams.getSQLCriteria)
                If IsNothing(tOrders) Then Return Nothing
                If tOrders.Rows.Count = 0 Then Return New List(Of GESale)
                ' The order ids are collected first so that shipping addresses for all orders come
                ' back from a single GetShippingAddresses call instead of one call per order.
                Dim lstOrderIDs As New List(Of Integer)
                For Each rwIN As DataRow In tOrders.Rows
                    lstOrderIDs.Add(rwIN("virtuemart_order_id"))
                Next


                Dim _OrderUserInfo As New vm_order_userinfo(JOOMLA_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}

                Dim aShippingInfo As Dictionary(Of Integer, GEAddress) = _OrderUserInfo.GetShippingAddresses(lstOrderIDs.ToArray)


                For Each rwIN As DataRow In tOrders.Rows
                    Dim GEVMiSale As New GEVMSale
                    ' A row that LoadDataRow rejects is skipped, so the result can hold fewer
                    ' sales than there were rows.
                    If GEVMiSale.LoadDataRow(rwIN) Then
                        With GEVMiSale
                            .internal_id = rwIN("virtuemart_order_id")
                            ' The stored order number is kept only when its trimmed length is 8
                            ' and its last six characters are numeric. Otherwise a number is built
                            ' from the header and the last seven digits of the zero-padded id. For
                            ' example, header "WEB" and id 1234 give "000000001234", whose right
                            ' seven characters are "0001234", so the result is "WEB0001234".
                            If (rwIN("order_number").ToString.Trim.Length = 8 And IsNumeric(Right(rwIN("order_number"), 6))) Then
                                .document_number = rwIN("order_number")
                            Else
                                .document_number = oParams.Header & Right("00000000" & .internal_id, 7)
                            End If

                            .customer_entity = New GECustomerEntity
                            ' primary_user_id is used only when the query returned that column at
                            ' an index above zero and its value is positive. Val turns an empty or
                            ' null value into 0, so those cases fall back to virtuemart_user_id.
                            If tOrders.Columns.IndexOf("primary_user_id") > 0 Then
                                If Val(rwIN("primary_user_id").ToString) > 0 Then
                                    .customer_entity.internal_id = rwIN("primary_user_id")
                                Else
                                    .customer_entity.internal_id = rwIN("virtuemart_user_id")
                                End If
                            Else
                                .customer_entity.internal_id = rwIN("virtuemart_user_id")
                            End If

                            ' The entity number follows the same header plus seven-digit padding
                            ' as the generated document number.
                            .customer_entity.entity_number = oParams.Header & Right("00000000" & .customer_entity.internal_id, 7)
                            ' LoadDataRow runs first, so the explicit assignments below override
                            ' anything it set from columns with matching names.
                            .customer_entity.LoadDataRow(rwIN)
                            .customer_entity.company_name = rwIN("company").ToString
                            .customer_entity.first_name = rwIN("first_name").ToString
                            .customer_entity.last_name = rwIN("last_name").ToString
                            .customer_entity.phone1 = rwIN("phone_1").ToString
                            .customer_entity.phone2 = rwIN("phone_2").ToString
                            .customer_entity.customer_email = rwIN("email").ToString
                            If rwIN("customer_note").ToString.Length > 0 Then
                                .sale_comment = rwIN("customer_note").ToString
                            End If
                            ' These columns come from the billing-address (BT) user-info join in
                            ' getQuery. The state and country names are read through the
                            ' order_state and order_country aliases.
                            .customer_entity.billing_address = New GEAddress With {
                                .address_line_1 = rwIN("address_1").ToString,
                                .address_line_2 = rwIN("address_2").ToString,
                                .city_name = rwIN("city").ToString,
                                .post_code = rwIN("zip").ToString,
                                .state_name = rwIN("order_state").ToString,
                                .country_name = rwIN("order_country").ToString
                                }
                            ' Any exception here, for example when the column is absent from the
                            ' result, is swallowed, and building_name is left unset.
                            Try
                                If IsNothing(rwIN("building_name")) = False AndAlso IsDBNull(rwIN("building_name")) = False Then
                                    .customer_entity.billing_address.building_name = rwIN("building_name")
                                End If
                            Catch ex As Exception

                            End Try
                            If tOrders.Columns.IndexOf("customer_po_number") > 0 AndAlso rwIN("customer_po_number").ToString.Length > 0 Then
                                .cust_po_number = rwIN("customer_po_number").ToString
                            End If


                            .shipping_address = New GEAddress
                            ' When no shipping address was returned for this order, an empty
                            ' GEAddress stays in place instead of Nothing.
                            If aShippingInfo.ContainsKey(.internal_id) Then .shipping_address = aShippingInfo(.internal_id)

                            .shipping_method_name = rwIN("shipment_name").ToString
                            .shipping_method_id = rwIN("virtuemart_shipmentmethod_id").ToString
                            .shipping_method_external_id = rwIN("shipment_method_external_id").ToString
                            ' The value is converted with the invariant culture so the decimal
                            ' separator is '.', which is what Val parses. A null value becomes an
                            ' empty string and so 0. For example, a total of 121.00 with a tax
                            ' amount of 21.00 gives an exclusive total of 100.
                            .sale_inclusive_total = Val(Convert.ToString(rwIN("order_total"), System.Globalization.CultureInfo.InvariantCulture))
                            .sale_exclusive_total = .sale_inclusive_total - Val(Convert.ToString(rwIN("order_billTaxAmount"), System.Globalization.CultureInfo.InvariantCulture))


                            ' This runs one items query per order.
                            .item_list = getSalelines(GEVMiSale.internal_id)
                            .sale_inclusive_total_lines = Val(rwIN("order_subtotal"))
                            .freight_exclusive_amount = Val(Convert.ToString(rwIN("order_shipment"), System.Globalization.CultureInfo.InvariantCulture))
                            .freight_tax_amount = Val(Convert.ToString(rwIN("order_shipment_tax"), System.Globalization.CultureInfo.InvariantCulture))
                            ' For example, a shipment of 10 with shipment tax of 2 gives an
                            ' inclusive freight amount of 12.
                            .freight_inclusive_amount = .freight_exclusive_amount + .freight_tax_amount

                            ' The payment plugin lookup is tried only for a positive method id. If
                            ' it returns Nothing, the payment is built from the method name and
                            ' external id carried on the joined order row.
                            If Val(rwIN("virtuemart_paymentmethod_id").ToString) > 0 Then
                                .payment = getPaymentInfo(Val(rwIN("virtuemart_paymentmethod_id").ToString), .internal_id)
                                If IsNothing(.payment) Then
                                    .payment = New GEPayment
                                    With .payment
                                        .payment_method_internal_id = Val(rwIN("virtuemart_paymentmethod_id").ToString)
                                        .payment_method_name = rwIN("payment_name").ToString
                                        .payment_method_external_id = Val(rwIN("payment_method_external_id").ToString)
                                    End With
                                End If
                            End If
                            ' Whichever path was taken above, any field still Nothing is filled
                            ' from the row here, so the sale always leaves with a payment object.
                            If IsNothing(.payment) Then .payment = New GEPayment
                            If IsNothing(.payment.payment_method_internal_id) Then .payment.payment_method_internal_id = Val(rwIN("virtuemart_paymentmethod_id").ToString)
                            If IsNothing(.payment.payment_method_name) Then .payment.payment_method_name = rwIN("payment_name").ToString
                            If IsNothing(.payment.payment_method_external_id) Then .payment.payment_method_external_id = Val(rwIN("payment_method_external_id").ToString)

                            ' A coupon object is attached even when the order has no coupon code,
                            ' so consumers never see Nothing here.
                            .Coupon = New GESaleCoupon
                            If rwIN("coupon_code").ToString.Length > 0 Then .Coupon.Code = rwIN("coupon_code").ToString.Trim
                            If Not IsNothing(rwIN("coupon_discount")) Then .Coupon.DiscountAmount = Val(rwIN("coupon_discount"))
                            ' The rebate is the cached per-code amount multiplied by the quantity
                            ' from getCouponOrderQty. For example, a rebate of 5 on an order
                            ' quantity of 3 gives 15.
                            If _coupon_codes.ContainsKey(rwIN("coupon_code").ToString.Trim) Then
                                Dim _lineCount As Integer = _Coupons.getCouponOrderQty(rwIN("virtuemart_order_id"))
                                .Coupon.RebateAmount = _coupon_codes(rwIN("coupon_code").ToString.Trim) * _lineCount
                            End If

                        End With
                        lstSales.Add(GEVMiSale)
                    End If
                Next
                Return lstSales
            Catch ex As Exception
                ' Any exception discards the partly built list. It is logged only when a logger
                ' was passed in, and the method then returns Nothing.
                If Not IsNothing(_LogErrors) Then
                    _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Crash, "Unhandled Error loading orders", ex.Message)
                End If
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Builds the sale lines for one order from the order-items table. Returns an empty list
        ''' when the query yields no table and Nothing on an exception.
        ''' </summary>
        Function getSalelines(iOrderID As Integer) As List(Of GESaleItem)
            Try
                Dim lstOut As New List(Of GESaleItem)
                Dim tItems As DataTable = GetDataTable("SELECT * FROM " & JOOMLA_TABLE_HEADER & "virtuemart_order_items WHERE virtuemart_order_id = " & iOrderID & ";")
                If IsNothing(tItems) = False Then
                    For Each rwItem In tItems.Rows
                        Dim GESaleItem As New GESaleItem
                        With GESaleItem
                            .item_name = rwItem("order_item_name").ToString
                            .sku = rwItem("order_item_sku").ToString
                            .quantity = Val(rwItem("product_quantity"))
                            .tax_exclusive_price = Val(rwItem("product_priceWithoutTax"))
                            .tax_inclusive_price = Val(rwItem("product_basePriceWithTax"))
                            ' The exclusive total is computed from price times quantity, but the
                            ' inclusive total is the stored subtotal, so tax_amount below is the
                            ' difference between the two. For example, a price of 10 with quantity
                            ' 2 gives 20, and a stored subtotal of 24 gives a tax amount of 4.
                            .tax_exclusive_total = .tax_exclusive_price * .quantity
                            .tax_inclusive_total = Val(rwItem("product_subtotal_with_tax"))
                            .tax_exclusive_standard_price = Val(rwItem("product_item_price"))
                            ' The standard inclusive price scales the standard exclusive price by
                            ' the line's inclusive-to-exclusive ratio, and the check prevents
                            ' dividing by zero. For example, item price 15, price without tax 10
                            ' and base price with tax 12 give 15 × 1.2 = 18.
                            If .tax_exclusive_price > 0 Then
                                .tax_inclusive_standard_price = (.tax_exclusive_standard_price * (.tax_inclusive_price / .tax_exclusive_price))
                            End If
                            .tax_amount = .tax_inclusive_total - .tax_exclusive_total

                        End With
                        lstOut.Add(GESaleItem)
                    Next
                End If
                Return lstOut
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns True without writing anything when the id cannot be resolved to a positive
        ''' value. Otherwise the result is the outcome of storing the order and then the history
        ''' row.
        ''' </summary>
        Function setStatus(WebSale As GEVMSale, ByRef _LogErrors As clsErrorLogging, oParams As GESaleParams) As Boolean
            Try
                Setstatus = True
                ' A non-numeric internal id is resolved by looking up the sale's external_id in
                ' the external_id column.
                If IsNumeric(WebSale.internal_id) = False Then
                    WebSale.internal_id = GetIDByField(WebSale.external_id, "external_id")
                End If

                If Val(WebSale.internal_id) > 0 Then
                    ' A fresh instance is set with only the id, external id and status, so the
                    ' values passed to Store come from this sale and not from this object's own
                    ' properties.
                    Dim OrderSQL As New vm_order(JOOMLA_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase, .virtuemart_order_id = WebSale.internal_id, .external_id = WebSale.external_id, .order_status = WebSale.sale_status}

                    Setstatus = OrderSQL.Store()
                    ' When the store fails, the connection's log entries are copied into the
                    ' caller's log so the reason reaches the caller.
                    If Not Setstatus AndAlso Not IsNothing(OrderSQL._ConnectedDatabase.LogErrors.LogEntries) Then
                        For Each logEntry As ErrorLogEntry In OrderSQL._ConnectedDatabase.LogErrors.LogEntries
                            modUnifiedMagento.clCommon.AddToArray(_LogErrors.LogEntries, logEntry)
                        Next
                    End If
                    Dim nNow As Date = Now
                    ' The history timestamps use GMT when the parameters ask for timezone
                    ' adjustment, and local time otherwise.
                    If oParams.AdjustTimezone Then nNow = ConvertToGMT(Now)

                    If Setstatus Then
                        ' A history row, with the customer not notified, is written only after the
                        ' status itself was stored.
                        Dim History As New vm_order_histories(JOOMLA_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase, .virtuemart_order_id = WebSale.internal_id, .order_status_code = WebSale.sale_status, .customer_notified = 0, .comments = "Status updated by Valralia", .published = 1, .created_on = nNow, .modified_on = nNow}
                        Setstatus = History.Store()
                    End If

                End If
            Catch ex As Exception
                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Crash, "Unhandled Error settings order status", "Sale: " & WebSale.internal_id)
                Return False
            End Try

        End Function

        ''' <summary>
        ''' The Ordering argument is always replaced, so results are sorted by the key. strCriteria
        ''' is inserted as-is and must carry its own WHERE keyword. MakeSafe affects only the main
        ''' table name.
        ''' </summary>
        Public Overrides Function getQuery(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As String
            Ordering = "ORDER BY Sale." & SafeName(_INDEX_FIELD)
            Dim fromtable As String = _INPUT_TABLE
            If MakeSafe Then fromtable = SafeName(_INPUT_TABLE)
            ' The user-info join is limited to address_type 'BT', so the name, address and contact
            ' columns come from the billing record. Shipment and payment names come from the en_gb
            ' tables, and their external ids are aliased so they do not clash with the order's own
            ' external_id.
            Return "SELECT Sale.*, UI.*, Ship.shipment_name, SM.external_id as shipment_method_external_id, UIS.state_name as order_state, UIC.country_name as order_country, PaymentMethod.payment_name, PM.external_id as payment_method_external_id " &
                   "FROM " & fromtable & " AS Sale " &
                   "LEFT JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_order_userinfos AS UI ON Sale.virtuemart_order_id = UI.virtuemart_order_id AND address_type = 'BT' " &
                   "LEFT JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_states AS UIS ON UI.virtuemart_state_id = UIS.virtuemart_state_id " &
                   "LEFT JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_countries AS UIC ON UI.virtuemart_country_id = UIC.virtuemart_country_id " &
                   "LEFT JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_shipmentmethods_en_gb AS Ship ON Sale.virtuemart_shipmentmethod_id = Ship.virtuemart_shipmentmethod_id " &
                   "LEFT JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_shipmentmethods AS SM ON Sale.virtuemart_shipmentmethod_id = SM.virtuemart_shipmentmethod_id " &
                   "LEFT JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_vendors AS Vendor ON Sale.virtuemart_vendor_id = Vendor.virtuemart_vendor_id " &
                   "LEFT JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_paymentmethods_en_gb AS PaymentMethod ON PaymentMethod.virtuemart_paymentmethod_id = Sale.virtuemart_paymentmethod_id " &
                   "LEFT JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_paymentmethods AS PM ON PM.virtuemart_paymentmethod_id = Sale.virtuemart_paymentmethod_id  " &
                   strCriteria & " " & Ordering & ";"
        End Function


        ''' <summary>
        ''' Returns orders that have no purchase entry yet, but only if no purchase batch exists for
        ''' the last day of the previous month. Otherwise it returns an empty recordset.
        ''' </summary>
        Public Overridable Function GetUnCommissionedOrders(oParams As GESaleParams) As ADODB.Recordset
            Dim sSQL As String

            Dim sOS As String = oParams.SaleStatus


            ' The comma-separated statuses are turned into a quoted SQL list, with backslashes and
            ' single quotes escaped. The trailing comma is passed to Chop.
            Dim lst() As String = sOS.Split(",")
            sOS = ""
            For Each os In lst
                sOS &= "'" & os.Replace("\", "\\").Replace("'", "''") & "',"
            Next
            sOS = modUnifiedMagento.clCommon.Chop(sOS)
            ' The date is the first day of the current month minus one day, which is the last day
            ' of the previous month.
            sSQL = "SELECT COUNT(*) AS ExistingCount FROM " & JOOMLA_TABLE_HEADER & "is_purchase WHERE purchasedate = '" & DateAdd(DateInterval.Day, -1, Date.Parse(Now.Year & "-" & Now.Month & "-01")).ToString("yyyy-MM-dd") & "';"
            If GetRecordset(sSQL, "").Fields("ExistingCount").Value = 0 Then
                ' Only orders created before the first of the current month are selected, so the
                ' current month's orders are left for a later run.
                sSQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " WHERE " & SafeName(_INDEX_FIELD) & " NOT IN (SELECT DISTINCT OrderID FROM " & JOOMLA_TABLE_HEADER & "vm_order_purchase ) AND order_status IN (" & sOS & ") AND created_on < '" & Now.Year & "-" & Now.Month & "-01';"
            Else
                ' The condition 1 <> 1 never matches, so the caller gets a recordset with the
                ' table's columns but no rows.
                sSQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " WHERE 1 <> 1;"
            End If


            Return GetRecordset(sSQL, "")
        End Function

        Public Overridable Function UpdateOrderStatus(iOrderID As Integer, sStatus As String) As Boolean
            Try
                ' A null status becomes an empty string, and quotes and backslashes are escaped
                ' before the value is embedded in the SQL.
                Dim sSafeStatus As String = If(sStatus, "").Replace("\", "\\").Replace("'", "''")
                Dim sSQL As String = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET order_status = '" & sSafeStatus & "' WHERE " & SafeName(_INDEX_FIELD) & " = " & iOrderID & ";"
                ' The item rows are updated only if the order row update succeeded. If it fails,
                ' the function falls through and returns False.
                If ExecuteSQL(sSQL) Then
                    sSQL = "UPDATE " & JOOMLA_TABLE_HEADER & "virtuemart_order_items SET order_status = '" & sSafeStatus & "' WHERE virtuemart_order_id = " & iOrderID & ";"
                    Return ExecuteSQL(sSQL)
                End If
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Maps a payment method id to its payment_element value, which names the plugin table
        ''' queried in LoadPaymentInfo.
        ''' </summary>
        Private _PaymentMethodInfo As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)
        Public Overridable Function getPaymentInfo(iPaymentMethodID As Integer, iOrderID As Integer) As GEPayment
            Try

                ' An id that is not in the cache triggers a full reload of all methods, so an id
                ' that does not exist causes a reload on every call.
                If _PaymentMethodInfo.ContainsKey(iPaymentMethodID) = False Then
                    If LoadPaymentMethodInfo() = False Then Return Nothing
                End If

                Return LoadPaymentInfo(iPaymentMethodID, iOrderID)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Function LoadPaymentMethodInfo() As Boolean
            Try
                ' The cache is replaced before the query runs, so a failed load leaves it empty. A
                ' duplicate id would throw and make this return False.
                _PaymentMethodInfo = New Dictionary(Of Integer, String)
                Dim sSQL As String = "SELECT virtuemart_paymentmethod_id, payment_element FROM " & JOOMLA_TABLE_HEADER & "virtuemart_paymentmethods ORDER BY virtuemart_paymentmethod_id;"

                Dim tMethods As DataTable = GetDataTable(sSQL)
                If IsNothing(tMethods) Then Return False

                For Each rwIn As DataRow In tMethods.Rows
                    _PaymentMethodInfo.Add(rwIn("virtuemart_paymentmethod_id"), rwIn("payment_element"))
                Next

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function LoadPaymentInfo(iPaymentMethodID As Integer, iVirtuemartOrderID As Integer) As GEPayment
            Try
                If _PaymentMethodInfo.ContainsKey(iPaymentMethodID) = False Then Return Nothing

                ' The plugin table name is built from the method's payment_element, so each
                ' payment plugin's own table is read for this order.
                Dim sSQL As String = "SELECT * FROM " & JOOMLA_TABLE_HEADER & "virtuemart_payment_plg_" & _PaymentMethodInfo(iPaymentMethodID) & "  WHERE virtuemart_order_id = " & iVirtuemartOrderID & ";"

                Dim tPayment As DataTable = getGenericDataTable(sSQL)
                If IsNothing(tPayment) Then Return Nothing

                ' Zero rows or more than one row both yield Nothing, which makes getItems fall
                ' back to the payment data on the order row.
                If tPayment.Rows.Count <> 1 Then Return Nothing
                Dim rwDefault As DataRow = tPayment.Rows(0)
                Dim _Payment As New GEPayment With {.payment_method_internal_id = iPaymentMethodID}
                ' charge_id and payment_currency are read only when the plugin table has those
                ' columns, since plugin tables differ in their layout.
                If tPayment.Columns.Contains("charge_id") Then _Payment.external_id = rwDefault("charge_id")
                If tPayment.Columns.Contains("payment_currency") Then _Payment.currency_code = rwDefault("payment_currency")
                Return _Payment
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Function setExternalID(iOrderID As Integer, iExternalId As Integer) As Boolean
            Try
                ' The external id is written only when both ids are positive. Any other input
                ' returns False without touching the database.
                If iOrderID > 0 And iExternalId > 0 Then
                    Dim sSQL As String = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET external_id = " & iExternalId & " WHERE " & SafeName(_INDEX_FIELD) & " = " & iOrderID & ";"
                    Return ExecuteSQL(sSQL)
                End If
                Return False
            Catch ex As Exception
                Return False
            End Try

        End Function

        Public Function CorrectOrderNumber(iOrderID As Integer, oParams As GESaleParams) As String
            Try
                ' For example, header "WEB" and order id 42 give "WEB0000042". This matches the
                ' number that getItems builds for orders whose stored number it rejects.
                Dim sNewNumber As String = oParams.Header & Right("0000000" & iOrderID, 7)

                ' Unlike the other updates here, the table and key names are not passed through
                ' SafeName. On failure or an exception the method returns an empty string.
                Dim sSQL As String = "UPDATE " & _OUTPUT_TABLE & " SET order_number = '" & sNewNumber & "' WHERE " & _INDEX_FIELD & " = " & iOrderID & ";"
                If ExecuteSQL(sSQL) Then
                    Return sNewNumber
                Else
                    Return ""
                End If
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Function getOrderHistory(Optional iOrderID As Integer = 0) As DataTable
            Try
                ' A zero id falls back to this instance's own virtuemart_order_id. The rows are
                ' returned in ascending history-id order.
                If iOrderID = 0 Then iOrderID = virtuemart_order_id
                Dim sSQL As String = "SELECT * FROM " & JOOMLA_TABLE_HEADER & "virtuemart_order_histories AS oh WHERE oh.virtuemart_order_id = " & iOrderID & " ORDER BY virtuemart_order_history_id;"
                Return GetDataTable(sSQL)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Overridable Function GetVendorCountry(Optional VendorID As Integer = 0) As String
            Dim sLimit As String = ""
            ' A positive id filters on virtuemart_userinfo_id. Without one, the first user-info
            ' row by id supplies the country.
            If VendorID > 0 Then
                sLimit = " WHERE virtuemart_userinfo_id = " & VendorID
            End If
            Dim sSQL As String = "SELECT country_3_code FROM " & JOOMLA_TABLE_HEADER & "virtuemart_countries AS C JOIN " & JOOMLA_TABLE_HEADER & "virtuemart_userinfos AS U ON C.virtuemart_country_id = U.virtuemart_country_id " & sLimit & " ORDER BY virtuemart_userinfo_id LIMIT 0, 1;"
            Dim tDefault As DataTable = GetDataTable(sSQL)
            ' The query is limited to one row, so the first iteration returns that country's
            ' three-letter code in upper case. When there are no rows, the method returns an empty
            ' string.
            For Each rwIN As DataRow In tDefault.Rows
                Return rwIN("country_3_code").ToString.ToUpper
            Next
            Return ""
        End Function

    End Class

End Namespace
