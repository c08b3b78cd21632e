' Reads Zen Cart order rows into generic sale objects and writes accounting sales back as Zen Cart
' orders. getItems selects the orders that match the parameters' criteria. For each order it calls
' getSalelines for the orders_products rows, getTotals for the orders_total rows and
' getSalesComment for the orders_status_history rows, in that order. getTotals needs the item_list
' that getSalelines fills. SaveAccountingRecord goes the other way: it finds the order by its
' external_id, inserts a new order with its product lines or updates the status of an existing
' one, then appends a status-history row. setStatus stores only the id, external id and status of
' a known order.
Option Strict Off
Option Explicit On

Imports RalleBex
Imports RalleBex.Tables

Namespace ZenCart
Partial Public Class zc_order
    Inherits Tables.MYSQL_Table
    ''' <summary>
    ''' Explicit backing fields for the two id properties. SaveAccountingRecord writes _orders_id
    ''' directly on a second instance, then compares it with zero to decide whether the order is
    ''' new.
    ''' </summary>
    Private _orders_id As Double?
    Private _customers_id As Double?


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
    ''' <summary>
    ''' Auto-properties named after the order table's columns. getItems reads several of the same
    ''' names (delivery_*, shipping_method, order_total) straight from the data row rather than
    ''' through these properties.
    ''' </summary>
    Public Property customers_name As String

    Public Property customers_company As String

    Public Property customers_street_address As String

    Public Property customers_suburb As String

    Public Property customers_city As String

    Public Property customers_postcode As String

    Public Property customers_state As String

    Public Property customers_country As String

    Public Property customers_telephone As String

    Public Property customers_email_address As String

    Public Property customers_address_format_id As Integer?

    Public Property delivery_name As String

    Public Property delivery_company As String

    Public Property delivery_street_address As String

    Public Property delivery_suburb As String

    Public Property delivery_city As String

    Public Property delivery_postcode As String

    Public Property delivery_state As String

    Public Property delivery_country As String

    Public Property delivery_address_format_id As Integer?

    Public Property billing_name As String

    Public Property billing_company As String

    Public Property billing_street_address As String

    Public Property billing_suburb As String

    Public Property billing_city As String

    Public Property billing_postcode As String

    Public Property billing_state As String

    Public Property billing_country As String

    Public Property billing_address_format_id As Integer?

    ''' <summary>
    ''' SaveAccountingRecord sets shipping_method only on new orders and never sets payment_method
    ''' or the cc_* fields.
    ''' </summary>
    Public Property payment_method As String

    Public Property shipping_method As String

    Public Property cc_type As String

    Public Property cc_owner As String

    Public Property cc_number As String

    Public Property cc_expires As String

    ''' <summary>
    ''' SaveAccountingRecord fills last_modified and date_purchased from
    ''' clCommon.MYSQLDateTime(Now), so they hold the time of the sync.
    ''' </summary>
    Public Property last_modified As Date?

    Public Property date_purchased As Date?

    Public Property orders_status As Integer?

    Public Property orders_date_finished As Date?

    Public Property currency As String

    Public Property currency_value As String

    ''' <summary>
    ''' On insert, order_total takes the sale's inclusive total, and order_tax takes the inclusive
    ''' total minus the exclusive total.
    ''' </summary>
    Public Property order_total As Double?

    Public Property order_tax As Double?

    Public Property paypal_ipn_id As Integer?

    Public Property ip_address As String

    Public Property order_weight As Double?

    Public Property external_id As String

    ''' <summary>
    ''' The table name and key column come from the header prefix, e.g. header "zen_" gives table
    ''' "zen_orders" keyed on orders_id. orders_status is registered as the _IN_MYOB_FIELD_NAME.
    ''' </summary>
    Public Sub New(sTableHeader As String)
        MyBase.New(sTableHeader & "orders", "orders_id", sTableHeader & "orders", Nothing)
        Me._IN_MYOB_FIELD_NAME = "orders_status"
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

    ''' <summary>
    ''' Builds one sale per order row that LoadDataRow accepts; rows it rejects are skipped, as are
    ''' orders whose lines or totals cannot be read. Any exception returns Nothing rather than a
    ''' partial list.
    ''' </summary>
    Public Function getItems(oParams As GESaleParams, ByRef _LogErrors As clsErrorLogging) As List(Of Tables.GenericEntites.GESale)
        Try
            Dim lstItems As New List(Of Tables.GenericEntites.GESale)
            ' Criteria come entirely from the parameters object, so an empty result just returns
            ' an empty list.
            Dim rsSales As DataTable = Me.GetDataRecords(oParams.getSQLCriteria, "", True)
            For Each drSale As DataRow In rsSales.Rows
                Dim clSale As New GEZCSale
                ' A row that LoadDataRow rejects is skipped without being logged.
                If clSale.LoadDataRow(drSale) Then
                    With clSale
                        .customer_entity = New GenericEntites.GECustomerEntity
                        ' The customer is linked only by the raw customers_id value; no customer
                        ' table is read here.
                        .customer_entity.internal_id = drSale.Item("customers_id")
                        .shipping_address = New GenericEntites.GEAddress
                        With .shipping_address
                            .address_line_1 = drSale.Item("delivery_street_address")
                            .address_line_2 = drSale.Item("delivery_suburb")
                            .city_name = drSale.Item("delivery_city")
                            .post_code = drSale.Item("delivery_postcode")
                            .country_name = drSale.Item("delivery_country")
                        End With
                        .shipping_method_name = drSale.Item("shipping_method")
                        ' This value from the order row is a fallback: getTotals overwrites it
                        ' whenever an ot_total row exists.
                        .sale_inclusive_total = drSale.Item("order_total")
                        ' internal_id is converted implicitly to the Integer order id. If the
                        ' lines query throws, getSalelines returns Nothing, and the loop in
                        ' getTotals then fails, so the sale is dropped.
                        .item_list = getSalelines(clSale.internal_id)
                    End With
                    ' If the totals fail (including when the lines could not be loaded), the sale is
                    ' logged and left out of the list.
                    If getTotals(clSale) Then
                        lstItems.Add(clSale)
                        ' The comment is loaded after the sale is added, and its result is
                        ' ignored, so a comment failure never removes a sale.
                        getSalesComment(clSale)
                    Else
                        _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Error reading order totals", "Sale: " & clSale.internal_id)
                    End If
                End If
            Next
            Return lstItems
        Catch ex As Exception
            ' Callers must tell Nothing (failure) apart from an empty list (no matching orders).
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Turns each orders_products row into a sale line, deriving the tax figures from final_price,
    ''' quantity and the products_tax percentage. Example: quantity 2, final_price 10 and
    ''' products_tax 10 give an exclusive total of 20, tax of 2, an inclusive total of 22 and an
    ''' inclusive price of 11. Val maps non-numeric text to 0. Returns Nothing only when an
    ''' exception occurs.
    ''' </summary>
    Protected Function getSalelines(iOrderID As Integer) As List(Of Tables.GenericEntites.GESaleItem)
        Try
            Dim lstItems As New List(Of Tables.GenericEntites.GESaleItem)

            Dim rsLines As DataTable
            ' Ordering by orders_products_id keeps the lines in the order they were entered.
            rsLines = Me.GetDataTable("SELECT * FROM " & ZENCART_TABLE_HEADER & "orders_products" &
                                      " WHERE orders_id = " & iOrderID & " ORDER BY orders_products_id;")
            If Not IsNothing(rsLines) Then
                For Each drLine As DataRow In rsLines.Rows
                    Dim clSaleLine As New Tables.GenericEntites.GESaleItem
                    With clSaleLine
                        .item_name = drLine.Item("products_name")
                        .item_id = drLine.Item("products_id")
                        .sku = drLine.Item("products_model")
                        .quantity = Val(drLine.Item("products_quantity"))
                        .tax_exclusive_price = Val(drLine.Item("final_price"))
                        .tax_exclusive_total = .tax_exclusive_price * .quantity
                        .tax_amount = .tax_exclusive_total * (Val(drLine.Item("products_tax")) / 100)
                        .tax_inclusive_total = .tax_exclusive_total + .tax_amount
                        ' The inclusive unit price is taken back from the line total, so it stays
                        ' consistent with the tax computed on the whole line.
                        .tax_inclusive_price = .tax_inclusive_total / .quantity

                        ' products_price is the catalogue price, kept apart from the charged
                        ' final_price.
                        .tax_exclusive_standard_price = Val(drLine.Item("products_price"))
                        ' Scales the standard price by the same inclusive/exclusive ratio as the
                        ' charged price. Example: products_price 12 with ratio 11/10 gives 13.2. A
                        ' zero charged price skips this division, so the inclusive standard price
                        ' stays unset.
                        If .tax_exclusive_price > 0 Then
                            .tax_inclusive_standard_price = .tax_exclusive_standard_price * (.tax_inclusive_price / .tax_exclusive_price)
                        End If
                    End With
                    lstItems.Add(clSaleLine)
                Next
            End If

            Return lstItems
        Catch ex As Exception
        End Try

        ' Reached only when an exception was swallowed above.
        Return Nothing

    End Function

    ''' <summary>
    ''' Fills the sale's header and freight totals from the orders_total rows and the loaded lines.
    ''' Example: ot_shipping 5, ot_tax 2.5 and ot_total 27.5, with lines of 20 exclusive and 22
    ''' inclusive, give an exclusive total of 25, freight tax of 0.5 and inclusive freight of 5.5.
    ''' Returns False on any exception, including a Nothing item_list.
    ''' </summary>
    Protected Function getTotals(ByRef clSale As GEZCSale) As Boolean
        Try
            Dim dFreightTax As Double = 0
            Dim rsLines As DataTable
            rsLines = Me.GetDataTable("SELECT * FROM " & ZENCART_TABLE_HEADER & "orders_total" &
                                      " WHERE orders_id = " & Val(clSale.internal_id) & ";")
            With clSale
                If Not IsNothing(rsLines) Then
                    For Each drLine As DataRow In rsLines.Rows
                        ' Classes other than these four are ignored. If a class appears twice, the
                        ' later row wins, because each value is assigned rather than added.
                        Select Case drLine.Item("class").ToString
                            Case = "ot_subtotal"
                                .sale_exclusive_total_lines = Val(drLine.Item("value"))
                            Case = "ot_shipping"
                                .freight_exclusive_amount = Val(drLine.Item("value"))
                            Case = "ot_tax"
                                dFreightTax = Val(drLine.Item("value"))
                            Case = "ot_total"
                                .sale_inclusive_total = Val(drLine.Item("value"))
                        End Select
                    Next
                End If
                Dim dExStockTotal As Double = 0
                Dim dIncStockTotal As Double = 0
                ' Throws when getSalelines returned Nothing, which turns into a False result.
                For Each oSaleLine In clSale.item_list
                    dExStockTotal += oSaleLine.tax_exclusive_total
                    dIncStockTotal += oSaleLine.tax_inclusive_total
                Next
                ' Replaces the ot_subtotal value read above with the sum of the line totals.
                .sale_exclusive_total_lines = dExStockTotal
                .sale_inclusive_total_lines = dIncStockTotal
                ' All tax, both line and freight, comes off the order total.
                .sale_exclusive_total = .sale_inclusive_total - dFreightTax

                ' Freight tax is whatever order tax the lines do not explain: 2.5 - (22 - 20) =
                ' 0.5 in the example above.
                .freight_tax_amount = dFreightTax - (.sale_inclusive_total_lines - .sale_exclusive_total_lines)
                .freight_inclusive_amount = .freight_exclusive_amount + .freight_tax_amount
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Joins every status-history comment for the order with commas, in the order the query returns
    ''' them. Because the comma is added only once the string is non-empty, empty leading comments
    ''' add no separator. No rows gives an empty comment.
    ''' </summary>
    Protected Function getSalesComment(ByRef clSale As GEZCSale) As Boolean
        Try

            Dim rsLines As DataTable
            rsLines = Me.GetDataTable("SELECT * FROM " & ZENCART_TABLE_HEADER & "orders_status_history" &
                                      " WHERE orders_id = " & Val(clSale.internal_id) & ";")
            Dim sSaleComment As String = ""
            With clSale
                If Not IsNothing(rsLines) Then
                    For Each drLine As DataRow In rsLines.Rows
                        If sSaleComment = "" Then
                            sSaleComment &= drLine.Item("comments")
                        Else
                            sSaleComment &= ("," & drLine.Item("comments"))
                        End If
                    Next
                End If
                .sale_comment = sSaleComment
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes one accounting sale to Zen Cart. A new order gets its header fields and product
    ''' lines, and an existing order only gets its status. On success a status-history row is
    ''' appended. The result is False if any step fails, and every failure is logged with the sale's
    ''' document number.
    ''' </summary>
    Public Function SaveAccountingRecord(AccountingSale As Tables.GenericEntites.GESale, bNewRecord As Boolean, oParams As GESaleParams, ByRef _LogErrors As clsErrorLogging) As Boolean
        Try
            SaveAccountingRecord = True
            Dim dbSale As New zc_order(ZENCART_TABLE_HEADER) With {
                ._ConnectedDatabase = _ConnectedDatabase
                }
            Dim dbStockItem As New zc_product(ZENCART_TABLE_HEADER) With {
                ._ConnectedDatabase = _ConnectedDatabase
                }
            Dim dbStatus As New zc_order_status(ZENCART_TABLE_HEADER) With {
                ._ConnectedDatabase = _ConnectedDatabase
                }
            Dim dbOrderStat As New zc_order_status_history(ZENCART_TABLE_HEADER) With {
                ._ConnectedDatabase = _ConnectedDatabase
                }

            With dbSale
                ' The lookup goes through the external_id column, using the accounting sale's
                ' internal_id. That same id is then stored as the order's external_id, so later
                ' syncs find this order again.
                ._orders_id = .getInternalID(AccountingSale.internal_id, "external_id")
                ._external_id = AccountingSale.internal_id
                ' The status id is looked up by matching the sale's status text against the status
                ' table's name column.
                .orders_status = dbStatus.GetIDByField(AccountingSale.sale_status, "name")
                ' Whether the order is new is decided here from the lookup, whatever value the
                ' caller passed in. A non-positive id means no existing order.
                bNewRecord = (._orders_id <= 0)
                ' Only new orders receive customer, address, shipping and total fields. An
                ' existing order gets just its status, external_id and last_modified on the store
                ' below.
                If bNewRecord Then
                    .date_purchased = clCommon.MYSQLDateTime(Now)
                    If Not IsNothing(AccountingSale.customer_entity) Then
                        .customers_name = Trim(AccountingSale.customer_entity.first_name & " " & AccountingSale.customer_entity.last_name)
                        ' A customer that already carries an external_id is used directly.
                        ' Otherwise the Zen Cart customer id is looked up by the customer's
                        ' internal_id.
                        If Not IsNothing(AccountingSale.customer_entity.external_id) Then
                            .customers_id = AccountingSale.customer_entity.external_id
                        Else
                            Dim dbCustomer As New zc_customer(ZENCART_TABLE_HEADER) With {
                                ._ConnectedDatabase = _ConnectedDatabase
                                }
                            .customers_id = dbCustomer.getInternalID(AccountingSale.customer_entity.internal_id, "external_id")
                        End If
                        If Not IsNothing(AccountingSale.customer_entity.customer_email) Then
                            .customers_email_address = AccountingSale.customer_entity.customer_email
                        ElseIf Not IsNothing(AccountingSale.customer_entity.customer_email) Then
                            .customers_email_address = AccountingSale.customer_entity.customer_email
                        End If
                        If Not IsNothing(AccountingSale.customer_entity.company_name) Then
                            .billing_company = AccountingSale.customer_entity.company_name
                        End If
                        If Not IsNothing(AccountingSale.customer_entity.billing_address) Then
                            With AccountingSale.customer_entity.billing_address
                                If Not IsNothing(.address_line_1) Then dbSale.billing_street_address = .address_line_1
                                If Not IsNothing(.address_line_2) Then dbSale.billing_suburb = .address_line_2
                                If Not IsNothing(.city_name) Then dbSale.billing_city = .city_name
                                If Not IsNothing(.post_code) Then dbSale.billing_postcode = .post_code
                                If Not IsNothing(.state_name) Then dbSale.billing_state = .state_name
                                If Not IsNothing(.country_name) Then dbSale.billing_country = .country_name
                            End With
                        End If
                        If Not IsNothing(AccountingSale.customer_entity.shipping_addresses) Then
                            ' Only the first shipping address is used. An empty list throws here
                            ' and ends in the general error handler.
                            With AccountingSale.customer_entity.shipping_addresses(0)
                                If Not IsNothing(.address_line_1) Then dbSale.delivery_street_address = .address_line_1
                                If Not IsNothing(.address_line_2) Then dbSale.delivery_suburb = .address_line_2
                                If Not IsNothing(.city_name) Then dbSale.delivery_city = .city_name
                                If Not IsNothing(.post_code) Then dbSale.delivery_postcode = .post_code
                                If Not IsNothing(.state_name) Then dbSale.delivery_state = .state_name
                                If Not IsNothing(.country_name) Then dbSale.delivery_country = .country_name
                            End With
                        End If

                        If Not IsNothing(AccountingSale.shipping_method_name) Then
                            .shipping_method = AccountingSale.shipping_method_name
                        End If
                        If Not IsNothing(AccountingSale.sale_inclusive_total) Then
                            .order_total = AccountingSale.sale_inclusive_total
                        End If
                        ' Example: an inclusive total of 110 and an exclusive total of 100 give an
                        ' order_tax of 10.
                        If Not IsNothing(AccountingSale.sale_inclusive_total) And Not IsNothing(AccountingSale.sale_exclusive_total) Then
                            .order_tax = AccountingSale.sale_inclusive_total - AccountingSale.sale_exclusive_total
                        End If
                    End If
                End If
                .last_modified = clCommon.MYSQLDateTime(Now)
            End With

            SaveAccountingRecord = dbSale.Store(False, "", False)

            ' Lines are written only for a newly inserted order, so updating an existing order
            ' never duplicates its lines.
            If SaveAccountingRecord And bNewRecord Then
                For Each AccountingSaleLine In AccountingSale.item_list
                    Dim dbSaleLine As New zc_order_product(ZENCART_TABLE_HEADER) With {
                        ._ConnectedDatabase = _ConnectedDatabase
                        }
                    With dbSaleLine
                        With AccountingSaleLine
                            ' Each line is linked through dbSale.orders_id as it stands after the
                            ' order was stored.
                            dbSaleLine.orders_id = dbSale.orders_id
                            If Not IsNothing(.sku) Then
                                ' products_id comes from a record lookup on the SKU, so a SKU with
                                ' no match in the product table leaves the link to whatever
                                ' GetRecordID returns.
                                dbSaleLine.products_id = dbStockItem.GetRecordID(AccountingSaleLine.sku)
                            End If
                            If Not IsNothing(.quantity) Then dbSaleLine.products_quantity = .quantity
                            If Not IsNothing(.sku) Then dbSaleLine.products_model = .sku
                            ' The same exclusive price fills both products_price and final_price,
                            ' so the catalogue and charged prices match on orders written here.
                            If Not IsNothing(.tax_exclusive_price) Then dbSaleLine.products_price = .tax_exclusive_price
                            If Not IsNothing(.tax_exclusive_price) Then dbSaleLine.final_price = .tax_exclusive_price
                            ' This turns the tax amount back into the percentage that getSalelines
                            ' expects. Example: tax 2 on an exclusive total of 20 gives 10. A zero
                            ' exclusive total leaves products_tax unset.
                            If Not IsNothing(.tax_amount) AndAlso .tax_exclusive_total > 0 Then dbSaleLine.products_tax = .tax_amount / .tax_exclusive_total * 100

                        End With
                        ' The first failing line stops the loop, so lines after it are not
                        ' attempted.
                        If Not .Store(False, "", False) Then
                            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Err_Module, "Error adding line to order", "Sale: " & AccountingSale.document_number & ", Sku: " & AccountingSaleLine.sku)
                            SaveAccountingRecord = False
                            Exit For
                        End If
                    End With
                Next
                If Not SaveAccountingRecord Then
                    ' On a line failure the order stored above is passed to Remove, and no history
                    ' row is written.
                    dbSale.Remove()
                End If
            ElseIf bNewRecord Then
                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Err_Module, "Error adding order", "Sale: " & AccountingSale.document_number)
            Else
                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Err_Module, "Error updating order", "Sale: " & AccountingSale.document_number)
            End If

            'Now to deal with the order status history
            If SaveAccountingRecord Then
                With dbOrderStat
                    .orders_id = dbSale.orders_id
                    .orders_status_id = dbSale.orders_status
                    .customer_notified = 0
                    If bNewRecord Then
                        .comments = "Order added by Valralia"
                    Else
                        .comments = "Status updated by Valralia"
                    End If
                    .date_added = Now
                    ' A history failure makes the result False but leaves the stored order and
                    ' lines in place.
                    If Not .Store(True, "", False) Then
                        _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Err_Module, "Error adding order status to order", "Sale: " & AccountingSale.document_number)
                        SaveAccountingRecord = False
                    End If
                End With
            End If

        Catch ex As Exception
            ' Any exception, for example from an empty shipping address list, is logged here and
            ' reported as False.
            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Err_Module, "Unhandled Error saving order", "Sale: " & AccountingSale.document_number)
            SaveAccountingRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Writes only the order id, external id and status onto a fresh instance and stores it. Unlike
    ''' SaveAccountingRecord, it adds no status-history row.
    ''' </summary>
    Public Function setStatus(WebSale As GEZCSale, ByRef _LogErrors As clsErrorLogging) As Boolean
        Try
            Dim dbSale As New zc_order(ZENCART_TABLE_HEADER) With {
                ._ConnectedDatabase = _ConnectedDatabase
                }
            dbSale.orders_id = WebSale.internal_id
            dbSale.external_id = WebSale.external_id
            dbSale.orders_status = WebSale.sale_status_id
            Return dbSale.Store(False, "", False)
        Catch ex As Exception
            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Err_Module, "Unhandled Error settings order status", "Sale: " & WebSale.internal_id)
            Return False
        End Try
    End Function

End Class
End Namespace
