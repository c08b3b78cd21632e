' Stand-in hosts: the Xero accounting API with its sign-in (identity) and connections, and the MYOB
' AccountRight API (company files, their resources, $filter/$orderby/$top/$skip) with the MYOB sign-in.
Imports System.Text.RegularExpressions

''' <summary>Sign-in stand-in shared by Xero and MYOB: codes handed out on authorize, traded once for tokens.</summary>
Public Module OAuth
    Private ReadOnly Codes As New HashSet(Of String)
    Private ReadOnly RefreshTokens As New HashSet(Of String)

    ''' <summary>GET authorize?redirect_uri=..&amp;state=..: signs in at once and sends the browser back with a code.</summary>
    Public Sub Authorize(r As Req)
        ' Unlike the Xero and MYOB sign-in pages, nothing is shown and neither client_id, scope
        ' nor the user's consent is asked for: any request with a redirect_uri gets a fresh code
        ' at once.
        Dim redirect = r.Query("redirect_uri")
        If String.IsNullOrEmpty(redirect) Then
            r.Text(400, "redirect_uri is required")
            Return
        End If
        Dim code = Guid.NewGuid().ToString("N")
        Codes.Add(code)
        Dim target = redirect & If(redirect.Contains("?"), "&", "?") & "code=" & code
        If r.Query("state") IsNot Nothing Then target &= "&state=" & Uri.EscapeDataString(r.Query("state"))
        r.Redirect(target)
    End Sub

    ''' <summary>POST token (form): grant_type authorization_code with a handed-out code, or refresh_token with a handed-out refresh token.</summary>
    Public Sub Token(r As Req, extra As JObject)
        ' The client's ID and secret are never read, though both services require them to trade a
        ' code; only the grant type and the code or refresh token decide the answer. Each code and
        ' refresh token works once, because Remove gives False the second time, so a client must
        ' keep the new refresh token from every answer.
        Dim form = Web.HttpUtility.ParseQueryString(r.Body)
        Dim grant = form("grant_type")
        Dim ok As Boolean
        If grant = "authorization_code" Then
            ok = Codes.Remove(If(form("code"), ""))
        ElseIf grant = "refresh_token" Then
            ok = RefreshTokens.Remove(If(form("refresh_token"), ""))
        End If
        If Not ok Then
            r.Json(400, New JObject From {{"error", "invalid_grant"}})
            Return
        End If
        Dim refresh = Guid.NewGuid().ToString("N")
        RefreshTokens.Add(refresh)
        Dim answer As New JObject From {{"access_token", Guid.NewGuid().ToString("N")}, {"refresh_token", refresh}, {"token_type", "Bearer"}, {"expires_in", 1800}}
        If extra IsNot Nothing Then answer.Merge(extra)
        r.Json(200, answer)
    End Sub
End Module

''' <summary>Xero under /xero: api.xro/2.0/&lt;Resource&gt;[/&lt;id&gt;], identity/connect/authorize|token, connections.</summary>
Public Module Xero

    ''' <summary>
    ''' No request that reaches this handler is checked for an Authorization bearer token or a
    ''' xero-tenant-id header, both of which Xero's API requires; the access tokens from Token are
    ''' never looked at again.
    ''' </summary>
    Public Sub Handle(r As Req, parts As String())
        Dim path = String.Join("/", parts).ToLowerInvariant()
        If path = "identity/connect/authorize" Then
            OAuth.Authorize(r)
        ElseIf path = "identity/connect/token" Then
            OAuth.Token(r, New JObject From {{"id_token", Guid.NewGuid().ToString("N")}, {"scope", "offline_access accounting.transactions accounting.contacts"}})
        ElseIf path = "connections" Then
            ' one connection per organisation held
            r.Json(200, New JArray(Store.Records("xero/organisation").Select(Function(o) New JObject From {
                {"id", o("OrganisationID")}, {"tenantId", o("OrganisationID")}, {"tenantType", "ORGANISATION"}, {"tenantName", o("Name")}, {"createdDateUtc", o("CreatedDateUTC")}})))
        ElseIf parts.Length >= 3 AndAlso parts(0) = "api.xro" Then
            Api(r, parts(2), If(parts.Length > 3, parts(3), Nothing))
        Else
            r.Text(404, "The resource you're looking for cannot be found")
        End If
    End Sub

    Private Function IdField(resource As String) As String
        If resource.Equals("Organisation", StringComparison.OrdinalIgnoreCase) Then Return "OrganisationID"
        If resource.Equals("Currencies", StringComparison.OrdinalIgnoreCase) Then Return "Code"
        If resource.Equals("TaxRates", StringComparison.OrdinalIgnoreCase) Then Return "TaxType"
        Return If(resource.EndsWith("ies"), resource.Substring(0, resource.Length - 3) & "y", resource.TrimEnd("s"c)) & "ID"
    End Function

    Private Sub Api(r As Req, resource As String, id As String)
        ' Any resource name is accepted and gets its own list on first use, where Xero answers 404
        ' for an endpoint it lacks; the first spelling seen is kept, so a later "invoices" and
        ' "Invoices" share one list and one root name.
        Dim known = Store.Records("xero/names").FirstOrDefault(Function(o) String.Equals(CStr(o("n")), resource, StringComparison.OrdinalIgnoreCase))
        If known Is Nothing Then Store.Records("xero/names").Add(New JObject From {{"n", resource}}) Else resource = CStr(known("n"))
        Dim key = "xero/" & resource.ToLowerInvariant()
        Dim idField = Xero.IdField(resource)
        Dim root = If(resource.Equals("Organisation", StringComparison.OrdinalIgnoreCase), "Organisations", resource)
        Dim records = Store.Records(key)
        If r.Method = "GET" Then
            Dim list As IEnumerable(Of JObject) = records
            If id IsNot Nothing Then
                list = list.Where(Function(o) String.Equals(Text(o(idField)), id, StringComparison.OrdinalIgnoreCase) OrElse
                                              (resource = "Invoices" AndAlso Text(o("InvoiceNumber")) = id))
                If Not list.Any() Then
                    r.Json(404, New JObject From {{"Title", "Not Found"}, {"Detail", "The resource you're looking for cannot be found"}, {"Status", 404}})
                    Return
                End If
            Else
                list = Filter(r, list, resource)
            End If
            r.Json(200, Envelope(root, list))
            Return
        End If
        ' POST and PUT act alike here, each creating a record without a known ID and updating one
        ' with it, whereas in Xero PUT only creates and POST creates or updates.
        If r.Method <> "POST" AndAlso r.Method <> "PUT" Then
            r.Json(405, New JObject From {{"Title", "Method not allowed"}, {"Status", 405}})
            Return
        End If
        ' The body is one record, an array, or {"Resource": [...]}.
        Dim body = r.JsonBody()
        Dim incoming As IEnumerable(Of JObject)
        If body.Type = JTokenType.Array Then
            incoming = body.OfType(Of JObject)()
        ElseIf TypeOf CType(body, JObject).GetValue(root, StringComparison.OrdinalIgnoreCase) Is JArray Then
            incoming = CType(body, JObject).GetValue(root, StringComparison.OrdinalIgnoreCase).OfType(Of JObject)()
        Else
            incoming = {CType(body, JObject)}
        End If
        Dim saved As New List(Of JObject)
        For Each item In incoming.ToList()
            ' Xero reads a null field as one not sent.
            item.Descendants().OfType(Of JProperty)().Where(Function(p) p.Value.Type = JTokenType.Null).ToList().ForEach(Sub(p) p.Remove())
            Dim wantedId = If(id, Text(item(idField)))
            Dim rec = If(wantedId Is Nothing, Nothing, records.FirstOrDefault(Function(o) String.Equals(Text(o(idField)), wantedId, StringComparison.OrdinalIgnoreCase)))
            If rec Is Nothing AndAlso wantedId IsNot Nothing AndAlso id IsNot Nothing Then
                r.Json(404, New JObject From {{"Title", "Not Found"}, {"Status", 404}})
                Return
            End If
            If rec Is Nothing Then
                rec = CType(item.DeepClone(), JObject)
                If rec(idField) Is Nothing Then rec(idField) = If(idField = "Code" OrElse idField = "TaxType", Text(item("Name")), Guid.NewGuid().ToString())
                If resource = "Organisation" Then rec("CreatedDateUTC") = Now()
                Created(resource, rec)
                records.Add(rec)
            Else
                Store.Merge(rec, item)
            End If
            If resource = "Invoices" OrElse resource = "CreditNotes" Then Totals(rec)
            rec("UpdatedDateUTC") = Now()
            saved.Add(rec)
        Next
        r.Json(200, Envelope(root, saved))
    End Sub

    ''' <summary>What Xero fills in on a new record: contact links by ID or name, numbers, statuses, payment effects.</summary>
    Private Sub Created(resource As String, rec As JObject)
        If TypeOf rec("Contact") Is JObject Then
            Dim link = CType(rec("Contact"), JObject)
            Dim contact = Store.Find("xero/contacts", "ContactID", Text(link("ContactID")))
            If contact Is Nothing AndAlso Text(link("Name")) IsNot Nothing Then
                contact = Store.Find("xero/contacts", "Name", Text(link("Name")))
                If contact Is Nothing Then
                    contact = New JObject From {{"ContactID", Guid.NewGuid().ToString()}, {"Name", link("Name")}, {"ContactStatus", "ACTIVE"}, {"UpdatedDateUTC", Now()}}
                    Store.Records("xero/contacts").Add(contact)
                End If
            End If
            If contact IsNot Nothing Then rec("Contact") = New JObject From {{"ContactID", contact("ContactID")}, {"Name", contact("Name")}}
        End If
        Select Case resource
            Case "Contacts"
                If rec("ContactStatus") Is Nothing Then rec("ContactStatus") = "ACTIVE"
            Case "Invoices", "CreditNotes"
                If rec("Status") Is Nothing Then rec("Status") = "DRAFT"
                Dim numberField = If(resource = "Invoices", "InvoiceNumber", "CreditNoteNumber")
                If rec(numberField) Is Nothing AndAlso Text(rec("Type")) <> "ACCPAY" Then rec(numberField) = If(resource = "Invoices", "INV-", "CN-") & Store.NextId("xero/" & numberField).ToString("0000")
            Case "Payments"
                Dim invoice = Store.Find("xero/invoices", "InvoiceID", Text(Lookup(rec, "Invoice.InvoiceID")))
                If invoice Is Nothing Then invoice = Store.Find("xero/invoices", "InvoiceNumber", Text(Lookup(rec, "Invoice.InvoiceNumber")))
                If invoice IsNot Nothing Then
                    Dim amount = If(rec("Amount") Is Nothing, 0D, CDec(rec("Amount")))
                    invoice("AmountPaid") = If(invoice("AmountPaid") Is Nothing, 0D, CDec(invoice("AmountPaid"))) + amount
                    Totals(invoice)
                    rec("Invoice") = New JObject From {{"InvoiceID", invoice("InvoiceID")}, {"InvoiceNumber", invoice("InvoiceNumber")}}
                End If
                If rec("Status") Is Nothing Then rec("Status") = "AUTHORISED"
        End Select
    End Sub

    ''' <summary>Line amounts, sub total, total and amount due from the lines (tax as given).</summary>
    Private Sub Totals(rec As JObject)
        Dim subTotal As Decimal = 0
        For Each line As JObject In If(rec("LineItems"), New JArray()).OfType(Of JObject)()
            If line("LineAmount") Is Nothing AndAlso line("UnitAmount") IsNot Nothing Then
                line("LineAmount") = Math.Round(If(line("Quantity") Is Nothing, 1D, CDec(line("Quantity"))) * CDec(line("UnitAmount")), 2)
            End If
            If line("LineAmount") IsNot Nothing Then subTotal += CDec(line("LineAmount"))
        Next
        ' Tax is taken from TotalTax as sent, never worked out from the lines' tax types as Xero
        ' does; for example, lines of 2 × 10.00 and 5.00 with TotalTax 2.50 give SubTotal 25.00
        ' and Total 27.50, and with no TotalTax the Total is 25.00.
        Dim tax = If(rec("TotalTax") Is Nothing, 0D, CDec(rec("TotalTax")))
        rec("SubTotal") = subTotal
        rec("Total") = subTotal + tax
        Dim paid = If(rec("AmountPaid") Is Nothing, 0D, CDec(rec("AmountPaid")))
        rec("AmountDue") = subTotal + tax - paid
        If paid > 0 AndAlso subTotal + tax - paid <= 0 Then rec("Status") = "PAID"
    End Sub

    Private Function Envelope(root As String, list As IEnumerable(Of JObject)) As JObject
        Return New JObject From {{"Id", Guid.NewGuid().ToString()}, {"Status", "OK"}, {"ProviderName", "HostStandIn"},
                                 {"DateTimeUTC", "/Date(" & CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalMilliseconds) & ")/"}, {root, New JArray(list)}}
    End Function

    ''' <summary>IDs, Statuses, ContactIDs, InvoiceNumbers, If-Modified-Since, where (Field==value joined by AND/OR), order, page (100 a page).</summary>
    Private Function Filter(r As Req, list As IEnumerable(Of JObject), resource As String) As IEnumerable(Of JObject)
        Dim q = r.Query
        If q("IDs") IsNot Nothing Then list = list.Where(Function(o) FieldIs(o, IdField(resource), q("IDs")))
        If q("Statuses") IsNot Nothing Then list = list.Where(Function(o) FieldIs(o, "Status", q("Statuses")))
        If q("ContactIDs") IsNot Nothing Then list = list.Where(Function(o) FieldIs(o, "Contact.ContactID", q("ContactIDs")))
        If q("InvoiceNumbers") IsNot Nothing Then list = list.Where(Function(o) FieldIs(o, "InvoiceNumber", q("InvoiceNumbers")))
        Dim since = r.Header("If-Modified-Since")
        If since IsNot Nothing Then list = list.Where(Function(o) DateFrom(o, "UpdatedDateUTC", since, True))
        If q("where") IsNot Nothing Then
            Dim where = q("where")
            list = list.Where(Function(o) Where_(o, where))
        End If
        If q("order") IsNot Nothing Then
            Dim parts = q("order").Split(" "c)
            Dim ordered = list.OrderBy(Function(o) Text(Lookup(o, parts(0))), Comparer(Of String).Create(AddressOf CompareValues)).ToList()
            If parts.Length > 1 AndAlso parts(1).Equals("DESC", StringComparison.OrdinalIgnoreCase) Then ordered.Reverse()
            list = ordered
        End If
        If q("page") IsNot Nothing Then list = list.Skip((Math.Max(1, IntParam(q("page"), 1)) - 1) * 100).Take(100)
        Return list.ToList()
    End Function

    ''' <summary>Xero's where: clauses such as Name=="A", Contact.ContactID==Guid("..."), Date>=DateTime(2024,01,31), Name.Contains("x"), joined by AND / OR (AND first).</summary>
    Private Function Where_(o As JObject, where As String) As Boolean
        Return Regex.Split(where, "\s+(?:OR|\|\|)\s+", RegexOptions.IgnoreCase).Any(
            Function(anyPart) Regex.Split(anyPart, "\s+(?:AND|&&)\s+", RegexOptions.IgnoreCase).All(Function(c) Clause(o, Bare(c))))
    End Function

    ''' <summary>A clause without the grouping parentheses around it (a method call keeps its own).</summary>
    Private Function Bare(c As String) As String
        c = c.Trim()
        While c.StartsWith("(") AndAlso c.Count(Function(x) x = "("c) > c.Count(Function(x) x = ")"c)
            c = c.Substring(1).Trim()
        End While
        While c.EndsWith(")") AndAlso c.Count(Function(x) x = ")"c) > c.Count(Function(x) x = "("c)
            c = c.Substring(0, c.Length - 1).Trim()
        End While
        While c.StartsWith("(") AndAlso c.EndsWith(")")
            c = c.Substring(1, c.Length - 2).Trim()
        End While
        Return c
    End Function

    Private Function Clause(o As JObject, c As String) As Boolean
        Dim m = Regex.Match(c, "^([\w.]+)\.(Contains|StartsWith|EndsWith)\(""(.*)""\)$", RegexOptions.IgnoreCase)
        If m.Success Then
            Dim field = If(Text(Lookup(o, m.Groups(1).Value)), "")
            Select Case m.Groups(2).Value.ToLowerInvariant()
                Case "contains" : Return field.IndexOf(m.Groups(3).Value, StringComparison.OrdinalIgnoreCase) >= 0
                Case "startswith" : Return field.StartsWith(m.Groups(3).Value, StringComparison.OrdinalIgnoreCase)
                Case Else : Return field.EndsWith(m.Groups(3).Value, StringComparison.OrdinalIgnoreCase)
            End Select
        End If
        m = Regex.Match(c, "^([\w.]+)\s*(==|!=|>=|<=|>|<)\s*(.+)$")
        If Not m.Success Then Return False
        Dim value = m.Groups(3).Value.Trim()
        Dim dm = Regex.Match(value, "^DateTime\((\d+),\s*(\d+),\s*(\d+)\)$", RegexOptions.IgnoreCase)
        If dm.Success Then
            value = New DateTime(CInt(dm.Groups(1).Value), CInt(dm.Groups(2).Value), CInt(dm.Groups(3).Value)).ToString("yyyy-MM-dd")
        Else
            value = Regex.Replace(value, "^Guid\(""(.*)""\)$", "$1", RegexOptions.IgnoreCase).Trim(""""c)
        End If
        Dim stored = Text(Lookup(o, m.Groups(1).Value))
        If value = "null" Then Return If(m.Groups(2).Value = "==", stored Is Nothing, stored IsNot Nothing)
        If stored Is Nothing Then Return m.Groups(2).Value = "!="
        Dim cmp = CompareValues(stored, value)
        Select Case m.Groups(2).Value
            Case "==" : Return cmp = 0
            Case "!=" : Return cmp <> 0
            Case ">=" : Return cmp >= 0
            Case "<=" : Return cmp <= 0
            Case ">" : Return cmp > 0
            Case Else : Return cmp < 0
        End Select
    End Function
End Module

''' <summary>
''' MYOB AccountRight: the API on port 8080 at /accountright (the local route) and at /myob/accountright
''' (the Live route), the sign-in at /myob/oauth2/... . GET of the API root lists the company files; a
''' POST there with {"Name", "Username", "Password"} opens a new one (how a run seeds it).
''' </summary>
Public Module Myob

    Public Sub Handle(r As Req)
        If r.Segments.Length = 0 OrElse Not r.Segments(0).Equals("accountright", StringComparison.OrdinalIgnoreCase) Then
            r.Text(404, "not found")
            Return
        End If
        Api(r, r.Rest(1), r.BaseUrl & "/accountright")
    End Sub

    Public Sub HandleLive(r As Req, parts As String())
        Dim path = String.Join("/", parts).ToLowerInvariant()
        If path = "oauth2/account/authorize" Then
            OAuth.Authorize(r)
        ElseIf path = "oauth2/v1/authorize" Then
            OAuth.Token(r, New JObject From {{"scope", "CompanyFile"}, {"user", New JObject From {{"uid", Guid.NewGuid().ToString()}, {"username", "standin"}}}})
        ElseIf path = "oauth2/account/logoff" Then
            r.Text(200, "Signed out")
        ElseIf parts.Length > 0 AndAlso parts(0).Equals("accountright", StringComparison.OrdinalIgnoreCase) Then
            Api(r, parts.Skip(1).ToArray(), r.BaseUrl & "/myob/accountright")
        Else
            r.Text(404, "not found")
        End If
    End Sub

    Private Sub Errors(r As Req, status As Integer, message As String)
        r.Json(status, New JObject From {{"Errors", New JArray(New JObject From {{"Name", "Error"}, {"Message", message}, {"AdditionalDetails", ""}, {"ErrorCode", status}, {"Severity", "Error"}})}})
    End Sub

    Private Sub Api(r As Req, parts As String(), baseUrl As String)
        Dim files = Store.Records("myob/companyfiles")
        If parts.Length = 0 Then
            If r.Method = "POST" Then
                Dim body = CType(r.JsonBody(), JObject)
                Dim cf As New JObject From {{"Id", Guid.NewGuid().ToString()}, {"Name", body("Name")}, {"LibraryPath", If(body("LibraryPath"), body("Name"))},
                                            {"ProductVersion", If(body("ProductVersion"), "2023.1")}, {"Username", body("Username")}, {"Password", body("Password")}}
                files.Add(cf)
                r.Json(201, Listed(cf, baseUrl), New Dictionary(Of String, String) From {{"Location", baseUrl & "/" & CStr(cf("Id"))}})
            Else
                r.Json(200, New JArray(files.Select(Function(f) Listed(f, baseUrl))))
            End If
            Return
        End If
        Dim file = Store.Find("myob/companyfiles", "Id", parts(0))
        If file Is Nothing Then
            Errors(r, 404, "The company file " & parts(0) & " was not found")
            Return
        End If
        ' Only the company-file token is checked; neither x-myobapi-key nor a bearer token is
        ' asked for on either route, though MYOB's cloud API requires both. A file created without
        ' a Username takes no token at all.
        If Text(file("Username")) IsNot Nothing Then
            Dim wanted = Convert.ToBase64String(Encoding.UTF8.GetBytes(Text(file("Username")) & ":" & If(Text(file("Password")), "")))
            If r.Header("x-myobapi-cftoken") <> wanted Then
                Errors(r, 401, "Access denied: the company file user name or password is wrong")
                Return
            End If
        End If
        Dim route As New List(Of String)
        Dim uid As String = Nothing
        Dim afterUid As String = Nothing
        For Each p In parts.Skip(1)
            Dim g As Guid
            If uid Is Nothing AndAlso Guid.TryParse(p, g) Then
                uid = g.ToString()
            ElseIf uid Is Nothing Then
                route.Add(p)
            Else
                afterUid = p
            End If
        Next
        Dim routeText = String.Join("/", route)
        If route.Count = 0 Then
            ' GET <cf>/ : the company file's own resource list
            r.Json(200, New JArray(Store.Records("myob/routes").Where(Function(x) CStr(x("cf")) = CStr(file("Id"))).Select(Function(x) New JObject From {{"Name", x("route")}, {"Key", x("route")}, {"Uri", baseUrl & "/" & CStr(file("Id")) & "/" & CStr(x("route"))}})))
            Return
        End If
        Dim key = "myob/" & CStr(file("Id")) & "/" & routeText.ToLowerInvariant()
        If Not Store.Records("myob/routes").Any(Function(x) CStr(x("cf")) = CStr(file("Id")) AndAlso String.Equals(CStr(x("route")), routeText, StringComparison.OrdinalIgnoreCase)) Then
            Store.Records("myob/routes").Add(New JObject From {{"cf", file("Id")}, {"route", routeText}})
        End If
        Dim records = Store.Records(key)
        Dim resourceUri = baseUrl & "/" & CStr(file("Id")) & "/" & routeText
        Dim rec = If(uid Is Nothing, Nothing, Store.Find(key, "UID", uid))
        Select Case r.Method
            Case "GET"
                If uid Is Nothing Then
                    Range(r, records, resourceUri)
                ElseIf rec Is Nothing Then
                    Errors(r, 404, "No " & routeText & " with UID " & uid)
                ElseIf afterUid IsNot Nothing AndAlso afterUid.Equals("Photo", StringComparison.OrdinalIgnoreCase) Then
                    If Text(rec("Photo")) Is Nothing Then Errors(r, 404, "The item has no photo") Else r.Send(200, "image/jpeg", Convert.FromBase64String(Text(rec("Photo"))))
                Else
                    r.Json(200, rec)
                End If
            Case "POST"
                Dim body = CType(r.JsonBody(), JObject)
                Dim created = CType(body.DeepClone(), JObject)
                created("UID") = Guid.NewGuid().ToString()
                created("URI") = resourceUri & "/" & CStr(created("UID"))
                created("RowVersion") = Store.NextId("myob/rowversion").ToString()
                created("LastModified") = Now()
                FillLinks(CStr(file("Id")), created)
                If (routeText.StartsWith("Sale/", StringComparison.OrdinalIgnoreCase) OrElse routeText.StartsWith("Purchase/", StringComparison.OrdinalIgnoreCase)) AndAlso
                   Text(created("Number")) Is Nothing AndAlso Not routeText.EndsWith("Payment", StringComparison.OrdinalIgnoreCase) Then
                    created("Number") = Store.NextId("myob/" & CStr(file("Id")) & "/number/" & route(0)).ToString("00000000")
                End If
                records.Add(created)
                If routeText.Equals("Inventory/Item", StringComparison.OrdinalIgnoreCase) Then
                    ' the item's price matrix, under the item's UID, every level at the base selling price
                    Dim price = If(Lookup(created, "SellingDetails.BaseSellingPrice"), New JValue(0))
                    Dim levels As New JObject(From c In "ABCDEF" Select New JProperty("Level" & c, price))
                    Store.Records("myob/" & CStr(file("Id")) & "/inventory/itempricematrix").Add(New JObject From {{"UID", created("UID")}, {"Item", New JObject From {{"UID", created("UID")}, {"Number", created("Number")}}},
                        {"SellingPrices", New JArray(New JObject From {{"QuantityOver", 0}, {"Levels", levels}})}, {"RowVersion", created("RowVersion")}})
                End If
                r.Send(201, "application/json", New Byte() {}, New Dictionary(Of String, String) From {{"Location", CStr(created("URI"))}})
            Case "PUT"
                If rec Is Nothing Then
                    Errors(r, 404, "No " & routeText & " with UID " & uid)
                    Return
                End If
                Dim body = CType(r.JsonBody(), JObject)
                If Text(body("RowVersion")) IsNot Nothing AndAlso Text(body("RowVersion")) <> Text(rec("RowVersion")) Then
                    Errors(r, 409, "The record was changed by someone else (RowVersion " & Text(rec("RowVersion")) & ")")
                    Return
                End If
                Dim replaced = CType(body.DeepClone(), JObject)
                replaced("UID") = rec("UID")
                replaced("URI") = rec("URI")
                replaced("RowVersion") = Store.NextId("myob/rowversion").ToString()
                replaced("LastModified") = Now()
                FillLinks(CStr(file("Id")), replaced)
                records(records.IndexOf(rec)) = replaced
                r.Send(200, "application/json", New Byte() {}, New Dictionary(Of String, String) From {{"Location", CStr(replaced("URI"))}})
            Case "DELETE"
                If rec Is Nothing Then
                    Errors(r, 404, "No " & routeText & " with UID " & uid)
                Else
                    records.Remove(rec)
                    r.Send(200, "application/json", New Byte() {})
                End If
            Case Else
                Errors(r, 405, "Method not allowed")
        End Select
    End Sub

    ''' <summary>
    ''' As the API answers links ({"UID"} of a customer, item, tax code, ...): with the linked record's
    ''' DisplayID, Number, Code and Name (a card's company name, or "LastName, FirstName").
    ''' </summary>
    Private Sub FillLinks(fileId As String, record As JObject)
        For Each link In record.Descendants().OfType(Of JObject)().Where(Function(o) o("UID") IsNot Nothing).ToList()
            Dim uid = Text(link("UID"))
            Dim target = Store.Records("myob/routes").Where(Function(x) CStr(x("cf")) = fileId).
                SelectMany(Function(x) Store.Records("myob/" & fileId & "/" & CStr(x("route")).ToLowerInvariant())).FirstOrDefault(Function(o) Text(o("UID")) = uid)
            If target Is Nothing Then Continue For
            For Each field In {"DisplayID", "Number", "Code", "Name"}
                If link(field) Is Nothing AndAlso target(field) IsNot Nothing Then link(field) = target(field)
            Next
            If link("Name") Is Nothing Then link("Name") = If(Text(target("CompanyName")), (Text(target("LastName")) & ", " & Text(target("FirstName"))).Trim(","c, " "c))
        Next
    End Sub

    Private Function Listed(cf As JObject, baseUrl As String) As JObject
        Return New JObject From {{"Id", cf("Id")}, {"Name", cf("Name")}, {"LibraryPath", cf("LibraryPath")}, {"ProductVersion", cf("ProductVersion")}, {"Uri", baseUrl & "/" & CStr(cf("Id"))}}
    End Function

    ''' <summary>$filter, $orderby (field [desc], comma list), $skip, $top (400 unless given, at most 1000); {"Items", "NextPageLink", "Count"}.</summary>
    Private Sub Range(r As Req, records As List(Of JObject), resourceUri As String)
        Dim q = r.Query
        Dim list As IEnumerable(Of JObject) = records
        If Not String.IsNullOrEmpty(q("$filter")) Then
            Dim filter As ODataFilter
            Try
                filter = New ODataFilter(q("$filter"))
                list = records.Where(Function(o) filter.Matches(o)).ToList()
            Catch ex As FormatException
                Errors(r, 400, "The $filter could not be read: " & ex.Message)
                Return
            End Try
        End If
        Dim all = list.ToList()
        If Not String.IsNullOrEmpty(q("$orderby")) Then
            Dim cmp = Comparer(Of String).Create(AddressOf CompareValues)
            Dim ordered As IOrderedEnumerable(Of JObject) = Nothing
            For Each part In q("$orderby").Split(","c)
                Dim bits = part.Trim().Split(" "c)
                Dim field = bits(0).Replace("/", ".")
                Dim desc = bits.Length > 1 AndAlso bits(1).Equals("desc", StringComparison.OrdinalIgnoreCase)
                Dim keyOf = Function(o As JObject) Text(Lookup(o, field))
                If ordered Is Nothing Then
                    ordered = If(desc, all.OrderByDescending(keyOf, cmp), all.OrderBy(keyOf, cmp))
                Else
                    ordered = If(desc, ordered.ThenByDescending(keyOf, cmp), ordered.ThenBy(keyOf, cmp))
                End If
            Next
            all = ordered.ToList()
        End If
        Dim skip = Math.Max(0, IntParam(q("$skip"), 0))
        Dim top = Math.Max(1, Math.Min(1000, IntParam(q("$top"), 400)))
        Dim page As New JObject From {{"Items", New JArray(all.Skip(skip).Take(top))}, {"Count", all.Count}}
        page("NextPageLink") = If(skip + top < all.Count, CType(resourceUri & "?$skip=" & (skip + top) & "&$top=" & top, JToken), JValue.CreateNull())
        r.Json(200, page)
    End Sub
End Module
