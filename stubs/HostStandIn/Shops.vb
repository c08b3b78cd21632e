' Stand-in hosts: the web shops' REST APIs (WooCommerce, Shopify, Magento 2, Splynx), each with a store
' per resource, its own envelopes and the list filters the program sends.
''' <summary>Shared pieces of the REST stand-ins.</summary>
Public Module RestCommon

    ''' <summary>True when the record's field (dotted path; arrays match on any element) equals one of the comma-separated values.</summary>
    Public Function FieldIs(record As JObject, field As String, values As String) As Boolean
        Dim token = Lookup(record, field)
        Dim found As IEnumerable(Of JToken) = If(token Is Nothing, {}, If(token.Type = JTokenType.Array, token.Children(), {token}))
        Dim wanted = values.Split(","c).Select(Function(v) v.Trim())
        Return found.Any(Function(t) wanted.Any(Function(w) CompareValues(Text(t), w) = 0))
    End Function

    ''' <summary>Whether a date field lies after (or before) the given moment; records without the field do not match.</summary>
    Public Function DateFrom(record As JObject, field As String, moment As String, after As Boolean) As Boolean
        Dim value As String = Text(Lookup(record, field))
        If value Is Nothing Then Return False
        Dim c = CompareValues(value, moment)
        Return If(after, c >= 0, c <= 0)
    End Function

    Public Function IntParam(value As String, fallback As Integer) As Integer
        Dim n As Integer
        Return If(Integer.TryParse(value, n), n, fallback)
    End Function

    ''' <summary>Leaves the fields named in filters (query parameter = record field) that no special rule took.</summary>
    Public Function ByFields(list As IEnumerable(Of JObject), query As Specialized.NameValueCollection, ignore As ICollection(Of String)) As IEnumerable(Of JObject)
        For Each name As String In query.AllKeys
            If name Is Nothing OrElse ignore.Contains(name.ToLowerInvariant()) OrElse name.StartsWith("oauth_") Then Continue For
            Dim n = name, v = query(name)
            list = list.Where(Function(o) FieldIs(o, n, v))
        Next
        Return list
    End Function

    Public Function Unwrap(body As JToken) As JToken
        If body IsNot Nothing AndAlso body.Type = JTokenType.Object AndAlso CType(body, JObject).Count = 1 Then
            Dim only = CType(body, JObject).Properties().First().Value
            If only.Type = JTokenType.Object Then Return only
        End If
        Return body
    End Function
End Module

''' <summary>WooCommerce REST (wp-json/wc/v1..v3) and the WordPress users route, under /woo.</summary>
Public Module Woo
    Private ReadOnly Special As New HashSet(Of String) From {"page", "per_page", "offset", "search", "after", "before", "modified_after", "modified_before",
        "include", "exclude", "orderby", "order", "context", "status", "category", "consumer_key", "consumer_secret", "force", "dates_are_gmt"}

    Public Sub Handle(r As Req, parts As String())
        ' parts: wp-json, wc|wp, vN, resource[, id[, sub[, id]]]
        If parts.Length < 4 OrElse parts(0) <> "wp-json" Then
            r.Json(404, New JObject From {{"code", "rest_no_route"}, {"message", "No route was found matching the URL and request method."}})
            Return
        End If
        Dim segs = parts.Skip(3).ToList()
        Dim id As String = Nothing
        If segs.Count > 1 AndAlso segs.Last() = "batch" Then
            Batch(r, "woo/" & parts(1) & "/" & String.Join("/", segs.Take(segs.Count - 1)))
            Return
        End If
        If segs.Count > 1 AndAlso IsNumeric(segs.Last()) Then
            id = segs.Last()
            segs.RemoveAt(segs.Count - 1)
        End If
        Dim k = "woo/" & parts(1) & "/" & String.Join("/", segs)
        Dim records = Store.Records(k)
        Select Case r.Method
            Case "GET"
                If id Is Nothing Then
                    List(r, records)
                Else
                    Dim rec = Store.Find(k, "id", id)
                    If rec Is Nothing Then NotFound(r) Else r.Json(200, rec)
                End If
            Case "POST", "PUT"
                Dim body = CType(r.JsonBody(), JObject)
                If id Is Nothing AndAlso r.Method = "POST" Then
                    r.Json(201, Create(k, body))
                Else
                    Dim rec = Store.Find(k, "id", id)
                    If rec Is Nothing Then
                        NotFound(r)
                    Else
                        Update(rec, body)
                        r.Json(200, rec)
                    End If
                End If
            ' The force parameter is ignored and the record is always removed, while WooCommerce
            ' moves orders and products to the trash unless force is true and refuses to delete
            ' resources without a trash, such as customers, unless it is given.
            Case "DELETE"
                Dim rec = Store.Find(k, "id", id)
                If rec Is Nothing Then
                    NotFound(r)
                Else
                    records.Remove(rec)
                    r.Json(200, rec)
                End If
            Case Else
                NotFound(r)
        End Select
    End Sub

    Private Function Create(key As String, body As JObject) As JObject
        Dim rec = CType(body.DeepClone(), JObject)
        Dim id = Store.NextId(key)
        rec("id") = id
        If key.EndsWith("/orders") AndAlso rec("number") Is Nothing Then rec("number") = id.ToString()
        If rec("date_created") Is Nothing Then rec("date_created") = Now()
        If rec("date_created_gmt") Is Nothing Then rec("date_created_gmt") = rec("date_created")
        rec("date_modified") = Now()
        rec("date_modified_gmt") = rec("date_modified")
        Dim n As Long = 0
        For Each lines In {"line_items", "shipping_lines", "fee_lines", "coupon_lines"}
            If TypeOf rec(lines) Is JArray Then
                For Each line As JObject In rec(lines).OfType(Of JObject)()
                    n += 1
                    If line("id") Is Nothing Then line("id") = n
                Next
            End If
        Next
        Store.Records(key).Add(rec)
        Return rec
    End Function

    Private Sub Update(rec As JObject, body As JObject)
        Store.Merge(rec, body)
        rec("date_modified") = Now()
        rec("date_modified_gmt") = rec("date_modified")
    End Sub

    Private Sub List(r As Req, records As List(Of JObject))
        Dim q = r.Query
        Dim list As IEnumerable(Of JObject) = records
        If q("search") IsNot Nothing Then
            Dim s = q("search")
            list = list.Where(Function(o) {"name", "sku", "email", "first_name", "last_name", "username", "number"}.Any(Function(f) If(Text(o(f)), "").IndexOf(s, StringComparison.OrdinalIgnoreCase) >= 0))
        End If
        If q("status") IsNot Nothing AndAlso q("status") <> "any" Then list = list.Where(Function(o) FieldIs(o, "status", q("status")))
        If q("include") IsNot Nothing Then list = list.Where(Function(o) FieldIs(o, "id", q("include")))
        If q("exclude") IsNot Nothing Then list = list.Where(Function(o) Not FieldIs(o, "id", q("exclude")))
        If q("category") IsNot Nothing Then list = list.Where(Function(o) o("categories") IsNot Nothing AndAlso o("categories").Any(Function(c) FieldIs(CType(c, JObject), "id", q("category"))))
        If q("after") IsNot Nothing Then list = list.Where(Function(o) DateFrom(o, "date_created", q("after"), True))
        If q("before") IsNot Nothing Then list = list.Where(Function(o) DateFrom(o, "date_created", q("before"), False))
        If q("modified_after") IsNot Nothing Then list = list.Where(Function(o) DateFrom(o, "date_modified", q("modified_after"), True))
        If q("modified_before") IsNot Nothing Then list = list.Where(Function(o) DateFrom(o, "date_modified", q("modified_before"), False))
        list = ByFields(list, q, Special)
        Dim orderBy = If(q("orderby"), "id")
        If orderBy = "date" Then orderBy = "date_created"
        If orderBy = "title" Then orderBy = "name"
        ' WooCommerce sorts by date, and its order defaults to desc. Here the default key is id,
        ' and the list is reversed only for order=desc or when neither parameter is given, so
        ' orderby alone, e.g. orderby=date, comes back ascending.
        Dim sorted = list.OrderBy(Function(o) Text(o(orderBy)), Comparer(Of String).Create(AddressOf CompareValues)).ToList()
        If String.Equals(q("order"), "desc", StringComparison.OrdinalIgnoreCase) OrElse (q("order") Is Nothing AndAlso q("orderby") Is Nothing) Then sorted.Reverse()
        ' An out-of-range per_page is clamped here, e.g. 250 gives 100 and 0 gives 1, while
        ' WooCommerce answers 400 for a value outside 1 to 100.
        Dim perPage = Math.Max(1, Math.Min(100, IntParam(q("per_page"), 10)))
        Dim page = Math.Max(1, IntParam(q("page"), 1))
        Dim offset = IntParam(q("offset"), (page - 1) * perPage)
        r.Json(200, New JArray(sorted.Skip(offset).Take(perPage)), New Dictionary(Of String, String) From {
            {"X-WP-Total", sorted.Count.ToString()}, {"X-WP-TotalPages", CStr(Math.Ceiling(sorted.Count / perPage))}})
    End Sub

    ''' <summary>POST &lt;resource&gt;/batch: {"create": [...], "update": [...], "delete": [ids]}.</summary>
    Private Sub Batch(r As Req, key As String)
        ' No item limit applies here, while WooCommerce refuses batches of more than 100 objects.
        ' A delete id that has no record is left out of the answer, while WooCommerce returns an
        ' error entry for it.
        Dim body = CType(r.JsonBody(), JObject)
        Dim answer As New JObject
        If TypeOf body("create") Is JArray Then answer("create") = New JArray(body("create").OfType(Of JObject).Select(Function(o) Create(key, o)))
        If TypeOf body("update") Is JArray Then
            Dim updated As New JArray
            For Each o As JObject In body("update").OfType(Of JObject)()
                Dim rec = Store.Find(key, "id", Text(o("id")))
                If rec Is Nothing Then
                    updated.Add(New JObject From {{"id", o("id")}, {"error", New JObject From {{"code", "woocommerce_rest_invalid_id"}, {"message", "Invalid ID."}}}})
                Else
                    Update(rec, o)
                    updated.Add(rec)
                End If
            Next
            answer("update") = updated
        End If
        If TypeOf body("delete") Is JArray Then
            Dim deleted As New JArray
            For Each idToken In body("delete")
                Dim rec = Store.Find(key, "id", Text(idToken))
                If rec IsNot Nothing Then Store.Records(key).Remove(rec) : deleted.Add(rec)
            Next
            answer("delete") = deleted
        End If
        r.Json(200, answer)
    End Sub

    Private Sub NotFound(r As Req)
        r.Json(404, New JObject From {{"code", "woocommerce_rest_invalid_id"}, {"message", "Invalid ID."}, {"data", New JObject From {{"status", 404}}}})
    End Sub
End Module

''' <summary>Shopify Admin REST (admin/api/&lt;version&gt;/...json), under /shopify.</summary>
Public Module Shopify
    ''' <summary>
    ''' These names are only kept out of the field filter. In particular, fields is never applied,
    ''' so every attribute comes back, unlike Shopify, which returns only the named fields.
    ''' </summary>
    Private ReadOnly Special As New HashSet(Of String) From {"ids", "limit", "since_id", "status", "fulfillment_status", "financial_status",
        "created_at_min", "created_at_max", "updated_at_min", "updated_at_max", "fields", "page_info"}

    Public Sub Handle(r As Req, parts As String())
        ' parts: admin, api, version, resource[.json] | resource, id[.json] | resource, id, sub.json | resource, count.json
        If parts.Length < 4 OrElse parts(0) <> "admin" Then
            r.Json(404, New JObject From {{"errors", "Not Found"}})
            Return
        End If
        Dim segs = parts.Skip(3).Select(Function(s) If(s.EndsWith(".json"), s.Substring(0, s.Length - 5), s)).ToList()
        Dim count = segs.Last() = "count"
        If count Then segs.RemoveAt(segs.Count - 1)
        Dim id As String = Nothing
        If segs.Count Mod 2 = 0 Then
            id = segs.Last()
            segs.RemoveAt(segs.Count - 1)
        End If
        Dim resource = segs.Last()
        Dim key = "shopify/" & String.Join("/", segs)
        Dim root = If(resource.EndsWith("ies"), resource.Substring(0, resource.Length - 3) & "y", resource.TrimEnd("s"c))
        Dim records = Store.Records(key)
        Select Case r.Method
            Case "GET"
                If count Then
                    r.Json(200, New JObject From {{"count", Filtered(r.Query, resource, records).Count()}})
                ElseIf id Is Nothing Then
                    ' Cursor paging: page_info (with limit alone) holds the first request's filters and, as since_id, the last id served.
                    Dim q = Web.HttpUtility.ParseQueryString(r.Query.ToString())
                    If r.Query("page_info") IsNot Nothing Then
                        ' Shopify also accepts fields alongside page_info and limit, but this stub
                        ' answers 400 to any parameter besides those two.
                        If r.Query.AllKeys.Any(Function(k) k <> "limit" AndAlso k <> "page_info") Then
                            r.Json(400, New JObject From {{"errors", "page_info - only limit may be given with page_info"}})
                            Return
                        End If
                        Try
                            q = Web.HttpUtility.ParseQueryString(Encoding.UTF8.GetString(Convert.FromBase64String(r.Query("page_info"))))
                        Catch ex As FormatException
                            r.Json(400, New JObject From {{"errors", "page_info - Invalid value."}})
                            Return
                        End Try
                    End If
                    Dim list = Filtered(q, resource, records)
                    If q("since_id") IsNot Nothing Then list = list.Where(Function(o) CLng(o("id")) > CLng(q("since_id")))
                    Dim limit = Math.Max(1, Math.Min(250, IntParam(r.Query("limit"), 50)))
                    Dim page = list.OrderBy(Function(o) CLng(o("id"))).Take(limit + 1).ToList()
                    Dim headers As Dictionary(Of String, String) = Nothing
                    If page.Count > limit Then
                        page.RemoveAt(limit)
                        q.Remove("limit")
                        q("since_id") = CStr(page.Last()("id"))
                        Dim cursor = Convert.ToBase64String(Encoding.UTF8.GetBytes(q.ToString()))
                        headers = New Dictionary(Of String, String) From {{"Link", "<" & r.BaseUrl & r.Path & "?limit=" & limit & "&page_info=" & Uri.EscapeDataString(cursor) & ">; rel=""next"""}}
                    End If
                    r.Json(200, New JObject From {{resource, New JArray(page)}}, headers)
                Else
                    Dim rec = Store.Find(key, "id", id)
                    If rec Is Nothing Then r.Json(404, New JObject From {{"errors", "Not Found"}}) Else r.Json(200, New JObject From {{root, rec}})
                End If
            Case "POST"
                Dim body = CType(r.JsonBody()(root), JObject)
                If body Is Nothing Then
                    r.Json(400, New JObject From {{"errors", New JObject From {{root, "Required parameter missing or invalid"}}}})
                    Return
                End If
                Dim rec = CType(body.DeepClone(), JObject)
                rec("id") = 1000000L + Store.NextId(key)
                rec("created_at") = DateTimeOffset.UtcNow.ToString("yyyy-MM-dd'T'HH:mm:sszzz")
                rec("updated_at") = rec("created_at")
                If resource = "orders" Then
                    ' The number is derived from the count of orders held, so after a DELETE a new
                    ' order can repeat an earlier order_number, while Shopify keeps counting up.
                    Dim number = 1000 + records.Count + 1
                    rec("order_number") = number
                    rec("number") = number - 1000
                    If rec("name") Is Nothing Then rec("name") = "#" & number
                End If
                If segs.Count = 3 Then rec(segs(0).TrimEnd("s"c) & "_id") = CLng(segs(1))
                For Each lines In {"line_items", "variants", "images", "addresses"}
                    If TypeOf rec(lines) Is JArray Then
                        For Each line As JObject In rec(lines).OfType(Of JObject)()
                            If line("id") Is Nothing Then line("id") = 2000000L + Store.NextId("shopify/lines")
                        Next
                    End If
                Next
                records.Add(rec)
                r.Json(201, New JObject From {{root, rec}})
            Case "PUT"
                Dim rec = Store.Find(key, "id", id)
                If rec Is Nothing Then
                    r.Json(404, New JObject From {{"errors", "Not Found"}})
                Else
                    Store.Merge(rec, CType(r.JsonBody()(root), JObject))
                    rec("updated_at") = DateTimeOffset.UtcNow.ToString("yyyy-MM-dd'T'HH:mm:sszzz")
                    r.Json(200, New JObject From {{root, rec}})
                End If
            Case "DELETE"
                Dim rec = Store.Find(key, "id", id)
                If rec IsNot Nothing Then records.Remove(rec)
                ' A missing record gets an empty object with the 404 here, while Shopify's 404
                ' body carries {"errors": "Not Found"}, as the other branches of this stub send.
                r.Json(If(rec Is Nothing, 404, 200), New JObject)
        End Select
    End Sub

    Private Function Filtered(q As Specialized.NameValueCollection, resource As String, records As List(Of JObject)) As IEnumerable(Of JObject)
        Dim list As IEnumerable(Of JObject) = records
        If q("ids") IsNot Nothing Then list = list.Where(Function(o) FieldIs(o, "id", q("ids")))
        If resource = "orders" Then
            Select Case If(q("status"), "open")
                Case "open" : list = list.Where(Function(o) Text(o("closed_at")) Is Nothing AndAlso Text(o("cancelled_at")) Is Nothing)
                Case "closed" : list = list.Where(Function(o) Text(o("closed_at")) IsNot Nothing)
                Case "cancelled" : list = list.Where(Function(o) Text(o("cancelled_at")) IsNot Nothing)
            End Select
            Select Case If(q("fulfillment_status"), "any")
                Case "shipped" : list = list.Where(Function(o) Text(o("fulfillment_status")) = "fulfilled")
                Case "partial" : list = list.Where(Function(o) Text(o("fulfillment_status")) = "partial")
                Case "unshipped" : list = list.Where(Function(o) Text(o("fulfillment_status")) Is Nothing)
                Case "unfulfilled" : list = list.Where(Function(o) Text(o("fulfillment_status")) <> "fulfilled")
            End Select
            If q("financial_status") IsNot Nothing AndAlso q("financial_status") <> "any" Then list = list.Where(Function(o) FieldIs(o, "financial_status", q("financial_status")))
        ElseIf q("status") IsNot Nothing AndAlso q("status") <> "any" Then
            list = list.Where(Function(o) FieldIs(o, "status", q("status")))
        End If
        For Each f In {"created_at", "updated_at"}
            Dim field = f
            If q(f & "_min") IsNot Nothing Then list = list.Where(Function(o) DateFrom(o, field, q(field & "_min"), True))
            If q(f & "_max") IsNot Nothing Then list = list.Where(Function(o) DateFrom(o, field, q(field & "_max"), False))
        Next
        Return ByFields(list, q, Special)
    End Function
End Module

''' <summary>Magento 2 REST (rest/[store/]V1/...) with searchCriteria, under /magento2.</summary>
Public Module Magento2

    Public Sub Handle(r As Req, parts As String())
        ' parts: rest, [all|default|store code,] V1, resource...
        Dim v = Array.IndexOf(parts, "V1")
        If parts.Length = 0 OrElse parts(0) <> "rest" OrElse v < 0 Then
            r.Json(404, New JObject From {{"message", "Request does not match any route."}})
            Return
        End If
        Dim segs = parts.Skip(v + 1).ToList()
        If segs.Count = 0 Then
            r.Json(404, New JObject From {{"message", "Request does not match any route."}})
            Return
        End If
        Dim resource = segs(0)
        Dim rest = segs.Skip(1).ToList()
        If rest.Count > 0 AndAlso rest(0) = "search" Then rest.RemoveAt(0)
        ' customers/addresses/<id> and products/base-prices, inventory/source-items: sub-resources by name
        If rest.Count > 0 AndAlso Not IsNumeric(rest(0)) AndAlso resource <> "products" Then
            resource &= "/" & rest(0)
            rest.RemoveAt(0)
        ElseIf resource = "products" AndAlso rest.Count > 0 AndAlso rest(0) = "base-prices" Then
            resource = "products/base-prices"
            rest.RemoveAt(0)
        End If
        Dim key = "magento2/" & resource
        Dim idField = If(resource = "orders" OrElse resource = "invoices", "entity_id", If(resource = "products", "sku", "id"))
        Dim id As String = If(rest.Count > 0, rest(0), Nothing)

        If resource = "customers/addresses" AndAlso r.Method = "GET" Then
            Dim address = Store.Records("magento2/customers").SelectMany(Function(c) If(c("addresses"), New JArray()).OfType(Of JObject)()).FirstOrDefault(Function(a) Text(a("id")) = id)
            If address Is Nothing Then NoEntity(r, "address", id) Else r.Json(200, address)
            Return
        End If
        Select Case r.Method
            Case "GET"
                If id Is Nothing AndAlso (resource.StartsWith("store/") OrElse resource = "directory/countries") Then
                    ' lists that the API answers as a bare array, not as a search result
                    r.Json(200, New JArray(Store.Records(key)))
                ElseIf id Is Nothing AndAlso r.Query.AllKeys.Any(Function(k) k IsNot Nothing AndAlso k.StartsWith("searchCriteria")) Then
                    Search(r, Store.Records(key))
                ElseIf id Is Nothing AndAlso resource = "categories" Then
                    r.Json(200, CategoryTree())
                ElseIf id Is Nothing Then
                    Search(r, Store.Records(key))
                Else
                    Dim rec = Store.Find(key, idField, id)
                    If rec Is Nothing AndAlso idField = "sku" Then rec = Store.Find(key, "id", id)
                    If rec Is Nothing Then NoEntity(r, resource, id) Else r.Json(200, rec)
                End If
            Case "POST", "PUT"
                Dim body = r.JsonBody()
                If id IsNot Nothing AndAlso rest.Count > 1 AndAlso rest(1) = "comments" Then
                    ' orders/<id>/comments: {"statusHistory": {...}} adds to the history and sets the status
                    Dim order = Store.Find(key, idField, id)
                    If order Is Nothing Then
                        NoEntity(r, "order", id)
                        Return
                    End If
                    Dim entry = CType(Unwrap(body), JObject)
                    If order("status_histories") Is Nothing Then order("status_histories") = New JArray
                    entry("created_at") = Now()
                    CType(order("status_histories"), JArray).Add(entry)
                    If entry("status") IsNot Nothing Then order("status") = entry("status")
                    r.Json(200, True)
                    Return
                End If
                Dim list = If(body.Type = JTokenType.Object AndAlso CType(body, JObject).Count = 1 AndAlso CType(body, JObject).Properties().First().Value.Type = JTokenType.Array,
                              CType(body, JObject).Properties().First().Value, Nothing)
                If list IsNot Nothing Then
                    ' products/base-prices {"prices": [...]}, inventory/source-items {"sourceItems": [...]}: kept by sku (and source)
                    For Each item As JObject In list.OfType(Of JObject)()
                        Dim existing = Store.Records(key).FirstOrDefault(Function(o) Text(o("sku")) = Text(item("sku")) AndAlso Text(o("source_code")) = Text(item("source_code")) AndAlso Text(o("store_id")) = Text(item("store_id")))
                        If existing Is Nothing Then Store.Records(key).Add(CType(item.DeepClone(), JObject)) Else Store.Merge(existing, item)
                    Next
                    r.Json(200, New JArray)
                    Return
                End If
                Dim entity = CType(Unwrap(body), JObject)
                Dim rec As JObject = Nothing
                If id IsNot Nothing Then rec = Store.Find(key, idField, id)
                If rec Is Nothing AndAlso entity(idField) IsNot Nothing AndAlso entity(idField).Type <> JTokenType.Null Then rec = Store.Find(key, idField, Text(entity(idField)))
                If rec Is Nothing AndAlso r.Method = "PUT" AndAlso idField <> "sku" Then
                    NoEntity(r, resource, id)
                    Return
                End If
                If rec Is Nothing Then
                    rec = CType(entity.DeepClone(), JObject)
                    Dim n = Store.NextId(key)
                    rec("id") = n
                    If idField = "entity_id" Then rec("entity_id") = n
                    If resource = "orders" AndAlso rec("increment_id") Is Nothing Then rec("increment_id") = (100000000 + n).ToString()
                    If resource = "invoices" AndAlso rec("increment_id") Is Nothing Then rec("increment_id") = (100000000 + n).ToString()
                    rec("created_at") = Now()
                    Store.Records(key).Add(rec)
                Else
                    Store.Merge(rec, entity)
                End If
                rec("updated_at") = Now()
                r.Json(200, rec)
            Case "DELETE"
                Dim rec = Store.Find(key, idField, id)
                If rec Is Nothing Then NoEntity(r, resource, id) Else Store.Records(key).Remove(rec) : r.Json(200, True)
        End Select
    End Sub

    Private Sub NoEntity(r As Req, what As String, id As String)
        r.Json(404, New JObject From {{"message", "The entity that was requested doesn't exist. Verify the entity and try again."}, {"parameters", New JObject From {{"resource", what}, {"id", id}}}})
    End Sub

    ''' <summary>searchCriteria[filter_groups][g][filters][f][field|value|condition_type], pageSize, currentPage, sortOrders.</summary>
    Private Sub Search(r As Req, records As List(Of JObject))
        Dim q = r.Query
        Dim groups As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, String()))
        Dim pattern As New RegularExpressions.Regex("^searchCriteria\[filter_?[gG]roups\]\[(\d+)\]\[filters\]\[(\d+)\]\[(field|value|condition_?[tT]ype)\]$")
        For Each name As String In q.AllKeys
            If name Is Nothing Then Continue For
            Dim m = pattern.Match(name)
            If Not m.Success Then Continue For
            Dim g = CInt(m.Groups(1).Value), f = CInt(m.Groups(2).Value)
            If Not groups.ContainsKey(g) Then groups(g) = New SortedDictionary(Of Integer, String())
            If Not groups(g).ContainsKey(f) Then groups(g)(f) = {Nothing, Nothing, "eq"}
            Dim part = m.Groups(3).Value.ToLowerInvariant()
            groups(g)(f)(If(part = "field", 0, If(part = "value", 1, 2))) = q(name)
        Next
        Dim list As IEnumerable(Of JObject) = records
        For Each group In groups.Values
            Dim filters = group.Values.ToList()
            list = list.Where(Function(o) filters.Any(Function(f) Matches(o, f(0), f(1), f(2))))
        Next
        ' Only the first sortOrders entry is read, while Magento applies each given entry in turn,
        ' so a second sort key never breaks ties here.
        Dim sortField = q("searchCriteria[sortOrders][0][field]")
        Dim all = list.ToList()
        If sortField IsNot Nothing Then
            all = all.OrderBy(Function(o) Text(Lookup(o, sortField)), Comparer(Of String).Create(AddressOf CompareValues)).ToList()
            If String.Equals(q("searchCriteria[sortOrders][0][direction]"), "DESC", StringComparison.OrdinalIgnoreCase) Then all.Reverse()
        End If
        Dim size = IntParam(q("searchCriteria[pageSize]"), 0)
        Dim page = Math.Max(1, IntParam(q("searchCriteria[currentPage]"), 1))
        Dim items = If(size > 0, all.Skip((page - 1) * size).Take(size), all)
        Dim criteria As New JObject From {{"filter_groups", New JArray(groups.Values.Select(Function(g) New JObject From {{"filters", New JArray(g.Values.Select(Function(f) New JObject From {{"field", f(0)}, {"value", f(1)}, {"condition_type", f(2)}}))}}))}}
        If size > 0 Then criteria("page_size") = size : criteria("current_page") = page
        r.Json(200, New JObject From {{"items", New JArray(items)}, {"search_criteria", criteria}, {"total_count", all.Count}})
    End Sub

    Private Function Matches(o As JObject, field As String, value As String, condition As String) As Boolean
        If field Is Nothing Then Return True
        Dim token = Lookup(o, field)
        If token Is Nothing Then
            ' custom attributes: [{"attribute_code": field, "value": ...}]
            Dim attr = If(o("custom_attributes"), New JArray()).OfType(Of JObject)().FirstOrDefault(Function(a) Text(a("attribute_code")) = field)
            If attr IsNot Nothing Then token = attr("value")
        End If
        Dim stored = Text(token)
        Select Case condition.ToLowerInvariant()
            Case "eq" : Return stored IsNot Nothing AndAlso CompareValues(stored, value) = 0
            Case "neq" : Return stored Is Nothing OrElse CompareValues(stored, value) <> 0
            Case "gt" : Return stored IsNot Nothing AndAlso CompareValues(stored, value) > 0
            Case "gteq", "from" : Return stored IsNot Nothing AndAlso CompareValues(stored, value) >= 0
            Case "lt" : Return stored IsNot Nothing AndAlso CompareValues(stored, value) < 0
            Case "lteq", "to" : Return stored IsNot Nothing AndAlso CompareValues(stored, value) <= 0
            Case "in" : Return stored IsNot Nothing AndAlso value.Split(","c).Any(Function(v) CompareValues(stored, v.Trim()) = 0)
            Case "nin" : Return stored Is Nothing OrElse Not value.Split(","c).Any(Function(v) CompareValues(stored, v.Trim()) = 0)
            Case "null" : Return stored Is Nothing
            Case "notnull" : Return stored IsNot Nothing
            Case "like", "nlike"
                Dim rx = "^" & RegularExpressions.Regex.Escape(value).Replace("%", ".*").Replace("_", ".") & "$"
                Dim hit = stored IsNot Nothing AndAlso RegularExpressions.Regex.IsMatch(stored, rx, RegularExpressions.RegexOptions.IgnoreCase Or RegularExpressions.RegexOptions.Singleline)
                Return If(condition = "like", hit, Not hit)
            Case "finset" : Return stored IsNot Nothing AndAlso stored.Split(","c).Contains(value)
            Case Else : Return False
        End Select
    End Function

    ''' <summary>GET categories: the stored categories as a tree under their root (parent_id 0 or missing).</summary>
    Private Function CategoryTree() As JToken
        Dim all = Store.Records("magento2/categories")
        Dim build As Func(Of JObject, JObject) = Nothing
        build = Function(c)
                    Dim node = CType(c.DeepClone(), JObject)
                    node("children_data") = New JArray(all.Where(Function(x) Text(x("parent_id")) = Text(c("id"))).Select(Function(x) build(x)))
                    Return node
                End Function
        Dim root = all.FirstOrDefault(Function(c) Text(c("parent_id")) Is Nothing OrElse Text(c("parent_id")) = "0")
        If root Is Nothing Then Return New JObject From {{"message", "No such entity."}}
        Return build(root)
    End Function
End Module

''' <summary>Splynx REST (api/2.0/admin/...) with its admin sign-in, under /splynx.</summary>
Public Module Splynx
    Private ReadOnly Tokens As New HashSet(Of String)

    Public Sub Handle(r As Req, parts As String())
        ' parts: api, 2.0, admin, group, resource[, id]
        If parts.Length < 5 OrElse parts(0) <> "api" Then
            r.Json(404, New JObject From {{"error", New JObject From {{"message", "Not found"}, {"code", 404}}}})
            Return
        End If
        Dim segs = parts.Skip(3).ToList()
        If segs(0) = "auth" AndAlso segs(1) = "tokens" Then
            SignIn(r)
            Return
        End If
        Dim auth = If(r.Header("Authorization"), "")
        Dim m = RegularExpressions.Regex.Match(auth, "access_token=([^,\)\s]+)")
        ' Only whether the token was issued is checked. The expiration times that SignIn reports
        ' are never enforced, unlike Splynx, so an access token stays valid for the whole run.
        If Not m.Success OrElse Not Tokens.Contains(m.Groups(1).Value) Then
            r.Json(401, New JObject From {{"error", New JObject From {{"message", "Unauthorized"}, {"code", 401}}}})
            Return
        End If
        Dim id As String = If(segs.Count > 2, segs(2), Nothing)
        Dim key = "splynx/" & segs(0) & "/" & segs(1)
        Dim records = Store.Records(key)
        Select Case r.Method
            Case "GET"
                If id IsNot Nothing Then
                    Dim rec = Store.Find(key, "id", id)
                    If rec Is Nothing Then r.Json(404, New JObject From {{"error", New JObject From {{"message", "Not found"}, {"code", 404}}}}) Else r.Json(200, rec)
                Else
                    r.Json(200, New JArray(Filter(r.Query, records)))
                End If
            Case "POST", "PUT"
                Dim body = CType(r.JsonBody(), JObject)
                If id Is Nothing Then
                    Dim rec = CType(body.DeepClone(), JObject)
                    rec("id") = Store.NextId(key)
                    records.Add(rec)
                    r.Json(201, rec)
                Else
                    Dim rec = Store.Find(key, "id", id)
                    If rec Is Nothing Then
                        r.Json(404, New JObject From {{"error", New JObject From {{"message", "Not found"}, {"code", 404}}}})
                    Else
                        Store.Merge(rec, body)
                        r.Json(If(r.Method = "PUT", 202, 200), rec)
                    End If
                End If
            Case "DELETE"
                Dim rec = Store.Find(key, "id", id)
                If rec IsNot Nothing Then records.Remove(rec)
                r.Text(If(rec Is Nothing, 404, 204), "")
        End Select
    End Sub

    ''' <summary>POST auth/tokens {"auth_type": "admin", "login", "password"}: hands out a token pair.</summary>
    Private Sub SignIn(r As Req)
        Dim body = CType(r.JsonBody(), JObject)
        ' Any non-empty login and password are accepted here, while Splynx checks them against its
        ' administrator accounts.
        If body Is Nothing OrElse String.IsNullOrEmpty(Text(body("login"))) OrElse String.IsNullOrEmpty(Text(body("password"))) Then
            r.Json(401, New JObject From {{"error", New JObject From {{"message", "Login or password is incorrect"}, {"code", 401}}}})
            Return
        End If
        Dim access = Guid.NewGuid().ToString("N"), refresh = Guid.NewGuid().ToString("N")
        Tokens.Add(access)
        Dim nowUnix = CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds)
        r.Json(201, New JObject From {{"access_token", access}, {"refresh_token", refresh}, {"access_token_expiration", nowUnix + 1800},
                                      {"refresh_token_expiration", nowUnix + 86400}, {"permissions", New JObject}})
    End Sub

    ''' <summary>main_attributes[field][0]=operator, [1]=value (or [1][i] for IN); additional_attributes likewise.</summary>
    Private Function Filter(q As Specialized.NameValueCollection, records As List(Of JObject)) As IEnumerable(Of JObject)
        Dim crit As New Dictionary(Of String, String())
        Dim pattern As New RegularExpressions.Regex("^(main_attributes|additional_attributes)\[([^\]]+)\]\[(0|1)\](\[\d+\])?$")
        For Each name As String In q.AllKeys
            If name Is Nothing Then Continue For
            Dim m = pattern.Match(name)
            If Not m.Success Then Continue For
            Dim k = m.Groups(1).Value & "|" & m.Groups(2).Value
            If Not crit.ContainsKey(k) Then crit(k) = {"=", ""}
            Dim i = CInt(m.Groups(3).Value)
            crit(k)(i) = If(m.Groups(4).Success AndAlso crit(k)(i) <> "", crit(k)(i) & ",", "") & q(name)
        Next
        Dim list As IEnumerable(Of JObject) = records
        For Each c In crit
            Dim field = c.Key.Split("|"c)(1), op = c.Value(0).ToUpperInvariant(), value = c.Value(1)
            Dim isAdditional = c.Key.StartsWith("additional")
            list = list.Where(Function(o)
                                  Dim stored = Text(If(isAdditional, Lookup(o, "additional_attributes." & field), Lookup(o, field)))
                                  Select Case op
                                      Case "=" : Return CompareValues(stored, value) = 0
                                      Case "!=", "<>" : Return CompareValues(stored, value) <> 0
                                      Case "<" : Return stored IsNot Nothing AndAlso CompareValues(stored, value) < 0
                                      Case "<=" : Return stored IsNot Nothing AndAlso CompareValues(stored, value) <= 0
                                      Case ">" : Return stored IsNot Nothing AndAlso CompareValues(stored, value) > 0
                                      Case ">=" : Return stored IsNot Nothing AndAlso CompareValues(stored, value) >= 0
                                      Case "IN" : Return value.Split(","c).Any(Function(v) CompareValues(stored, v) = 0)
                                      Case "LIKE" : Return stored IsNot Nothing AndAlso stored.IndexOf(value.Trim("%"c), StringComparison.OrdinalIgnoreCase) >= 0
                                      Case Else : Return False
                                  End Select
                              End Function)
        Next
        Return list
    End Function
End Module
