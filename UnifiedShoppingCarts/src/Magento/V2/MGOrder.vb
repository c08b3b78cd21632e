' Sends orders to a Magento REST API under rest/V1/ and reads them back, with nested classes that
' mirror the order JSON. Each operation first calls MGConnection.createRequest with an endpoint
' path and HTTP method, then adds any JSON body to the shared MGConnection.Request, then runs it
' through MGConnection.Client, blocking on the result. A failed createRequest gives False or
' Nothing, and any other unsuccessful response becomes an exception that carries the response
' body. Json.NET maps JSON keys to the nested classes by property name, so those names must match
' the keys exactly.
Imports System.Windows.Forms
Imports RestSharp
Imports Newtonsoft.Json
Namespace Magento.V2
Public Class MGOrder
    Inherits MGObject

    ''' <summary>
    ''' Payload that Store serializes. The constructor fills it with an empty MGOrderObject, so
    ''' Store writes default values rather than null unless a caller replaces it.
    ''' </summary>
    Public order As MGOrderObject
    ''' <summary>
    ''' Filled only when GetRecords deserializes a search result into an MGOrder, where the result's
    ''' top-level "items" array maps here.
    ''' </summary>
    Public items() As MGOrderObject

    Public Class OrderToAdd
        Public customer As MGOrderObject
    End Class

    ''' <summary>
    ''' Wrapper so the body serializes as {"statusHistory": {...}}, the shape that UpdateStatus
    ''' posts to the comments endpoint.
    ''' </summary>
    Public Class StatusToUpdate
        Public statusHistory As MGstatusHistoryObject
    End Class

    Public Sub New()
        order = New MGOrderObject
    End Sub
    ''' <summary>
    ''' Returns False only when createRequest fails and True on a successful response. Every other
    ''' outcome throws, so callers must handle both a False result and an exception.
    ''' </summary>
    Public Overrides Function Store() As Boolean
        ' This must run first, because the body and the execute below both act on the request
        ' object that this call prepares.
        If (Not MGConnection.createRequest("orders/", Method.POST, "rest/V1/")) Then
            Return False
        End If

        ' order is posted under the "entity" wrapper key.
        Dim json = JsonConvert.SerializeObject(New With {.entity = order}, Formatting.Indented)


        ' The body is added to the shared request that createRequest has just built. Adding it
        ' before that call would put it on a stale request.
        MGConnection.Request.AddStringBody(json, DataFormat.Json)

        ' .Result blocks the calling thread until the HTTP call finishes. Transport failures are
        ' reported in response.ErrorException, which the throw below passes on as the inner
        ' exception.
        Dim response = MGConnection.Client.ExecuteAsync(MGConnection.Request).Result
        If (response.IsSuccessful) Then
            Return True
        End If
        ' The response body is added to the message so that Magento's error text reaches the
        ' caller.
        Throw New Exception("Can't store Order in Magento" + vbCrLf + response.Content, response.ErrorException)
    End Function


    ''' <summary>
    ''' Posts a status-history entry for one order. For iOrderID 42 the endpoint is
    ''' orders/42/comments/.
    ''' </summary>
    Public Overridable Function UpdateStatus(iOrderID As Integer, sStatusID As String) As Boolean
        ' The whole body is wrapped here, so the exception thrown for an unsuccessful response is
        ' wrapped again by the Catch. Its message then holds the heading twice, and its inner
        ' exception is the first wrapper.
        Try
            If (Not MGConnection.createRequest("orders/" + iOrderID.ToString + "/comments/", Method.POST, "rest/V1/")) Then
                Return False
            End If

            Dim status As New StatusToUpdate
            status.statusHistory = New MGstatusHistoryObject
            ' Application.ProductName comes from System.Windows.Forms, which is the reason for
            ' that import. It names the running application in the comment text.
            status.statusHistory.comment = "Order has been transferred by " + Application.ProductName
            status.statusHistory.status = sStatusID
            ' Both flags are 0, so the customer gets no notification and the entry stays hidden on
            ' the storefront.
            status.statusHistory.is_customer_notified = 0
            status.statusHistory.is_visible_on_front = 0
            ' parent_id repeats the order id from the URL, so the body and the path point to the
            ' same order.
            status.statusHistory.parent_id = iOrderID
            ' Serialized without indentation. Properties left unset, such as created_at,
            ' entity_id, entity_name and extension_attributes, are written as JSON null under
            ' Json.NET's default null handling.
            Dim sJson As String = JsonConvert.SerializeObject(status)
            MGConnection.Request.AddStringBody(sJson, DataFormat.Json)


            Dim response = MGConnection.Client.ExecuteAsync(MGConnection.Request).Result
            If (response.IsSuccessful) Then
                Return True
            End If
            Throw New Exception("Can't update order status in Magento" + vbCrLf + response.Content, response.ErrorException)
        Catch ex As Exception
            Throw New Exception("Can't update order status in Magento" + vbCrLf + ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' sCriteria is appended right after "orders/", so it must carry its own leading "?". The
    ''' default yields "orders/?searchCriteria", and a caller might pass
    ''' "?searchCriteria[pageSize]=10". Returns Nothing only when createRequest fails.
    ''' </summary>
    Public Overrides Function GetRecords(Optional ByVal sCriteria As String = "?searchCriteria") As Object()

        Try
            If (Not MGConnection.createRequest("orders/" + sCriteria, Method.GET, "rest/V1/")) Then
                Return Nothing
            End If

            ' A failed call throws with its body and cause. Otherwise the body goes straight to the
            ' deserializer, and a parse failure is wrapped by the Catch below.
            Dim response = MGConnection.Client.ExecuteAsync(MGConnection.Request).Result
            ' A non-success is thrown here, and the Catch below wraps it again, so the heading
            ' appears twice in the final message.
            If (Not response.IsSuccessful) Then
                Throw New Exception("Can't load orders from Magento" & vbCrLf & response.Content, response.ErrorException)
            End If
            Dim t = response.Content.ToString()
            ' The body is read as an MGOrder, so the search result's "items" array fills the items
            ' field. Json.NET ignores other top-level keys that match no field by default.
            Dim o = JsonConvert.DeserializeObject(Of MGOrder)(response.Content)
            ' Gives Nothing when the response had no "items" key. If the body is the JSON literal
            ' null, o is Nothing, and the NullReferenceException that follows is wrapped by the
            ' Catch.
            Return o.items
        Catch ex As Exception
            Throw New Exception("Can't load orders from Magento" & vbCrLf & ex.Message, ex)
        End Try


    End Function

    Public Overrides Function RemoveRecords() As Boolean
        Throw New NotImplementedException
    End Function
    ''' <summary>
    ''' Property names are the exact JSON keys of a Magento order. Amounts use a mix of Single and
    ''' Double. A Single keeps about seven significant digits, so 123456.78 is held as 123456.78125.
    ''' </summary>
    Public Class MGOrderObject
        Public Property base_currency_code As String
        Public Property base_discount_amount As Double
        Public Property base_discount_invoiced As Double
        Public Property base_grand_total As Double
        Public Property base_discount_tax_compensation_amount As Double
        Public Property base_discount_tax_compensation_invoiced As Double
        Public Property base_shipping_amount As Double
        Public Property base_shipping_discount_amount As Double
        Public Property base_shipping_discount_tax_compensation_amnt As Double
        Public Property base_shipping_incl_tax As Double
        Public Property base_shipping_invoiced As Double
        Public Property base_shipping_tax_amount As Double
        Public Property base_subtotal As Single
        Public Property base_subtotal_incl_tax As Single
        Public Property base_subtotal_invoiced As Single
        Public Property base_tax_amount As Single
        Public Property base_tax_invoiced As Single
        Public Property base_total_due As Double
        Public Property base_total_invoiced As Single
        Public Property base_total_invoiced_cost As Double
        Public Property base_total_paid As Single
        Public Property base_to_global_rate As Double
        Public Property base_to_order_rate As Double
        Public Property billing_address_id As Integer
        Public Property created_at As String
        Public Property customer_email As String
        Public Property customer_firstname As String
        Public Property customer_gender As Integer
        Public Property customer_group_id As Integer
        Public Property customer_id As Integer
        Public Property customer_is_guest As Integer
        Public Property customer_lastname As String
        Public Property customer_note_notify As Integer
        Public Property discount_amount As Double
        Public Property discount_invoiced As Double
        Public Property email_sent As Integer
        Public Property entity_id As Integer
        Public Property global_currency_code As String
        Public Property grand_total As Single
        Public Property discount_tax_compensation_amount As Double
        Public Property discount_tax_compensation_invoiced As Double
        Public Property increment_id As String
        Public Property is_virtual As Integer
        Public Property order_currency_code As String
        Public Property protect_code As String
        Public Property quote_id As Integer
        Public Property shipping_amount As Double
        Public Property shipping_description As String
        Public Property shipping_discount_amount As Double
        Public Property shipping_discount_tax_compensation_amount As Double
        Public Property shipping_incl_tax As Double
        Public Property shipping_invoiced As Double
        Public Property shipping_tax_amount As Double
        Public Property state As String
        Public Property status As String
        Public Property store_currency_code As String
        Public Property store_id As Integer
        Public Property store_name As String
        Public Property store_to_base_rate As Double
        Public Property store_to_order_rate As Double
        Public Property subtotal As Single
        Public Property subtotal_incl_tax As Single
        Public Property subtotal_invoiced As Single
        Public Property tax_amount As Single
        Public Property tax_invoiced As Single
        Public Property total_due As Double
        Public Property total_invoiced As Double
        Public Property total_item_count As Integer
        Public Property total_paid As Single
        Public Property total_qty_ordered As Integer
        Public Property updated_at As String
        Public Property weight As Single
        ''' <summary>
        ''' Lines use Item1, while shipping assignments use Item. The two classes differ only in
        ''' free_shipping, which is Integer here and Double in Item.
        ''' </summary>
        Public Property items As Item1()
        Public Property billing_address As Billing_Address
        Public Property payment As Payment
        ''' <summary>
        ''' Typed as Object, so Json.NET fills each entry with a JSON token object rather than an
        ''' MGstatusHistoryObject.
        ''' </summary>
        Public Property status_histories() As [Object]
        ''' <summary>
        ''' Holds the nested extension data: shipping assignments, payment info, and the taxes per
        ''' order and per item.
        ''' </summary>
        Public Property extension_attributes As Extension_Attributes
    End Class

    ''' <summary>
    ''' Same fields as Address but without region and region_code. street holds one string per
    ''' address line.
    ''' </summary>
    Public Class Billing_Address
        Public Property address_type As String
        Public Property city As String
        Public Property country_id As String
        Public Property company As String
        Public Property customer_address_id As Integer
        Public Property email As String
        Public Property entity_id As Integer
        Public Property firstname As String
        Public Property lastname As String
        Public Property parent_id As Integer
        Public Property postcode As String
        Public Property street As String()
        Public Property telephone As String
    End Class

    ''' <summary>
    ''' account_status and cc_last4 are typed as Object, so they accept whatever JSON token arrives,
    ''' null included.
    ''' </summary>
    Public Class Payment
        Public Property account_status As Object
        ''' <summary>
        ''' Each element is one string. A JSON value of any other shape here would fail
        ''' deserialization, and GetRecords would then wrap that failure.
        ''' </summary>
        Public Property additional_information As String()
        Public Property amount_ordered As Single
        Public Property amount_paid As Single
        Public Property base_amount_ordered As Single
        Public Property base_amount_paid As Single
        Public Property base_shipping_amount As Double
        Public Property base_shipping_captured As Double
        Public Property cc_exp_year As String
        Public Property cc_last4 As Object
        Public Property cc_ss_start_month As String
        Public Property cc_ss_start_year As String
        Public Property entity_id As Integer
        Public Property method As String
        Public Property parent_id As Integer
        Public Property shipping_amount As Double
        Public Property shipping_captured As Double
    End Class

    ''' <summary>
    ''' Grouping for the order's extension_attributes key. converting_from_quote is a plain Boolean,
    ''' so it reads as False when the key is absent.
    ''' </summary>
    Public Class Extension_Attributes
        Public Property shipping_assignments As Shipping_Assignments()
        Public Property payment_additional_info As Payment_Additional_Info()
        Public Property applied_taxes As Applied_Taxes()
        Public Property item_applied_taxes As Item_Applied_Taxes()
        Public Property converting_from_quote As Boolean
    End Class

    ''' <summary>
    ''' Pairs one shipping block with the lines that block covers. Its items use Item, not Item1.
    ''' </summary>
    Public Class Shipping_Assignments
        Public Property shipping As Shipping
        Public Property items As Item()
    End Class

    ''' <summary>
    ''' method is the shipping method code as a string, and total holds the shipping amounts for
    ''' this assignment.
    ''' </summary>
    Public Class Shipping
        Public Property address As Address
        Public Property method As String
        Public Property total As Total
    End Class

    ''' <summary>
    ''' Shipping address. Unlike Billing_Address it includes region and region_code.
    ''' </summary>
    Public Class Address
        Public Property address_type As String
        Public Property city As String
        Public Property company As String
        Public Property country_id As String
        Public Property customer_address_id As Integer
        Public Property email As String
        Public Property entity_id As Integer
        Public Property firstname As String
        Public Property lastname As String
        Public Property parent_id As Integer
        Public Property postcode As String
        Public Property region As String
        Public Property region_code As String
        Public Property street As String()
        Public Property telephone As String
    End Class

    ''' <summary>
    ''' Shipping amounts in base and order currency, named to match the base_shipping_* and
    ''' shipping_* keys on MGOrderObject, including the shortened _amnt key.
    ''' </summary>
    Public Class Total
        Public Property base_shipping_amount As Double
        Public Property base_shipping_discount_amount As Double
        Public Property base_shipping_discount_tax_compensation_amnt As Double
        Public Property base_shipping_incl_tax As Double
        Public Property base_shipping_invoiced As Double
        Public Property base_shipping_tax_amount As Double
        Public Property shipping_amount As Double
        Public Property shipping_discount_amount As Double
        Public Property shipping_discount_tax_compensation_amount As Double
        Public Property shipping_incl_tax As Double
        Public Property shipping_invoiced As Double
        Public Property shipping_tax_amount As Double
    End Class

    ''' <summary>
    ''' Order line used inside shipping assignments. free_shipping is a Double here, so a fractional
    ''' JSON value still parses.
    ''' </summary>
    Public Class Item
        Public Property amount_refunded As Double
        Public Property base_amount_refunded As Double
        Public Property base_discount_amount As Double
        Public Property base_discount_invoiced As Double
        Public Property base_discount_tax_compensation_amount As Double
        Public Property base_discount_tax_compensation_invoiced As Double
        Public Property base_original_price As Double
        Public Property base_price As Single
        Public Property base_price_incl_tax As Single
        Public Property base_row_invoiced As Single
        Public Property base_row_total As Single
        Public Property base_row_total_incl_tax As Single
        Public Property base_tax_amount As Single
        Public Property base_tax_invoiced As Single
        Public Property created_at As String
        Public Property discount_amount As Double
        Public Property discount_invoiced As Double
        Public Property discount_percent As Double
        ''' <summary>
        ''' Double here, while Item1 types the same key as Integer. A value such as 1.5 would fit
        ''' this class but not Item1.
        ''' </summary>
        Public Property free_shipping As Double
        Public Property discount_tax_compensation_amount As Double
        Public Property discount_tax_compensation_invoiced As Double
        Public Property is_qty_decimal As Integer
        Public Property is_virtual As Integer
        Public Property item_id As Integer
        Public Property name As String
        Public Property no_discount As Integer
        Public Property order_id As Integer
        Public Property original_price As Double
        Public Property price As Single
        Public Property price_incl_tax As Single
        Public Property product_id As Integer
        Public Property product_type As String
        Public Property qty_canceled As Integer
        Public Property qty_invoiced As Integer
        Public Property qty_ordered As Integer
        Public Property qty_refunded As Integer
        Public Property qty_shipped As Integer
        Public Property quote_item_id As Integer
        Public Property row_invoiced As Single
        Public Property row_total As Single
        Public Property row_total_incl_tax As Single
        Public Property row_weight As Single
        Public Property sku As String
        Public Property store_id As Integer
        Public Property tax_amount As Single
        Public Property tax_invoiced As Single
        Public Property tax_percent As Single
        Public Property updated_at As String
        Public Property weee_tax_applied As String
        Public Property weight As Single
    End Class

    ''' <summary>
    ''' A key and value pair. The list as a whole carries the payment's extra details.
    ''' </summary>
    Public Class Payment_Additional_Info
        Public Property key As String
        Public Property value As String
    End Class

    ''' <summary>
    ''' Order-level tax entry. Applied_Taxes1 has the same fields and is used only for per-item
    ''' taxes.
    ''' </summary>
    Public Class Applied_Taxes
        Public Property code As String
        Public Property title As String
        Public Property percent As Single
        Public Property amount As Single
        Public Property base_amount As Single
    End Class

    ''' <summary>
    ''' type and item_id say which line or charge the nested applied_taxes entries belong to.
    ''' </summary>
    Public Class Item_Applied_Taxes
        Public Property type As String
        Public Property item_id As Integer
        Public Property applied_taxes As Applied_Taxes1()
    End Class

    Public Class Applied_Taxes1
        Public Property code As String
        Public Property title As String
        Public Property percent As Single
        Public Property amount As Single
        Public Property base_amount As Single
    End Class

    ''' <summary>
    ''' Order line used by MGOrderObject.items. It matches Item field for field except
    ''' free_shipping.
    ''' </summary>
    Public Class Item1
        Public Property amount_refunded As Double
        Public Property base_amount_refunded As Double
        Public Property base_discount_amount As Double
        Public Property base_discount_invoiced As Double
        Public Property base_discount_tax_compensation_amount As Double
        Public Property base_discount_tax_compensation_invoiced As Double
        Public Property base_original_price As Double
        Public Property base_price As Single
        Public Property base_price_incl_tax As Single
        Public Property base_row_invoiced As Single
        Public Property base_row_total As Single
        Public Property base_row_total_incl_tax As Single
        Public Property base_tax_amount As Single
        Public Property base_tax_invoiced As Single
        Public Property created_at As String
        Public Property discount_amount As Double
        Public Property discount_invoiced As Double
        Public Property discount_percent As Double
        ''' <summary>
        ''' Integer, so a JSON value with a fractional part would fail to parse here, although Item
        ''' accepts it.
        ''' </summary>
        Public Property free_shipping As Integer
        Public Property discount_tax_compensation_amount As Double
        Public Property discount_tax_compensation_invoiced As Double
        Public Property is_qty_decimal As Integer
        Public Property is_virtual As Integer
        Public Property item_id As Integer
        Public Property name As String
        Public Property no_discount As Integer
        Public Property order_id As Integer
        Public Property original_price As Double
        Public Property price As Single
        Public Property price_incl_tax As Single
        Public Property product_id As Integer
        Public Property product_type As String
        Public Property qty_canceled As Integer
        Public Property qty_invoiced As Integer
        Public Property qty_ordered As Integer
        Public Property qty_refunded As Integer
        Public Property qty_shipped As Integer
        Public Property quote_item_id As Integer
        Public Property row_invoiced As Single
        Public Property row_total As Single
        Public Property row_total_incl_tax As Single
        Public Property row_weight As Single
        Public Property sku As String
        Public Property store_id As Integer
        Public Property tax_amount As Single
        Public Property tax_invoiced As Single
        Public Property tax_percent As Single
        Public Property updated_at As String
        Public Property weee_tax_applied As String
        Public Property weight As Single
    End Class


    ''' <summary>
    ''' History entry posted by UpdateStatus. entity_id is nullable, so a new entry serializes it as
    ''' null rather than 0.
    ''' </summary>
    Public Class MGstatusHistoryObject
        Public Property comment As String
        Public Property created_at As String
        Public Property entity_id As System.Nullable(Of Integer)
        Public Property entity_name As String
        Public Property is_customer_notified As Integer
        Public Property is_visible_on_front As Integer
        Public Property parent_id As Integer
        Public Property status As String
        ''' <summary>
        ''' UpdateStatus leaves this unset, so it is written as null.
        ''' </summary>
        Public Property extension_attributes As Extensionattributes
    End Class
    ''' <summary>
    ''' Has no properties, so an instance serializes as an empty JSON object.
    ''' </summary>
    Public Class Extensionattributes
    End Class
End Class
End Namespace
