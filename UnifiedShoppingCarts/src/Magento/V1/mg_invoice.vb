' Wraps the Magento V1 XML-RPC invoice calls and turns invoiced Magento orders into GESale
' records. Each shared method builds a new proxy from the IInvoice interface, points it at the
' given API URL with LoginCredentials, and sends the generic "call" method with one of the
' resource path constants and the caller's args. getItems is the main path: it lists orders by
' status, lists the invoices for those order ids, and for each order with an invoice loads the
' customer, billing address and full order to fill a GESale. getValueFromVat and LoadSurcharge are
' helpers called from getItems, and getItems reads its endpoint and session from MGConnection, so
' that must be set first.
Imports UnifiedShoppingCarts.Magento.V1.mg_order
Imports RalleBex
Imports System.Web
Imports CookComputing.XmlRpc
Imports RalleBex.Tables.GenericEntites

Namespace Magento.V1
    ''' <summary>
    ''' XML-RPC.NET treats every mapped member of this class as required, so a response struct that
    ''' lacks one of these members makes deserialization fail rather than leaving the property
    ''' empty.
    ''' </summary>
    <XmlRpcMissingMapping(MappingAction.Error)>
    Public Class mg_invoice
        Inherits mg_object

        ''' <summary>
        ''' Magento resource paths sent as the method argument of the generic "call" request; the
        ''' server picks the operation from this string, not from the XML-RPC method name.
        ''' </summary>
        Const _sales_order_invoice_list As String = "sales_order_invoice.list"
        Const _sales_order_invoice_info As String = "sales_order_invoice.info"
        Const _sales_order_invoice_addComment As String = "sales_order_invoice.addComment"
        Const _sales_order_invoice_hold As String = "sales_order_invoice.hold"
        Const _sales_order_invoice_unhold As String = "sales_order_invoice.unhold"
        Const _sales_order_invoice_cancel As String = "sales_order_invoice.cancel"

        ''' <summary>
        ''' Every member maps to the same XML-RPC method "call", so the operation is chosen only by
        ''' the method string argument; XmlRpcProxyGen builds the implementation at runtime, and
        ''' each return type tells the deserializer what shape to expect.
        ''' </summary>
        Public Interface IInvoice
            Inherits IXmlRpcProxy

            <XmlRpcMethod("call")>
            Function List(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As mg_invoice()

            <XmlRpcMethod("call")>
            Function Info(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As mg_invoice

            <XmlRpcMethod("call")>
            Function AddComment(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As Boolean

            <XmlRpcMethod("call")>
            Function Hold(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As Boolean

            <XmlRpcMethod("call")>
            Function Unhold(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As Boolean

            <XmlRpcMethod("call")>
            Function Cancel(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As Boolean


        End Interface
        #Region "Data Structures"
        ''' <summary>
        ''' All fields, amounts included, are kept as strings exactly as received; getItems converts
        ''' the ones it uses with CDbl or Val.
        ''' </summary>
        Public Property state As String
        Public Property status As String
        Public Property coupon_code As String
        Public Property protect_code As String
        Public Property shipping_description As String
        Public Property is_virtual As String
        Public Property store_id As String
        Public Property customer_id As String
        Public Property base_discount_amount As String
        Public Property base_discount_canceled As String
        Public Property base_discount_invoiced As String
        Public Property base_discount_refunded As String
        Public Property base_grand_total As String
        Public Property base_shipping_amount As String
        Public Property base_shipping_canceled As String
        Public Property base_shipping_invoiced As String
        Public Property base_shipping_refunded As String
        Public Property base_shipping_tax_amount As String
        Public Property base_shipping_tax_refunded As String
        Public Property base_subtotal As String
        Public Property base_subtotal_canceled As String
        Public Property base_subtotal_invoiced As String
        Public Property base_subtotal_refunded As String
        Public Property base_tax_amount As String
        Public Property base_tax_canceled As String
        Public Property base_tax_invoiced As String
        Public Property base_tax_refunded As String
        Public Property base_to_global_rate As String
        Public Property base_to_order_rate As String
        Public Property base_total_canceled As String
        Public Property base_total_invoiced As String
        Public Property base_total_invoiced_cost As String
        Public Property base_total_offline_refunded As String
        Public Property base_total_online_refunded As String
        Public Property base_total_paid As String
        Public Property base_total_qty_ordered As String
        Public Property base_total_refunded As String
        Public Property discount_amount As String
        Public Property discount_canceled As String
        Public Property discount_invoiced As String
        Public Property discount_refunded As String
        Public Property grand_total As String
        Public Property shipping_amount As String
        Public Property shipping_canceled As String
        Public Property shipping_invoiced As String
        Public Property shipping_refunded As String
        Public Property shipping_tax_amount As String
        Public Property shipping_tax_refunded As String
        Public Property store_to_base_rate As String
        Public Property store_to_order_rate As String
        Public Property subtotal As String
        Public Property subtotal_canceled As String
        Public Property subtotal_invoiced As String
        Public Property subtotal_refunded As String
        Public Property tax_amount As String
        Public Property tax_canceled As String
        Public Property tax_invoiced As String
        Public Property tax_refunded As String
        Public Property total_canceled As String
        Public Property total_invoiced As String
        Public Property total_offline_refunded As String
        Public Property total_online_refunded As String
        Public Property total_paid As String
        Public Property total_qty_ordered As String
        Public Property total_refunded As String
        Public Property can_ship_partially As String
        Public Property can_ship_partially_item As String
        Public Property customer_is_guest As String
        Public Property customer_note_notify As String
        Public Property billing_address_id As String
        Public Property customer_group_id As String
        Public Property edit_increment As String
        Public Property email_sent As String
        Public Property forced_do_shipment_with_invoice As String
        Public Property gift_message_id As String
        Public Property payment_authorization_expiration As String
        Public Property paypal_ipn_customer_notified As String
        Public Property quote_address_id As String
        Public Property quote_id As String
        Public Property shipping_address_id As String
        Public Property adjustment_negative As String
        Public Property adjustment_positive As String
        Public Property base_adjustment_negative As String
        Public Property base_adjustment_positive As String
        Public Property base_shipping_discount_amount As String
        Public Property base_subtotal_incl_tax As String
        Public Property base_total_due As String
        Public Property payment_authorization_amount As String
        Public Property shipping_discount_amount As String
        Public Property subtotal_incl_tax As String
        Public Property total_due As String
        Public Property weight As String
        Public Property customer_dob As String
        Public Property increment_id As String
        Public Property applied_rule_ids As String
        Public Property base_currency_code As String
        Public Property customer_email As String
        Public Property customer_firstname As String
        Public Property customer_lastname As String
        Public Property customer_middlename As String
        Public Property customer_prefix As String
        Public Property customer_suffix As String
        Public Property customer_taxvat As String
        Public Property discount_description As String
        Public Property ext_customer_id As String
        Public Property ext_order_id As String
        Public Property global_currency_code As String
        Public Property hold_before_state As String
        Public Property hold_before_status As String
        Public Property order_currency_code As String
        Public Property original_increment_id As String
        Public Property relation_child_id As String
        Public Property relation_child_real_id As String
        Public Property relation_parent_id As String
        Public Property relation_parent_real_id As String
        Public Property remote_ip As String
        Public Property shipping_method As String
        Public Property store_currency_code As String
        Public Property store_name As String
        Public Property x_forwarded_for As String
        Public Property customer_note As String
        Public Property created_at As String
        Public Property updated_at As String
        Public Property total_item_count As String
        Public Property customer_gender As String
        Public Property hidden_tax_amount As String
        Public Property base_hidden_tax_amount As String
        Public Property shipping_hidden_tax_amount As String
        Public Property base_shipping_hidden_tax_amount As String
        Public Property hidden_tax_invoiced As String
        Public Property base_hidden_tax_invoiced As String
        Public Property hidden_tax_refunded As String
        Public Property base_hidden_tax_refunded As String
        Public Property shipping_incl_tax As String
        Public Property base_shipping_incl_tax As String
        Public Property order_id As String
        Public Property shipping_address As String
        Public Property billing_address As String

        ''' <summary>
        ''' Backing field for items; the getter and setter only read and write it.
        ''' </summary>
        Private _items As mg_invoiceItems()
        Public Property items As mg_invoiceItems()
            Get
                Try
                    Return _items
                Catch ex As Exception
                    Return Nothing
                End Try
            End Get
            Set(value As mg_invoiceItems())
                Try
                    _items = value
                Catch ex As Exception
                    'Do nothing
                End Try
            End Set
        End Property

        Public Property payment As String()
        Public Property total_qty As String
        Public Property is_used_for_refund As String
        Public Property can_void_flag As String
        Public Property cybersource_token As String
        Public Property transaction_id As String
        Public Property invoice_id As String
        Public Property order_increment_id As String
        Public Property comments As Object()

#End Region
        ''' <summary>
        ''' Uses a new proxy per call with KeepAlive off, so the HTTP connection is not reused; any
        ''' fault or transport error propagates to the caller, which getItems relies on to end in
        ''' its outer catch.
        ''' </summary>
        Public Shared Function List(apiUrl As String, sessionId As String, args As Object()) As mg_invoice()
            Dim proxy As IInvoice = CType(XmlRpcProxyGen.Create(GetType(IInvoice)), IInvoice)
            proxy.Url = apiUrl
            proxy.Credentials = LoginCredentials
            proxy.KeepAlive = False

            Return proxy.List(sessionId, _sales_order_invoice_list, args)
        End Function
        ''' <summary>
        ''' Unlike List, every failure is caught here and turned into Nothing, so callers must test
        ''' the result before using it.
        ''' </summary>
        Public Shared Function Info(apiUrl As String, sessionId As String, args As Object()) As mg_invoice
            Dim Invoice As mg_invoice

            Try
                Dim proxy As IInvoice = CType(XmlRpcProxyGen.Create(GetType(IInvoice)), IInvoice)
                proxy.Url = apiUrl
                proxy.Credentials = LoginCredentials
                Dim requestHeaders As New Object
                proxy.KeepAlive = False

                ' The args normally hold the identifier of the invoice to fetch, passed through
                ' unchanged.
                Invoice = proxy.Info(sessionId, _sales_order_invoice_info, args)
            Catch ex As Exception
                Invoice = Nothing
            End Try
            Return Invoice

        End Function
        ''' <summary>
        ''' Exceptions propagate to the caller, and KeepAlive is left at the proxy default here, as
        ''' in Hold, Unhold and Cancel.
        ''' </summary>
        Public Shared Function AddComment(apiUrl As String, sessionId As String, args As Object()) As Boolean
            Dim proxy As IInvoice = CType(XmlRpcProxyGen.Create(GetType(IInvoice)), IInvoice)
            proxy.Url = apiUrl
            proxy.Credentials = LoginCredentials

            Return proxy.AddComment(sessionId, _sales_order_invoice_addComment, args)
        End Function
        ''' <summary>
        ''' Same request pattern as AddComment; the Boolean is whatever the server returns for the
        ''' hold operation.
        ''' </summary>
        Public Shared Function Hold(apiUrl As String, sessionId As String, args As Object()) As Boolean
            Dim proxy As IInvoice = CType(XmlRpcProxyGen.Create(GetType(IInvoice)), IInvoice)
            proxy.Url = apiUrl
            proxy.Credentials = LoginCredentials

            Return proxy.Hold(sessionId, _sales_order_invoice_hold, args)
        End Function
        ''' <summary>
        ''' Same request pattern as Hold, sending the unhold resource path.
        ''' </summary>
        Public Shared Function Unhold(apiUrl As String, sessionId As String, args As Object()) As Boolean
            Dim proxy As IInvoice = CType(XmlRpcProxyGen.Create(GetType(IInvoice)), IInvoice)
            proxy.Url = apiUrl
            proxy.Credentials = LoginCredentials

            Return proxy.Unhold(sessionId, _sales_order_invoice_unhold, args)
        End Function
        ''' <summary>
        ''' Same request pattern as Hold, sending the cancel resource path.
        ''' </summary>
        Public Shared Function Cancel(apiUrl As String, sessionId As String, args As Object()) As Boolean
            Dim proxy As IInvoice = CType(XmlRpcProxyGen.Create(GetType(IInvoice)), IInvoice)
            proxy.Url = apiUrl
            proxy.Credentials = LoginCredentials

            Return proxy.Cancel(sessionId, _sales_order_invoice_cancel, args)
        End Function
        ''' <summary>
        ''' Returns an empty list when no orders match or the order list fails, and Nothing when any
        ''' later step throws or a full order cannot be loaded, so callers must handle three
        ''' outcomes. Orders without an invoice produce no sale.
        ''' </summary>
        Public Function getItems(ByVal oParams As GESaleParams, ByRef _LogErrors As clsErrorLogging) As List(Of GESale)
            Try
                Dim sIDs As String = ""
                Dim allOrders() As mg_order = Nothing
                Dim parameters As New CookComputing.XmlRpc.XmlRpcStruct
                Dim whereStatus As New CookComputing.XmlRpc.XmlRpcStruct
                ' SaleStatus is a comma-separated list of order statuses, each trimmed, sent as an "in" filter.
                whereStatus.Add("in", oParams.SaleStatus.Split(",").Select(Function(s As String) s.Trim).ToArray)
                parameters.Add("status", whereStatus)
                Try
                    ' A failure here is only logged; allOrders stays Nothing and the next check
                    ' returns an empty list.
                    allOrders = mg_order.List(MGConnection.ApiURL, MGConnection.SessionID, {parameters})
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Failure_Processing, "Unable to load order list from Magento")
                End Try
                If IsNothing(allOrders) Then Return New List(Of GESale)
                Dim oOrder As New mg_order
                ' Guarantees sIDs will end up non-empty, which the Substring call below depends
                ' on.
                If allOrders.Length = 0 Then Return New List(Of GESale)
                For Each oOrder In allOrders
                    ' Builds a semicolon-terminated id string; orders 5 and 9 give "5;9;".
                    sIDs = sIDs & oOrder.order_id & ";"
                Next
                ' The same structs are reused for the invoice filter, so they are cleared first to
                ' keep the status filter out of the second query.
                whereStatus.Clear()
                parameters.Clear()
                ' Drops the trailing semicolon and splits, so "5;9;" becomes the array {"5","9"}
                ' for the "in" filter on order_id.
                whereStatus.Add("in", Split((sIDs.Substring(0, sIDs.Length - 1)), ";"))
                parameters.Add("order_id", whereStatus)
                ' Unlike the order list, a failure here is not caught locally and reaches the
                ' outer catch, making the whole call return Nothing.
                Dim AllInvoices() As mg_invoice = List(MGConnection.ApiURL, MGConnection.SessionID, {parameters})
                Dim oStore As New mg_store With {.MGConnection = Me.MGConnection}
                Dim col_QBSales As New List(Of GESale)
                For Each eachOrder As mg_order In allOrders
                    Dim oInvoice As mg_invoice = Nothing
                    Dim oCustomer As mg_customer = Nothing
                    Dim oAddress As mg_address = Nothing
                    ' Linear scan; only the first invoice whose order_id matches is used, and
                    ' later invoices for the same order are ignored.
                    For Each eachInvoice As mg_invoice In AllInvoices
                        If eachInvoice.order_id = eachOrder.order_id Then
                            oInvoice = eachInvoice
                            ' Guest orders without a customer_id leave oCustomer and oAddress as
                            ' Nothing; the fields filled from them are then skipped below.
                            If IsNothing(eachOrder.customer_id) Then Exit For
                            oCustomer = mg_customer.Info(MGConnection.ApiURL, MGConnection.SessionID, {eachOrder.customer_id})
                            If IsNothing(oCustomer) Then Exit For
                            ' The address is looked up by the customer's default billing address
                            ' id.
                            oAddress = mg_address.Info(MGConnection.ApiURL, MGConnection.SessionID, {oCustomer.default_billing})
                            Exit For
                        End If
                    Next

                    If Not IsNothing(oInvoice) Then
                        Dim oFullOrder As mg_order = Nothing
                        ' The full order is fetched by increment_id; its items, totals, payment
                        ' and history feed the sale below.
                        oFullOrder = mg_order.Info(MGConnection.ApiURL, MGConnection.SessionID, {eachOrder.increment_id})
                        If IsNothing(oFullOrder) Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unabled to load order", "Order ID:" & eachOrder.increment_id)
                            ' Returns Nothing for the whole call, discarding sales already built
                            ' for earlier orders.
                            Return Nothing
                        End If

                        Dim newSale As New GESale
                        With newSale
                            .internal_id = oInvoice.increment_id
                            ' Website defaults to "base" when the invoice has no store_id; the
                            ' prefix defaults to oParams.Header and is replaced by a non-blank
                            ' per-website prefix from oParams.WebsiteIDs.
                            Dim sWebsiteID As String = "base"
                            Dim sPrefix As String = oParams.Header
                            If Not IsNothing(oInvoice.store_id) Then sWebsiteID = oStore.getWebsiteID(oInvoice.store_id)
                            If oParams.WebsiteIDs.ContainsKey(sWebsiteID) AndAlso oParams.WebsiteIDs(sWebsiteID).Trim.Length > 0 Then sPrefix = oParams.WebsiteIDs(sWebsiteID).Trim
                            If oParams.InvoiceNumberSource = InvoiceNumberSources.AutoGenerated Then
                                .document_number = Nothing
                                Select Case oParams.OrderPONum
                                    Case OrderPONumberOptions.Order_ID
                                        .cust_po_number = sPrefix & Right("0000000" & oFullOrder.increment_id, 7)
                                    Case OrderPONumberOptions.Invoice_ID
                                        .cust_po_number = sPrefix & Right("0000000" & oInvoice.increment_id, 7)
                                    ' Any option other than Order_ID uses the invoice increment
                                    ' id, the same as Invoice_ID.
                                    Case Else
                                        .cust_po_number = sPrefix & Right("0000000" & oInvoice.increment_id, 7)
                                End Select
                            Else
                                Select Case oParams.OrderPONum
                                    Case OrderPONumberOptions.Order_ID
                                        .document_number = sPrefix & Right("0000000" & oFullOrder.increment_id, 7)
                                    Case OrderPONumberOptions.Invoice_ID
                                        .document_number = sPrefix & Right("0000000" & oInvoice.increment_id, 7)
                                    Case Else
                                        .document_number = sPrefix & Right("0000000" & oInvoice.increment_id, 7)
                                End Select
                            End If
                            ' Tagged values in the customer's taxvat override the customer id, job
                            ' id and PO number. oParams is changed in place, so the job id and PO
                            ' number carry over to later orders in this loop. When oCustomer is
                            ' Nothing the exception is swallowed and the earlier values stand.
                            If oParams.UseVAT Then
                                Try
                                    oFullOrder.customer_id = getValueFromVat(oCustomer.taxvat, VatValues.CustID, oFullOrder.customer_id)
                                    oParams.JobID = getValueFromVat(oCustomer.taxvat, VatValues.JobID, oParams.JobID)
                                    oParams.CustomerPONumber = getValueFromVat(oCustomer.taxvat, VatValues.PONumber, oParams.CustomerPONumber)
                                Catch ex2 As Exception
                                    'ignore any erorrs during Vat analysis
                                End Try
                            End If
                            .job_number = oParams.JobID
                            ' CInt throws on a non-numeric order_id, which sends the whole call to
                            ' the outer catch.
                            .linked_order_id = CInt(oInvoice.order_id)
                            .linked_order_internal_id = oFullOrder.increment_id
                            .sale_exclusive_total_lines = CDbl(oInvoice.subtotal)
                            .sale_inclusive_total_lines = CDbl(oInvoice.subtotal_incl_tax)

                            ' created_at is read as GMT and converted with ConvertToLocalTime
                            ' using oParams.
                            .sale_date = ConvertToLocalTime(CDate(oInvoice.created_at), oParams, "GMT")
                            .sale_status = oFullOrder.status
                            .customer_entity = New GECustomerEntity
                            With .customer_entity
                                If Not IsNothing(oFullOrder.customer_id) Then
                                    .internal_id = oFullOrder.customer_id
                                End If
                                If Not IsNothing(oFullOrder.customer_id) Then
                                    ' The entity number always uses oParams.Header, not the
                                    ' per-website prefix chosen above.
                                    .entity_number = oParams.Header & Right("0000000" & oFullOrder.customer_id, 7)
                                End If
                                If Not IsNothing(oAddress) Then
                                    .company_name = oAddress.company
                                End If
                                If Not IsNothing(oAddress) Then
                                    .first_name = oAddress.firstname
                                End If
                                If Not IsNothing(oAddress) Then
                                    .last_name = oAddress.lastname
                                End If
                                ' True when no company value was set, which includes the case
                                ' where no billing address was loaded.
                                .is_individual = IsNothing(.company_name)
                                .billing_address = New GEAddress
                                ' Address lines, city, postcode, country and phone come from the
                                ' full order's own fields, not from oAddress.
                                If Not IsNothing(oFullOrder.street) Then
                                    .billing_address.address_line_1 = oFullOrder.street
                                End If
                                If Not IsNothing(oFullOrder.city) Then
                                    .billing_address.city_name = oFullOrder.city
                                End If
                                If Not IsNothing(oFullOrder.postcode) Then
                                    .billing_address.post_code = oFullOrder.postcode
                                End If
                                If Not IsNothing(oFullOrder.country_id) Then
                                    .billing_address.country_code = oFullOrder.country_id
                                End If
                                If Not IsNothing(oFullOrder.telephone) Then
                                    .phone1 = oFullOrder.telephone
                                End If
                                If Not IsNothing(oCustomer) AndAlso Not IsNothing(oCustomer.email) Then
                                    .customer_email = oCustomer.email
                                End If
                            End With

                            newSale.shipping_address = New GEAddress
                            Dim oCust As New mg_customer
                            ' Replaces the empty GEAddress created just above with the one built
                            ' by LoadAddress from the order's shipping address.
                            newSale.shipping_address = mg_customer.LoadAddress(oFullOrder.shipping_address)

                            newSale.item_list = New List(Of GESaleItem)
                            For Each oItem As mg_orderItems In oFullOrder.items
                                ' Quantity is the invoiced quantity; prices use Val, so a missing
                                ' or non-numeric value becomes 0 instead of throwing as CDbl
                                ' would.
                                Dim newItem As New GESaleItem With {.sku = oItem.sku, .quantity = CInt(oItem.qty_invoiced), .tax_exclusive_price = Val(oItem.price), .tax_inclusive_price = Val(oItem.price_incl_tax),
                                .tax_exclusive_total = Val(oItem.row_total), .tax_inclusive_total = Val(oItem.row_total_incl_tax), .item_name = oItem.name, .item_description = oItem.description}
                                If Not IsNothing(oParams.JobID) Then newItem.job = oParams.JobID
                                newSale.item_list.Add(newItem)
                                ' Lets the UI process messages during long loops; LoadSurcharge
                                ' does the same.
                                Application.DoEvents()
                            Next
                            .freight_exclusive_amount = CDbl(oFullOrder.shipping_amount)
                            .freight_tax_amount = CDbl(oFullOrder.shipping_tax_amount)
                            ' The inclusive freight is summed from the order's values here; the
                            ' invoice-based tax assigned further down does not recompute it.
                            .freight_inclusive_amount = .freight_exclusive_amount + .freight_tax_amount

                            .sale_inclusive_total = CDbl(oInvoice.grand_total)
                            ' Exclusive total is the invoice grand total minus the order's
                            ' invoiced tax, e.g. 110 - 10 = 100.
                            .sale_exclusive_total = .sale_inclusive_total - CDbl(oFullOrder.tax_invoiced)

                            If Not IsNothing(oInvoice.shipping_tax_amount) Then .freight_tax_amount = CDbl(oInvoice.shipping_tax_amount)

                            ' Runs after the item lines exist because surcharge lines are appended
                            ' to item_list; its exceptions reach the outer catch and make the call
                            ' return Nothing.
                            If oParams.Surcharge Then LoadSurcharge(oParams, oFullOrder, newSale)

                            If Not IsNothing(oFullOrder.payment) Then
                                .payment = New GEPayment
                                .payment.payment_method_name = oFullOrder.payment.method
                                .payment.payment_amount = CDbl(oFullOrder.payment.amount_ordered)
                            End If
                            If Not IsNothing(oFullOrder.shipping_description) Then .shipping_method_name = oFullOrder.shipping_description
                            ' History comments are joined with no separator, in the order they are
                            ' returned.
                            If Not IsNothing(oFullOrder.status_history) Then
                                .sale_comment = ""
                                For Each oHistory As salesOrderStatusHistoryEntity In oFullOrder.status_history
                                    If Not IsNothing(oHistory.comment) Then .sale_comment += oHistory.comment
                                Next
                            End If
                        End With
                        col_QBSales.Add(newSale)
                    End If
                Next
                Return col_QBSales
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
        Public Enum VatValues
            JobID
            PONumber
            CustID
        End Enum
        ''' <summary>
        ''' Reads a tagged value from a comma-separated taxvat such as "C:123, J:J7, P:PO9", where
        ''' C, J and P mark customer id, job id and PO number. Blank or missing taxvat returns
        ''' sDefault; a taxvat with no matching tag returns an empty string, which callers then
        ''' store in place of the old value; any exception returns sDefault.
        ''' </summary>
        Protected Overridable Function getValueFromVat(sVat As String, VatValue As VatValues, sDefault As String) As Object
            Try
                If IsNothing(sVat) Then
                    Return sDefault
                ElseIf sVat.Trim = "" Then
                    Return sDefault
                End If
                Dim arrTaxvat() As String = sVat.Split(",")
                For Each sValue In arrTaxvat
                    ' Tags are matched case-insensitively on the first two characters after
                    ' trimming; a token shorter than two characters makes Substring throw, so the
                    ' whole lookup falls back to sDefault.
                    Select Case sValue.Trim.Substring(0, 2).ToUpper
                        Case "C:"
                            If VatValue = VatValues.CustID Then
                                ' Takes only the text between the first and second colon,
                                ' untrimmed, so "J:J7" gives "J7" and a value containing a colon
                                ' is cut short.
                                Return sValue.Split(":")(1)
                            End If
                        Case "J:"
                            If VatValue = VatValues.JobID Then
                                Return sValue.Split(":")(1)
                            End If
                        Case "P:"
                            If VatValue = VatValues.PONumber Then
                                Return sValue.Split(":")(1)
                            End If
                    End Select
                Next
                Return ""
            Catch ex As Exception
                Return sDefault
            End Try
        End Function
        ''' <summary>
        ''' Adds surcharge item lines to oNewSale when the order's base totals leave a positive
        ''' remainder. Returns True only when lines were added; otherwise it returns the default
        ''' False. Every failure is rethrown wrapped in a new exception.
        ''' </summary>
        Protected Function LoadSurcharge(ByVal oParams As GESaleParams, ByVal oFullOrder As mg_order, ByRef oNewSale As GESale) As Boolean
            'Check for Fooman Surcharge

            Try
                Dim sDesc As String = ""
                ' Errors reading either description are ignored; when both are set, the magekart
                ' description wins.
                Try
                    If Not IsNothing(oFullOrder.fooman_surcharge_description) Then sDesc = oFullOrder.fooman_surcharge_description
                    If Not IsNothing(oFullOrder.magekart_surcharge_description) Then sDesc = oFullOrder.magekart_surcharge_description
                Catch ex As Exception
                End Try
                Dim dblSurchargeExclusive, dblSurchargeInclusive As Double
                ' Exclusive surcharge is the part of the grand total not explained by subtotal,
                ' shipping and tax: 120 - (100 + 10 + 8) = 2. The inclusive figure subtracts the
                ' sale's tax instead of the order's base tax. Both are rounded to 3 decimals by
                ' FormatNumber.
                dblSurchargeExclusive = FormatNumber(Val(oFullOrder.base_grand_total) - (Val(oFullOrder.base_subtotal_invoiced) + Val(oFullOrder.base_shipping_amount) + Val(oFullOrder.base_tax_amount)), 3)
                dblSurchargeInclusive = FormatNumber(Val(oFullOrder.base_grand_total) - ((Val(oFullOrder.base_subtotal_invoiced) + Val(oFullOrder.base_shipping_amount)) + oNewSale.sale_tax), 3)
                ' A description like "Fee+Card" names one surcharge item per part; each trimmed
                ' part must be a key in oParams.SurchargeItems, or the method throws.
                Dim aFooman() As String = sDesc.Split("+")
                If dblSurchargeExclusive > 0 Then
                    For Each sPart As String In aFooman
                        If Not oParams.SurchargeItems.ContainsKey(sPart.Trim) Then Throw New Exception("Unable to find an Item with description [" & sPart.Trim & "] in the accounting system")
                        Dim gemag As GEItem = oParams.SurchargeItems.Item(sPart.Trim)
                        Dim geSale As New GESaleItem
                        geSale.sku = gemag.sku
                        geSale.quantity = 1
                        ' The part equal to the last element takes whatever remains, while earlier
                        ' parts are capped at the item's first listed price. With a surcharge of
                        ' 5, parts "Fee+Card" and a Fee price of 3, Fee gets 3 and Card gets the
                        ' remaining 2.
                        If sPart.Trim = aFooman(aFooman.GetUpperBound(0)) Then
                            geSale.tax_exclusive_price = dblSurchargeExclusive
                            geSale.tax_inclusive_price = dblSurchargeInclusive
                        Else
                            geSale.tax_exclusive_price = Math.Min(dblSurchargeExclusive, Val(gemag.pricing.Item(0).exPrice))
                            geSale.tax_inclusive_price = Math.Min(dblSurchargeInclusive, Val(gemag.pricing.Item(0).incPrice))
                        End If
                        geSale.tax_exclusive_total = geSale.tax_exclusive_price
                        geSale.tax_inclusive_total = geSale.tax_inclusive_price
                        oNewSale.item_list.Add(geSale)
                        ' Reduces the amounts left for the following parts by what this line took.
                        dblSurchargeExclusive -= Val(geSale.tax_exclusive_price)
                        dblSurchargeInclusive -= Val(geSale.tax_inclusive_price)
                        Application.DoEvents()
                    Next
                    Return True
                End If
            Catch ex As Exception
                ' Any error, including a missing surcharge item, is rethrown wrapped, so getItems
                ' returns Nothing for the whole batch.
                Throw New Exception("Unable to find an load Surcharge Item", ex)
            End Try
        End Function
    End Class
End Namespace
