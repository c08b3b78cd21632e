' Reads and writes Magento invoices through the V1 REST endpoint, using the shared MGConnection to
' build a request with createRequest and then run it on Client. Each call blocks on the async
' result. MGConnection.Request is shared state, so every method calls createRequest right before
' it executes. Store posts the invoice held in customer. The two read methods deserialize the JSON
' reply into MGInvoice itself, and the reply's "items" array lands in the items field.
Imports RestSharp
Imports Newtonsoft.Json

Namespace Magento.V2
    ''' <summary>
    ''' Serves both as the invoice to send and as the deserialization target for search replies:
    ''' customer carries outgoing data, and items receives the "items" array of a search result.
    ''' </summary>
    Public Class MGInvoice
        Inherits MGObject

        Public Class InvoiceToAdd
            Public customer As MGInvoiceObject
        End Class

#Region "Properties"

        ''' <summary>
        ''' Created up front so Store can serialize it even when callers set only a few properties;
        ''' unset numbers go out as 0 and unset strings as null.
        ''' </summary>
        Public customer As New MGInvoiceObject()
        ''' <summary>
        ''' Filled only by deserialization; it stays Nothing when the reply has no "items" key.
        ''' </summary>
        Public items As MGInvoiceObject()

        ''' <summary>
        ''' Property names match Magento's JSON keys, so Json.NET maps them by name in both
        ''' directions without attributes.
        ''' </summary>
        Public Class MGInvoiceObject
            Public Property base_currency_code As String
            Public Property base_discount_amount As Double
            Public Property base_grand_total As Double
            Public Property base_discount_tax_compensation_amount As Double
            Public Property base_shipping_amount As Double
            Public Property base_shipping_discount_tax_compensation_amnt As Double
            Public Property base_shipping_incl_tax As Double
            Public Property base_shipping_tax_amount As Double
            Public Property base_subtotal As Single
            Public Property base_subtotal_incl_tax As Single
            Public Property base_tax_amount As Single
            Public Property base_to_global_rate As Double
            Public Property base_to_order_rate As Double
            Public Property billing_address_id As Integer
            Public Property can_void_flag As Integer
            Public Property created_at As String
            Public Property discount_amount As Double
            Public Property entity_id As Integer
            Public Property global_currency_code As String
            Public Property grand_total As Single
            Public Property discount_tax_compensation_amount As Double
            Public Property increment_id As String
            Public Property order_currency_code As String
            ''' <summary>
            ''' Nullable fields serialize as null rather than 0 when they are never set.
            ''' </summary>
            Public Property order_id As Integer?
            Public Property shipping_address_id As Integer?
            Public Property shipping_amount As Double?
            Public Property shipping_discount_tax_compensation_amount As Double?
            Public Property shipping_incl_tax As Double?
            Public Property shipping_tax_amount As Double?
            Public Property state As String
            Public Property store_currency_code As String
            Public Property store_id As Integer
            Public Property store_to_base_rate As Double
            Public Property store_to_order_rate As Double
            Public Property subtotal As Single
            Public Property subtotal_incl_tax As Double
            Public Property tax_amount As Double
            Public Property total_qty As Integer
            Public Property updated_at As String
            ''' <summary>
            ''' Nested invoice lines, mapped from the "items" array inside each invoice object.
            ''' </summary>
            Public Property items As Item()
            Public Property comments As Object()
        End Class

        Public Class Item
            Public Property base_discount_tax_compensation_amount As Double
            Public Property base_price As Single
            Public Property base_price_incl_tax As Single
            Public Property base_row_total As Single
            Public Property base_row_total_incl_tax As Single
            Public Property base_tax_amount As Single
            Public Property entity_id As Integer
            Public Property discount_tax_compensation_amount As Double
            Public Property name As String
            Public Property parent_id As Integer
            Public Property price As Single
            Public Property price_incl_tax As Single
            Public Property product_id As Integer
            Public Property row_total As Single
            Public Property row_total_incl_tax As Single
            Public Property sku As String
            Public Property tax_amount As Single
            Public Property order_item_id As Integer
            Public Property qty As Integer
        End Class
#End Region

        ''' <summary>
        ''' Returns False only when createRequest fails, True on a 2xx status, and throws otherwise
        ''' with the response body and any transport exception attached.
        ''' </summary>
        Public Overrides Function Store() As Boolean
            If Not MGConnection.createRequest("invoices/", Method.Post, "rest/V1/") Then Return False
            ' The invoice fields are serialized wrapped under the "entity" key of the body.
            Dim body As New System.Collections.Generic.Dictionary(Of String, MGInvoiceObject) From {{"entity", Me.customer}}
            MGConnection.Request.AddStringBody(JsonConvert.SerializeObject(body, Formatting.Indented), DataFormat.Json)
            ' Blocking on Result makes Store synchronous; a faulted task surfaces here as an
            ' AggregateException.
            Dim response As RestResponse = MGConnection.Client.ExecuteAsync(MGConnection.Request).Result
            If response.IsSuccessful Then
                Return True
            Else
                Throw New Exception("Can't store Invoice in Magento" & vbCrLf & response.Content, response.ErrorException)
            End If
        End Function

        ''' <summary>
        ''' sCriteria is appended to "invoices/", and the default "?searchCriteria" asks for every
        ''' invoice. A non-success status throws "&lt;code&gt; &lt;body&gt;", for example "401 ...",
        ''' and the catch below wraps it again with the "Can't load invoices" prefix.
        ''' </summary>
        Public Overrides Function GetRecords(Optional sCriteria As String = "?searchCriteria") As Object()
            Try
                If Not MGConnection.createRequest("invoices/" & sCriteria, Method.Get, "rest/V1/") Then Return Nothing
                Dim response As RestResponse = MGConnection.Client.ExecuteAsync(MGConnection.Request).Result
                If Not response.IsSuccessful Then Throw New Exception(CInt(response.StatusCode).ToString & " " & response.Content, response.ErrorException)
                Dim s As String = response.Content.ToString
                ' Only the items field of the deserialized object is used; the customer field
                ' keeps its default.
                Dim inv As MGInvoice = JsonConvert.DeserializeObject(Of MGInvoice)(response.Content)
                Return inv.items
            Catch ex As Exception
                Throw New Exception("Can't load invoices from Magento" & vbCrLf & ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' Filters on order_id equal to sOrderID, which goes into the query string as given. For
        ''' "42" the filter value becomes value=42. The method returns the first matching invoice.
        ''' The status is not checked, so an error body that has no "items" leads to "No matching
        ''' invoice found". That exception is caught and rewrapped like any other with the order id
        ''' in the message.
        ''' </summary>
        Public Overridable Function getInvoiceForOrder(ByVal sOrderID As String) As Object
            Try
                Dim sCriteria As String = "invoices/?searchCriteria[filter_groups][0][filters][0][field]=order_id&searchCriteria[filter_groups][0][filters][0][value]=" & sOrderID & "&searchCriteria[filter_groups][0][filters][0][condition_type]=eq"
                If Not MGConnection.createRequest(sCriteria, Method.Get, "rest/V1/") Then Return Nothing
                Dim response As RestResponse = MGConnection.Client.ExecuteAsync(MGConnection.Request).Result
                Dim s As String = response.Content.ToString
                Dim i As MGInvoice = JsonConvert.DeserializeObject(Of MGInvoice)(response.Content)
                If Not IsNothing(i.items) AndAlso i.items.Count > 0 Then
                    Return i.items(0)
                End If
                Throw New Exception("No matching invoice found")
            Catch ex As Exception
                Throw New Exception("Unhandled Error, can't load invoice for order [" & sOrderID & "] from Magento" & vbCrLf & ex.Message, ex)
            End Try
        End Function

        Public Overrides Function RemoveRecords() As Boolean
            Throw New NotImplementedException
        End Function
    End Class
End Namespace
