Imports CookComputing.XmlRpc
Imports RalleBex.Tables.GenericEntites

Namespace Magento.V1

''' <summary>
''' A sales order (sales_order.list and sales_order.info). Members the server leaves out stay
''' Nothing.
''' </summary>
<XmlRpcMissingMapping(MappingAction.Ignore)>
Public Class mg_order
    Inherits mg_object

    ''' <summary>
    ''' All three methods go through the single "call" entry point. The Magento method name is
    ''' passed as the second argument.
    ''' </summary>
    Public Interface IOrder
        Inherits IXmlRpcProxy

        <XmlRpcMethod("call")>
        Function List(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As mg_order()

        <XmlRpcMethod("call")>
        Function Info(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As mg_order

        <XmlRpcMethod("call")>
        Function AddComment(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As Boolean
    End Interface

    ''' <summary>
    ''' Amounts and IDs are kept as the strings the server sends. Any parsing is left to the caller.
    ''' </summary>
    Public order_id As String
    Public increment_id As String
    Public customer_id As String
    Public status As String
    Public street As String
    Public city As String
    Public postcode As String
    Public country_id As String
    Public telephone As String
    Public shipping_description As String
    Public shipping_amount As String
    Public shipping_tax_amount As String
    Public tax_invoiced As String
    Public base_grand_total As String
    Public base_subtotal_invoiced As String
    Public base_shipping_amount As String
    Public base_tax_amount As String
    ''' <summary>
    ''' Each surcharge description is filled only when the server's reply has that member; otherwise
    ''' it stays Nothing.
    ''' </summary>
    Public fooman_surcharge_description As String
    Public magekart_surcharge_description As String
    ''' <summary>
    ''' This nested struct is read into ShippingInfo, the type that mg_customer.LoadAddress turns
    ''' into a generic address.
    ''' </summary>
    Public shipping_address As ShippingInfo
    Public payment As salesOrderPaymentEntity
    ''' <summary>
    ''' The order's line items are read into mg_orderItems, one entry per line.
    ''' </summary>
    Public items As mg_orderItems()
    Public status_history As salesOrderStatusHistoryEntity()

    ''' <summary>
    ''' args: a filter struct, e.g. {status: {in: [...]}}.
    ''' </summary>
    Public Shared Function List(apiUrl As String, sessionId As String, args As Object()) As mg_order()
        Return Proxy(Of IOrder)(apiUrl).List(sessionId, "sales_order.list", args)
    End Function

    ''' <summary>
    ''' args: the order's increment ID.
    ''' </summary>
    Public Shared Function Info(apiUrl As String, sessionId As String, args As Object()) As mg_order
        Return Proxy(Of IOrder)(apiUrl).Info(sessionId, "sales_order.info", args)
    End Function

    ''' <summary>
    ''' args: increment ID, new status, comment, notify flag.
    ''' </summary>
    Public Shared Function AddComment(apiUrl As String, sessionId As String, args As Object()) As Boolean
        ' A status and a comment are sent in one call. The Boolean result comes straight from the
        ' server.
        Return Proxy(Of IOrder)(apiUrl).AddComment(sessionId, "sales_order.addComment", args)
    End Function
End Class

''' <summary>
''' This is one order line from the items array. It does not inherit mg_object, since it is only
''' ever read as part of an order.
''' </summary>
<XmlRpcMissingMapping(MappingAction.Ignore)>
Public Class mg_orderItems
    Public sku As String
    Public name As String
    Public description As String
    Public qty_invoiced As String
    Public price As String
    Public price_incl_tax As String
    Public row_total As String
    Public row_total_incl_tax As String
End Class

''' <summary>
''' Only the comment text is taken from each status history entry.
''' </summary>
<XmlRpcMissingMapping(MappingAction.Ignore)>
Public Class salesOrderStatusHistoryEntity
    Public comment As String
End Class

<XmlRpcMissingMapping(MappingAction.Ignore)>
Public Class salesOrderPaymentEntity
    ''' <summary>
    ''' The payment method code and the amount ordered are kept as strings, just as they arrive.
    ''' </summary>
    Public method As String
    Public amount_ordered As String
End Class

End Namespace
