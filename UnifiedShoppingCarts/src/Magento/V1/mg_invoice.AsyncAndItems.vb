' Wraps one invoice lookup in a helper object that reports completion through an event, and
' declares the line-item record that invoice responses map onto. A caller sets APIUrl, SessionID
' and IncrementID on cBackgroundOrder and then calls GetOrderInfo, which runs on whichever thread
' calls it. GetOrderInfo stores the result in CurrentInvoice and raises ThreadComplete, which
' MGAsyncInvoices handles by setting iCurrentRun.
Option Strict Off
Option Explicit On

Imports CookComputing.XmlRpc

Namespace Magento.V1
Public Class MGAsyncInvoices
    ''' <summary>
    ''' Starts at 0, and the only change made here is to 30 when ThreadComplete fires.
    ''' </summary>
    Public iCurrentRun As Integer = 0
    ''' <summary>
    ''' WithEvents binds the Handles clause to whatever instance this field holds, so assigning a
    ''' new instance moves the handler to it.
    ''' </summary>
    Public WithEvents cBackgroundOrder As New backGroundOrderInfo
	
    ''' <summary>
    ''' This is called when the thread completes.
    ''' </summary>
    Protected Sub asynOrderInfo(ByVal myInvoice As Object) Handles cBackgroundOrder.ThreadComplete
        ' The received invoice is ignored here, so callers read the result from
        ' cBackgroundOrder.CurrentInvoice.
        iCurrentRun = 30
    End Sub
	
	
    Public Class backGroundOrderInfo
        ''' <summary>
        ''' Starts as an empty invoice so it is never Nothing before the first lookup.
        ''' </summary>
        Public CurrentInvoice As mg_invoice = New mg_invoice
        Public APIUrl As String
        Public SessionID As String
        Public IncrementID As String

        Sub GetOrderInfo()
            ' If Info throws, the event is not raised and CurrentInvoice keeps its earlier value.
            CurrentInvoice = mg_invoice.Info(APIUrl, SessionID, New String() {IncrementID})
            RaiseEvent ThreadComplete(CurrentInvoice)
        End Sub

        Public Event ThreadComplete(ByVal CurrentInvoice As mg_invoice)

    End Class

	
End Class

''' <summary>
''' Ignore lets a response struct that lacks any of these members still map, leaving those
''' properties Nothing. Every field is a String, so amounts and quantities arrive as text for
''' callers to parse.
''' </summary>
<XmlRpcMissingMapping(CookComputing.XmlRpc.MappingAction.Ignore)> _
Public Class mg_invoiceItems
    Public Property parent_id() As String
    Public Property base_price() As String
    Public Property base_weee_tax_row_disposition() As String
    Public Property weee_tax_applied_row_amount() As String
    Public Property base_weee_tax_applied_amount() As String
    Public Property tax_amount() As String
    Public Property base_row_total() As String
    Public Property discount_amount() As String
    Public Property row_total() As String
    Public Property weee_tax_row_disposition() As String
    Public Property base_discount_amount() As String
    Public Property base_weee_tax_disposition() As String
    Public Property price_incl_tax() As String
    Public Property weee_tax_applied_amount() As String
    Public Property base_tax_amount() As String
    Public Property base_price_incl_tax() As String
    Public Property qty() As String
    Public Property weee_tax_disposition() As String
    Public Property base_cost() As String
    Public Property base_weee_tax_applied_row_amount() As String
    Public Property price() As String
    Public Property base_row_total_incl_tax() As String
    Public Property row_total_incl_tax() As String
    Public Property product_id() As String
    Public Property order_item_id() As String
    Public Property additional_data() As String
    Public Property description() As String
    Public Property weee_tax_applied() As String
    Public Property sku() As String
    Public Property name() As String
    Public Property hidden_tax_amount() As String
    Public Property base_hidden_tax_amount() As String
    Public Property item_id() As String
End Class
End Namespace
