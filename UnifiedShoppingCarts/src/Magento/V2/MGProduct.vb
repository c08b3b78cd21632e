' Creates Magento products over the REST API, posts per-store base prices, pushes source-item
' stock, and reads products and stock back. Store wraps the product in a TopProduct and posts it.
' When the product lists more than one website id, Store then hands one price entry per id to
' StorePrices. Each call first asks MGConnection.createRequest to prepare the shared Request, adds
' a JSON body where needed, and blocks on the client until the response arrives. GetRecords pages
' through the product search, while GetStock reads source items in one call.
Imports RestSharp
Imports Newtonsoft.Json
Imports System.Threading
Imports System.Windows.Forms

Namespace Magento.V2
Public Class MGProduct
    Inherits MGObject

    ''' <summary>
    ''' Product sent by Store; its price, sku and website ids also feed the per-store price entries.
    ''' </summary>
    Public product As New MGProductObject
    ''' <summary>
    ''' Filled when a search response is deserialized into this class; GetRecords reads one page of
    ''' results from it.
    ''' </summary>
    Public items() As MGProductObject

    ''' <summary>
    ''' Returns False only when the request can't be prepared. HTTP failures and price failures are
    ''' raised as exceptions, each wrapped once more by the outer handler.
    ''' </summary>
    Public Overrides Function Store() As Boolean

        Try

            ' Serializes as {"product": {...}}; store_ids is still empty here, so it is left out
            ' of the body.
            Dim top As New TopProduct
            top.product = product


            If Not MGConnection.createRequest("products/", Method.POST, "rest/all/V1/") Then Return False

            ' Null members and members holding their type's default are dropped, so only fields
            ' that were set reach the body.
            Dim settings As New JsonSerializerSettings()
            settings.NullValueHandling = NullValueHandling.Ignore
            settings.DefaultValueHandling = DefaultValueHandling.Ignore
            settings.Formatting = Formatting.Indented

            Dim Body As String = JsonConvert.SerializeObject(top, settings)

            MGConnection.Request.AddStringBody(Body, DataFormat.Json)

            ' Blocks the calling thread until the response arrives.
            Dim R As RestResponse = MGConnection.Client.ExecuteAsync(MGConnection.Request, New CancellationToken).Result

            If R.IsSuccessful Then
                Try
                    'Detect store price - if has a sid...
                    If Not IsNothing(top.product.extension_attributes) Then

                        If Not IsNothing(top.product.extension_attributes.website_ids) Then
                            ' Copied only after the product was accepted, so the price step uses
                            ' the same ids that were posted.
                            top.store_ids = top.product.extension_attributes.website_ids
                            ' A single website needs no per-store prices, so that case falls
                            ' through to Return True.
                            If top.product.extension_attributes.website_ids.Count > 1 And Not IsNothing(top.store_ids) Then
                                Dim mgbps As New List(Of MG2_prices)

                                For Each Site As String In top.store_ids
                                    ' Keeps the text before the first colon, so "2:eu" gives store
                                    ' id 2. The string is converted to the Integer? store_id, and
                                    ' a part that isn't a number raises an error that is reported
                                    ' as a price failure.
                                    Dim sid As String = Site.Split(":")(0)
                                    ' Every entry carries the same price and sku; only the store
                                    ' id differs.
                                    mgbps.Add(New MG2_prices With {.price = top.product.price, .sku = top.product.sku, .store_id = sid})
                                Next


                                ' For ids {"1:main","2:eu"}, two entries are built and posted, and
                                ' their result becomes Store's result.
                                If mgbps.Count > 1 Then Return StorePrices(mgbps)
                            End If

                        End If
                    End If
                    Return True
                Catch ex As Exception
                    ' Carries the product response body, since the product itself was already
                    ' stored at this point.
                    Throw New Exception("Can't store product prices in Magento" & vbCrLf &
                                                R.Content.ToString, ex)
                End Try
            Else
                Throw New Exception("Can't store product in Magento" & vbCrLf &
                                            R.Content.ToString, R.ErrorException)
            End If

        Catch ex As Exception
            Throw New Exception("Uncaught Error storing product in Magento", ex)
        End Try

    End Function

    ''' <summary>
    ''' One base price per store, sent as the JSON list "prices". Unset fields are dropped from the body.
    ''' </summary>
    Public Class MG2_prices
        Public Property price As Decimal?
        Public Property store_id As Integer?
        Public Property [sku] As String
    End Class

    ''' <summary>
    ''' Posts {"prices": [...]} to the base-prices endpoint with unset fields dropped. Returns False
    ''' only when the request can't be prepared; otherwise it returns True or raises an exception.
    ''' </summary>
    Public Function StorePrices(base_prices As List(Of MG2_prices)) As Boolean
        Try

            If Not MGConnection.createRequest("products/base-prices", Method.POST, "rest/all/V1/") Then Return False

            Dim settings As New JsonSerializerSettings()
            settings.NullValueHandling = NullValueHandling.Ignore
            settings.DefaultValueHandling = DefaultValueHandling.Ignore
            settings.Formatting = Formatting.Indented

            Dim Body As String = JsonConvert.SerializeObject(New With {.prices = base_prices}, settings)

            MGConnection.Request.AddStringBody(Body, DataFormat.Json)


            Dim R As RestResponse = MGConnection.Client.ExecuteAsync(MGConnection.Request, New CancellationToken).Result

            If R.IsSuccessful Then
                Return True
            Else
                Throw New Exception("Can't store product prices in Magento" & vbCrLf &
                                            R.Content.ToString, R.ErrorException)
            End If

        Catch ex As Exception
            Throw New Exception("Can't store product prices in Magento", ex)
        End Try

    End Function



    Public Class ExtensionAttributes
        Public website_ids
    End Class
    Public Class MG2ProductCategoryAssigns
        Public sku As String
        Public category_ids() As Integer
    End Class
    Public Class MG2StockItems
        Public sourceItems() As MG2StockItem
    End Class
    ''' <summary>
    ''' One source item row; quantity and status are plain integers and are always serialized.
    ''' </summary>
    Public Class MG2StockItem
        Public [sku] As String
        Public [source_code] As String
        Public quantity As Integer
        Public status As Integer
    End Class
    Public Class TopProduct
        Public product As MGProductObject
        ''' <summary>
        ''' Set from the product's website ids once it is stored. Entries take the form
        ''' "storeid:anything". Only the part before the first colon is read.
        ''' </summary>
        Public store_ids() As String
    End Class
    ''' <summary>
    ''' Posts the source items as given, without dropping defaults, so a quantity or status of 0 is
    ''' still sent. Errors are not wrapped and reach the caller directly.
    ''' </summary>
    Public Function SetStock(ItemsToUpdate As MG2StockItems) As Boolean
        If Not MGConnection.createRequest("inventory/source-items/", Method.POST, "rest/V1/") Then Return False

        Dim Body As String = JsonConvert.SerializeObject(ItemsToUpdate, Formatting:=Formatting.Indented)
        MGConnection.Request.AddStringBody(Body, DataFormat.Json)
        Dim R As RestResponse = MGConnection.Client.ExecuteAsync(MGConnection.Request, New CancellationToken).Result

        If R.IsSuccessful Then
            Return True
        Else
            Throw New Exception("Can't set stock in Magento" & vbCrLf &
                                       R.Content.ToString, R.ErrorException)
        End If

    End Function

    ''' <summary>
    ''' Pulls all products matching sCriteria in pages of 200. Paging terms are appended with
    ''' "&amp;", so sCriteria must already start the query, as the default "?searchCriteria" does.
    ''' </summary>
    Public Overrides Function GetRecords(Optional sCriteria As String = "?searchCriteria") As Object()

        Try


            Dim iPage As Integer = 1
            Dim records As New List(Of MGProductObject)
            Do
                ' Lets the form process messages between blocking page requests.
                Application.DoEvents()
                ' For page 2 the path becomes
                ' "products/?searchCriteria&searchCriteria[currentPage]=2&searchCriteria[pageSize]=200".
                Dim criteriaString As String = "&searchCriteria[currentPage]=" & iPage & "&searchCriteria[pageSize]=200"
                If Not MGConnection.createRequest("products/" + sCriteria + criteriaString, Method.GET, "rest/V1/") Then Return Nothing
                Dim sResult As RestResponse = MGConnection.Client.ExecuteAsync(MGConnection.Request, New CancellationToken).Result
                Dim sContent = sResult.Content.ToString

                Dim oc As MGProduct = JsonConvert.DeserializeObject(Of MGProduct)(sResult.Content)


                ' An empty page ends the loop.
                If oc.items.Count <= 0 Then Exit Do

                For Each p As MGProductObject In oc.items
                    records.Add(p)
                Next

                ' A page shorter than 200 is the last one, so no further request is made; a full
                ' page moves on to the next.
                If oc.items.Count <= 199 Then Exit Do
                iPage += 1
            Loop

            Return records.ToArray

        Catch ex As Exception
            Throw New Exception("Can't load products from Magento" & vbCrLf & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Reads source items matching sCriteria in a single request with no paging. A failed response
    ''' is raised with the client's error message.
    ''' </summary>
    Public Function GetStock(Optional sCriteria As String = "?searchCriteria") As MGStockObject()

        Try


            If Not MGConnection.createRequest("inventory/source-items/" + sCriteria, Method.GET, "rest/V1/") Then Return Nothing
            Dim sResult As RestResponse = MGConnection.Client.ExecuteAsync(MGConnection.Request, New CancellationToken).Result
            If Not sResult.IsSuccessful Then
                Throw New Exception("Can't load stock from Magento" & vbCrLf & sResult.ErrorMessage)
            End If
            Dim sContent = sResult.Content.ToString

            Dim oc As MGStock = JsonConvert.DeserializeObject(Of MGStock)(sResult.Content)

            Return oc.items

        Catch ex As Exception
            Throw New Exception("Can't load stock from Magento" & vbCrLf & ex.Message, ex)
        End Try

    End Function
    Public Overrides Function RemoveRecords() As Boolean
        Throw New NotImplementedException()
    End Function

End Class
''' <summary>
''' Fields mirror the product JSON keys; nullable ones stay Nothing until set, so Store's serializer
''' leaves them out.
''' </summary>
Public Class MGProductObject

    Public id As Integer?
    Public name As String
    Public sku As String
    Public attribute_set_id As Integer?
    Public price As Double?
    Public [status] As Integer?
    Public visibility As Integer?
    ''' <summary>
    ''' Preset so a new product is posted as a simple product unless changed.
    ''' </summary>
    Public type_id As String = "simple"
    Public created_at As String
    Public updated_at As String
    Public weight As Double?

    Public tier_prices() As TierPrice
    Public custom_attributes As CustomAttribute()
    Public extension_attributes As ExtensionAttribute
    Public media_gallery_entries As MediaGalleryEntry()

End Class
Public Class TierPrice
    Public customer_group_id As Integer
    Public qty As Integer
    Public value As Double
End Class
Public Class ExtensionAttribute
    Public stock_item As StockItem

    ''' <summary>
    ''' Entries take the form "storeid:anything"; Store reads the part before the colon as a store
    ''' id.
    ''' </summary>
    Public website_ids() As String

End Class
Public Class StockItem
    Public qty As Integer?
    Public is_in_stock As Boolean?
End Class

End Namespace
