' Stand-in for the ShopifySharp library (not served by any registry here): the product,
' customer, order and product image services of the Shopify Admin REST API, JSON over HTTP to
' the shop's domain (https unless the domain names its own scheme) with the access token in
' the X-Shopify-Access-Token header. Every call runs on the thread pool.
Imports System.Collections
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json.Serialization
Imports ShopifySharp.Filters
Imports ShopifySharp.Lists

Public MustInherit Class ShopifyService
    Private Const ApiVersion As String = "2024-01"
    Private ReadOnly _BaseUrl As String
    Private ReadOnly _AccessToken As String

    Private Shared ReadOnly Naming As New SnakeCaseNamingStrategy()
    Private Shared ReadOnly Serializer As JsonSerializer = JsonSerializer.Create(New JsonSerializerSettings With {
        .ContractResolver = New DefaultContractResolver With {.NamingStrategy = Naming},
        .NullValueHandling = NullValueHandling.Ignore, .DateParseHandling = DateParseHandling.DateTimeOffset})

    Protected Sub New(shopDomain As String, accessToken As String)
        Dim domain = shopDomain.Trim().TrimEnd("/"c)
        If Not domain.Contains("://") Then domain = "https://" & domain
        _BaseUrl = domain & "/admin/api/" & ApiVersion & "/"
        _AccessToken = accessToken
    End Sub

    ''' <summary>
    ''' Sends one request and returns the answer's member named root; a body goes wrapped as
    ''' {root: body}. An answer other than 2xx throws with the shop's message.
    ''' </summary>
    Friend Function Send(Of T)(method As String, path As String, filter As Object, root As String, Optional body As Object = Nothing, Optional headers As Dictionary(Of String, String) = Nothing, Optional link As Runtime.CompilerServices.StrongBox(Of String) = Nothing) As Task(Of T)
        Return Task.Run(Function()
                            Dim request = CType(WebRequest.Create(_BaseUrl & path & Query(filter)), HttpWebRequest)
                            request.Method = method
                            request.Accept = "application/json"
                            request.Headers("X-Shopify-Access-Token") = _AccessToken
                            If headers IsNot Nothing Then
                                For Each h In headers
                                    request.Headers(h.Key) = h.Value
                                Next
                            End If
                            If body IsNot Nothing Then
                                Dim wrapped As New JObject(New JProperty(root, JToken.FromObject(body, Serializer)))
                                Dim data = Encoding.UTF8.GetBytes(wrapped.ToString(Formatting.None))
                                request.ContentType = "application/json"
                                request.ContentLength = data.Length
                                Using stream = request.GetRequestStream()
                                    stream.Write(data, 0, data.Length)
                                End Using
                            End If
                            Dim text As String
                            Try
                                Using response = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
                                    If link IsNot Nothing Then link.Value = response.Headers("Link")
                                    text = reader.ReadToEnd()
                                End Using
                            Catch ex As WebException When ex.Response IsNot Nothing
                                Using reader As New StreamReader(ex.Response.GetResponseStream())
                                    text = reader.ReadToEnd()
                                End Using
                                ' A refused call throws a WebException whose message is the shop's
                                ' answer body. ShopifySharp throws its own ShopifyException
                                ' instead, so a Catch written for that type never sees this
                                ' failure.
                                Throw New WebException(If(text.Length > 0, text, ex.Message), ex, ex.Status, ex.Response)
                            End Try
                            Dim json As New JsonTextReader(New StringReader(text)) With {.DateParseHandling = DateParseHandling.DateTimeOffset}
                            Dim answer = JToken.ReadFrom(json)(root)
                            If answer Is Nothing Then Throw New WebException("The shop's answer holds no " & root)
                            Return answer.ToObject(Of T)(Serializer)
                        End Function)
    End Function

    ' The filter's set properties as a query string, names in snake_case, lists comma-separated.
    Private Shared Function Query(filter As Object) As String
        If filter Is Nothing Then Return ""
        Dim pairs As New List(Of String)
        For Each prop In filter.GetType().GetProperties()
            Dim value = prop.GetValue(filter)
            If value Is Nothing Then Continue For
            Dim text As String
            If TypeOf value Is IEnumerable AndAlso Not TypeOf value Is String Then
                text = String.Join(",", CType(value, IEnumerable).Cast(Of Object)())
            Else
                text = Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
            End If
            pairs.Add(Naming.GetPropertyName(prop.Name, False) & "=" & Uri.EscapeDataString(text))
        Next
        Return If(pairs.Count = 0, "", "?" & String.Join("&", pairs))
    End Function
End Class

Public Class ProductService
    Inherits ShopifyService

    Public Sub New(shopDomain As String, accessToken As String)
        MyBase.New(shopDomain, accessToken)
    End Sub

    Public Function CountAsync() As Task(Of Integer)
        Return Send(Of Integer)("GET", "products/count.json", Nothing, "count")
    End Function

    Public Async Function ListAsync(filter As ListFilter(Of Product), Optional includePresentmentPrices As Boolean = False) As Task(Of ListResult(Of Product))
        Dim headers As Dictionary(Of String, String) = Nothing
        If includePresentmentPrices Then headers = New Dictionary(Of String, String) From {{"X-Shopify-Api-Features", "include-presentment-prices"}}
        Dim link As New Runtime.CompilerServices.StrongBox(Of String)
        Return New ListResult(Of Product)(Await Send(Of List(Of Product))("GET", "products.json", filter, "products", Nothing, headers, link).ConfigureAwait(False), link.Value)
    End Function

    Public Function CreateAsync(product As Product) As Task(Of Product)
        Return Send(Of Product)("POST", "products.json", Nothing, "product", product)
    End Function

    Public Function UpdateAsync(productId As Long, product As Product) As Task(Of Product)
        Return Send(Of Product)("PUT", "products/" & productId & ".json", Nothing, "product", product)
    End Function
End Class

Public Class ProductImageService
    Inherits ShopifyService

    Public Sub New(shopDomain As String, accessToken As String)
        MyBase.New(shopDomain, accessToken)
    End Sub

    Public Function CreateAsync(productId As Long, image As ProductImage) As Task(Of ProductImage)
        Return Send(Of ProductImage)("POST", "products/" & productId & "/images.json", Nothing, "image", image)
    End Function
End Class

Public Class CustomerService
    Inherits ShopifyService

    Public Sub New(shopDomain As String, accessToken As String)
        MyBase.New(shopDomain, accessToken)
    End Sub

    Public Function CountAsync() As Task(Of Integer)
        Return Send(Of Integer)("GET", "customers/count.json", Nothing, "count")
    End Function

    ''' <summary>
    ''' The cancellationToken is never used, so cancelling it doesn't stop the request.
    ''' ShopifySharp, by contrast, passes its token on to the HTTP call.
    ''' </summary>
    Public Async Function ListAsync(filter As ListFilter(Of Customer), Optional cancellationToken As CancellationToken = Nothing) As Task(Of ListResult(Of Customer))
        Dim link As New Runtime.CompilerServices.StrongBox(Of String)
        Return New ListResult(Of Customer)(Await Send(Of List(Of Customer))("GET", "customers.json", filter, "customers", Nothing, Nothing, link).ConfigureAwait(False), link.Value)
    End Function

    Public Function CreateAsync(customer As Customer) As Task(Of Customer)
        Return Send(Of Customer)("POST", "customers.json", Nothing, "customer", customer)
    End Function
End Class

Public Class OrderService
    Inherits ShopifyService

    Public Sub New(shopDomain As String, accessToken As String)
        MyBase.New(shopDomain, accessToken)
    End Sub

    Public Function CountAsync(Optional filter As OrderCountFilter = Nothing) As Task(Of Integer)
        Return Send(Of Integer)("GET", "orders/count.json", filter, "count")
    End Function

    Public Async Function ListAsync(Optional filter As ListFilter(Of Order) = Nothing) As Task(Of ListResult(Of Order))
        Dim link As New Runtime.CompilerServices.StrongBox(Of String)
        Return New ListResult(Of Order)(Await Send(Of List(Of Order))("GET", "orders.json", filter, "orders", Nothing, Nothing, link).ConfigureAwait(False), link.Value)
    End Function

    Public Function CreateAsync(order As Order) As Task(Of Order)
        Return Send(Of Order)("POST", "orders.json", Nothing, "order", order)
    End Function
End Class
