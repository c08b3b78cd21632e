' Reads orders from a Shopify store and creates new ones there, connecting synchronous callers to
' the async ShopifySharp services. GetRecords turns a string criteria dictionary into an order
' filter and passes it to GetAllOrders, which counts the matching orders and then pages through
' ListAsync 250 at a time. SaveRecord maps a GESale into a Shopify order through Storeorder. Each
' synchronous entry point checks its task every 100 ms while calling Application.DoEvents, which
' keeps the message loop running. Failure reaches these callers as Nothing or False, not as an
' exception, and both paths read _ShopifyConnection.
Imports System.Threading.Tasks
Imports PrisaVel.Events
Imports RalleBex
Imports UnifiedShoppingCarts.Shopify.Order
Imports RalleBex.Tables.GenericEntites

Namespace Shopify.Order
Public Class order
    Inherits ShopifyObject

    Public Overrides Function GetRecords(Optional dicCriteria As Dictionary(Of String, String) = Nothing) As Object()
        Try
            If IsNothing(_ShopifyConnection) Then Return Nothing
            Dim oCriteria As New ShopifySharp.Filters.OrderListFilter
            If Not IsNothing(dicCriteria) Then
                For Each pair As KeyValuePair(Of String, String) In dicCriteria
                    ' Keys match without regard to case, and any key other than the two below is
                    ' ignored.
                    Select Case pair.Key.ToLower
                        Case "ids"
                            ' Expects a comma-separated list of numeric ids such as "1,2". A piece
                            ' that CLng cannot convert ends in a Nothing result.
                            oCriteria.Ids = pair.Value.Split(","c).Select(Function(item) CLng(item))
                        Case "fulfillment_status"
                            oCriteria.FulfillmentStatus = pair.Value.Trim
                    End Select
                Next
            End If
            Dim oTask As Task(Of List(Of ShopifySharp.Order)) = GetAllOrders(oCriteria)
            ' Blocks the caller until the fetch finishes, while DoEvents keeps processing window
            ' messages.
            Do Until oTask.IsCompleted
                Task.Delay(100).Wait()
                Application.DoEvents()
            Loop
            ' A faulted fetch and a successful one with no orders give different results: Nothing
            ' for the first, an empty array for the second.
            If oTask.IsFaulted = False Then
                Dim oData As List(Of ShopifySharp.Order) = oTask.Result
                Return oData.ToArray()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Get all orders from shopify store
    ''' </summary>
    ''' <param name="oCriteria"></param>
    ''' <returns>the list of shopify orders</returns>
    Protected Async Function GetAllOrders(Optional oCriteria As ShopifySharp.Filters.OrderListFilter = Nothing) As Task(Of List(Of ShopifySharp.Order))
        Try
            If IsNothing(oCriteria) Then oCriteria = New ShopifySharp.Filters.OrderListFilter()
            Dim orderService As New ShopifySharp.OrderService(_ShopifyConnection.api_url, _ShopifyConnection.token)

            ' Retrieve the count of all Shopify orders.
            Dim iOrderCount As Integer = 1
            Dim ocjobs As Task(Of Integer)
            ' The count honours only the fulfillment status, not the ids, so with ids set the page
            ' count can be larger than needed.
            ocjobs = orderService.CountAsync(New ShopifySharp.Filters.OrderCountFilter With {.FulfillmentStatus = oCriteria.FulfillmentStatus})
            Do Until ocjobs.IsCompleted
                Await Task.Delay(100)
                Application.DoEvents()
            Loop

            ' If counting fails, iOrderCount keeps its value of 1, so one page is still requested.
            If ocjobs.IsFaulted = False Then
                iOrderCount = ocjobs.Result
            End If

            Dim iOrderLoopCount As Integer
            Dim lstOrders As New List(Of ShopifySharp.Order)
            Dim iMaxLimitOrders As Integer = 250
            ' Pages needed, for example 600 orders: 600 Mod 250 = 100, so 600 \ 250 + 1 = 3.
            ' With 0 orders no page is requested.
            iOrderLoopCount = If((iOrderCount Mod iMaxLimitOrders) > 0, iOrderCount \ iMaxLimitOrders + 1, iOrderCount \ iMaxLimitOrders)
            Dim iLoop As Integer = 1
            Dim oPageFilter As ShopifySharp.Lists.ListFilter(Of ShopifySharp.Order) = Nothing
            ' The page size applies only to the first request. Later pages carry it in the
            ' next-page filter instead.
            oCriteria.Limit = iMaxLimitOrders

            ' Retrieve all the Shopify orders in the store.
            Do While iLoop <= iOrderLoopCount

                Dim jobs As Task(Of ShopifySharp.Lists.ListResult(Of ShopifySharp.Order))
                ' The first page uses the caller's criteria, and every later page uses the cursor
                ' filter returned with the previous page.
                jobs = If(oPageFilter Is Nothing, orderService.ListAsync(oCriteria), orderService.ListAsync(oPageFilter))

                Do Until jobs.IsCompleted
                    Await Task.Delay(100)
                    Application.DoEvents()
                Loop

                Dim lstOrdersFromList As IEnumerable(Of ShopifySharp.Order)
                If jobs.IsFaulted = False Then
                    lstOrdersFromList = jobs.Result.Items
                Else
                    ' A failed page shows a message box and discards the orders already gathered,
                    ' returning Nothing instead of a partial list.
                    MsgBox(jobs.Exception.Message)
                    Return Nothing
                End If

                lstOrders.AddRange(lstOrdersFromList)
                ' The computed page count is only an upper bound. The loop stops as soon as
                ' Shopify reports no further page.
                If Not jobs.Result.HasNextPage Then Exit Do
                oPageFilter = jobs.Result.GetNextPageFilter(iMaxLimitOrders)
                iLoop += 1
            Loop

            Return lstOrders

        Catch ex As Exception
            ' Rethrowing faults the returned task, which GetRecords turns into Nothing.
            Throw New Exception(ex.Message, ex)
        End Try
    End Function

    Public Overrides Function Store() As Boolean
    End Function

    ''' <summary>
    ''' Blocks until Storeorder completes and returns False if that task faulted.
    ''' </summary>
    Public Function SaveRecord(grSale As GESale, bNewRecord As Boolean, oParams As GESaleParams, ByRef _LogErrors As clsErrorLogging) As Boolean
        Dim bStoreTask As Task(Of Boolean) = Storeorder(grSale, oParams)
        Do Until bStoreTask.IsCompleted
            Task.Delay(100).Wait()
            Application.DoEvents()
        Loop
        If bStoreTask.IsFaulted = False Then
            Return bStoreTask.Result
        Else
            Return False
        End If
    End Function

    Public Overrides Function RemoveRecords() As Boolean
    End Function

    Protected Async Function Storeorder(grOrder As GESale, oParams As GESaleParams) As Task(Of Boolean)
        Try
            Dim orderService As New ShopifySharp.OrderService(_ShopifyConnection.api_url, _ShopifyConnection.token)

            ' Create the necessary variables.
            Dim shopifyItems As New List(Of ShopifySharp.LineItem)

            ' Prepare the Shopify items.
            For Each oItem In grOrder.item_list
                ' Each line is marked taxable and gets both the tax-inclusive price and the
                ' tax-exclusive pre-tax price from the sale item.
                shopifyItems.Add(New ShopifySharp.LineItem() With {
                                 .SKU = oItem.sku,
                                .Price = oItem.tax_inclusive_price,
                                .Taxable = True,
                                .TotalDiscount = oItem.discount,
                                .Quantity = oItem.quantity,
                                .PreTaxPrice = oItem.tax_exclusive_price
                                })
            Next
            ' Prepare the order to be sent to Shopify
            Dim shopifyOrder As New ShopifySharp.Order()
            ' The sale's external id becomes the Shopify order id.
            shopifyOrder.Id = grOrder.external_id
            shopifyOrder.PoNumber = grOrder.cust_po_number
            shopifyOrder.CreatedAt = grOrder.sale_date
            shopifyOrder.LineItems = shopifyItems

            Try
                ' Create the order in Shopify.
                Dim cjobs As Task(Of ShopifySharp.Order)
                cjobs = orderService.CreateAsync(shopifyOrder)

                Do Until cjobs.IsCompleted
                    Await Task.Delay(100)
                    Application.DoEvents()
                Loop

                ' Success means only that the create call did not fault. The created order is not
                ' returned.
                If cjobs.IsFaulted = False Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                ' The outer Catch receives this rethrow, so the method reports the error as False.
                Throw New Exception(ex.Message, ex)
            End Try

        Catch ex As Exception
            Return False
        End Try
    End Function


End Class
End Namespace
