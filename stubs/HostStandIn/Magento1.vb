' Stand-in host: the Magento 1 XML-RPC API (POST /magento1/...): login, endSession and call(session,
' "resource.action", args) over a store per resource: list (with Magento filters), info, create, update,
' delete, addComment, hold, unhold, cancel.
Imports System.Globalization

''' <summary>
''' Holds sessions and records in memory and answers each XML-RPC methodCall with a methodResponse
''' or a fault.
''' </summary>
Public Module Magento1
    Private ReadOnly Sessions As New HashSet(Of String)

    Private Class Fault
        Inherits Exception
        Public ReadOnly Code As Integer
        Public Sub New(code As Integer, message As String)
            MyBase.New(message)
            Me.Code = code
        End Sub
    End Class

    Public Sub Handle(r As Req)
        Dim answer As XElement
        Try
            Dim doc = XDocument.Parse(r.Body)
            Dim method = doc.Root.Element("methodName").Value.Trim()
            Dim args = doc.Root.Elements("params").Elements("param").Select(Function(p) FromXml(p.Element("value"))).ToList()
            answer = New XElement("params", New XElement("param", ToXml([Call](method, args))))
        Catch ex As Fault
            answer = FaultXml(ex.Code, ex.Message)
        Catch ex As Xml.XmlException
            answer = FaultXml(-32700, "parse error. not well formed")
        End Try
        r.Text(200, "<?xml version=""1.0"" encoding=""UTF-8""?>" & New XElement("methodResponse", answer).ToString(SaveOptions.DisableFormatting), "text/xml; charset=utf-8")
    End Sub

    Private Function FaultXml(code As Integer, message As String) As XElement
        Return New XElement("fault", ToXml(New JObject From {{"faultCode", code}, {"faultString", message}}))
    End Function

    Private Function [Call](method As String, args As List(Of JToken)) As JToken
        Select Case method
            Case "login"
                ' Any non-empty user and key log in here, unlike Magento, which checks them
                ' against its API users and enforces their role on each call.
                If args.Count < 2 OrElse String.IsNullOrEmpty(Text(args(0))) OrElse String.IsNullOrEmpty(Text(args(1))) Then Throw New Fault(2, "Access denied.")
                Dim session = Guid.NewGuid().ToString("N")
                ' These sessions last until endSession; Magento also expires them after its
                ' session timeout.
                Sessions.Add(session)
                Return session
            Case "endSession"
                Return Sessions.Remove(Text(args.FirstOrDefault()))
            Case "call"
                If args.Count < 2 OrElse Not Sessions.Contains(Text(args(0))) Then Throw New Fault(5, "Session expired. Try to relogin.")
                Dim callArgs As List(Of JToken) = If(args.Count > 2, If(args(2).Type = JTokenType.Array, args(2).ToList(), New List(Of JToken) From {args(2)}), New List(Of JToken))
                Return Resource(Text(args(1)), callArgs)
            Case Else
                Throw New Fault(-32601, "server error. requested method " & method & " does not exist.")
        End Select
    End Function

    ''' <summary>The field that names a record of the resource in info/update/... calls.</summary>
    Private Function IdFields(resource As String) As String()
        Select Case resource
            Case "sales_order", "sales_order_invoice", "sales_order_shipment", "sales_order_creditmemo" : Return {"increment_id", resource.Substring(resource.LastIndexOf("_"c) + 1) & "_id"}
            Case "catalog_product", "product" : Return {"product_id", "sku"}
            Case "customer" : Return {"customer_id", "email"}
            Case Else : Return {resource.Substring(resource.LastIndexOf("_"c) + 1) & "_id", "id"}
        End Select
    End Function

    Private Function Resource(method As String, args As List(Of JToken)) As JToken
        Dim dot = method.LastIndexOf("."c)
        If dot < 0 Then Throw New Fault(3, "Invalid api path.")
        Dim res = method.Substring(0, dot), action = method.Substring(dot + 1)
        Dim records = Store.Records("magento1/" & res)
        Dim ids = IdFields(res)
        Dim find = Function(id As JToken) As JObject
                       Dim text = Store.Text(id)
                       Dim rec = records.FirstOrDefault(Function(o) ids.Any(Function(f) Store.Text(o(f)) = text))
                       If rec Is Nothing Then Throw New Fault(100, "Requested " & res.Replace("_", " ") & " not exists.")
                       Return rec
                   End Function
        Select Case action
            Case "list", "items"
                Dim filters = If(args.Count > 0, TryCast(args(0), JObject), Nothing)
                Return New JArray(records.Where(Function(o) filters Is Nothing OrElse filters.Properties().All(Function(p) Matches(o, p.Name, p.Value))))
            Case "info"
                Return find(args(0))
            ' create works for any resource here, sales_order included, which Magento's API does
            ' not offer; invoice, shipment and credit memo creation skips Magento's checks of the
            ' order, its quantities and its totals.
            Case "create"
                Dim data = If(args.OfType(Of JObject)().LastOrDefault(), New JObject)
                Dim rec = CType(data.DeepClone(), JObject)
                Dim n = Store.NextId("magento1/" & res)
                rec(ids(1)) = n
                If res = "catalog_product" Then
                    rec("product_id") = n.ToString()
                    If args.Count >= 3 Then rec("type") = args(0) : rec("set") = args(1) : rec("sku") = args(2)
                ElseIf ids(0) = "increment_id" Then
                    If rec("increment_id") Is Nothing Then rec("increment_id") = (100000000 + n).ToString()
                    If res <> "sales_order" AndAlso args.Count > 0 AndAlso args(0).Type <> JTokenType.Object Then
                        ' invoice/shipment/creditmemo create(orderIncrementId, items, comment, ...)
                        Dim order = Store.Records("magento1/sales_order").FirstOrDefault(Function(o) Store.Text(o("increment_id")) = Store.Text(args(0)))
                        If order Is Nothing Then Throw New Fault(100, "Requested order not exists.")
                        rec("order_id") = order("order_id")
                        rec("order_increment_id") = order("increment_id")
                        If args.Count > 2 AndAlso args(2).Type = JTokenType.String Then rec("comments") = New JArray(New JObject From {{"comment", args(2)}})
                    End If
                End If
                If rec("created_at") Is Nothing Then rec("created_at") = Now().Replace("T", " ")
                rec("updated_at") = Now().Replace("T", " ")
                records.Add(rec)
                Return If(ids(0) = "increment_id", rec("increment_id"), CType(n, JToken))
            Case "update"
                Dim rec = find(args(0))
                If args.Count > 1 AndAlso args(1).Type = JTokenType.Object Then Store.Merge(rec, CType(args(1), JObject))
                rec("updated_at") = Now().Replace("T", " ")
                Return True
            Case "delete"
                records.Remove(find(args(0)))
                Return True
            Case "addComment"
                Dim rec = find(args(0))
                Dim entry As New JObject From {{"status", If(args.Count > 1, args(1), Nothing)}, {"comment", If(args.Count > 2, args(2), Nothing)},
                                               {"is_customer_notified", If(args.Count > 3, Store.Text(args(3)), "0")}, {"created_at", Now().Replace("T", " ")}}
                If rec("status_history") Is Nothing Then rec("status_history") = New JArray
                CType(rec("status_history"), JArray).Add(entry)
                If args.Count > 1 AndAlso Not String.IsNullOrEmpty(Store.Text(args(1))) Then rec("status") = args(1)
                Return True
            Case "hold", "unhold", "cancel"
                Dim rec = find(args(0))
                ' There is no check of whether the order can be held, released or cancelled, as
                ' Magento makes, and cancel leaves the order items untouched.
                Dim state = If(action = "hold", "holded", If(action = "cancel", "canceled", Store.Text(If(rec("hold_before_state"), "processing"))))
                If action = "hold" Then rec("hold_before_state") = rec("state")
                rec("state") = state
                rec("status") = state
                Return True
            Case Else
                Throw New Fault(3, "Invalid api path.")
        End Select
    End Function

    ''' <summary>A Magento filter on one field: a plain value, or {operator: value} (eq neq like nlike in nin null notnull gt lt gteq lteq moreq from to).</summary>
    Private Function Matches(o As JObject, field As String, condition As JToken) As Boolean
        Dim stored = Store.Text(o(field))
        If condition.Type <> JTokenType.Object Then Return stored IsNot Nothing AndAlso CompareValues(stored, Store.Text(condition)) = 0
        Return CType(condition, JObject).Properties().All(
            Function(p)
                Dim v = p.Value
                Dim list = If(v.Type = JTokenType.Array, v.Select(Function(x) Store.Text(x)), Store.Text(v).Split(","c).AsEnumerable())
                Select Case p.Name
                    Case "eq" : Return stored IsNot Nothing AndAlso CompareValues(stored, Store.Text(v)) = 0
                    Case "neq" : Return stored Is Nothing OrElse CompareValues(stored, Store.Text(v)) <> 0
                    Case "like", "nlike"
                        ' Only % is a wildcard here; Magento passes like to SQL, where _ also
                        ' matches any one character.
                        Dim rx = "^" & RegularExpressions.Regex.Escape(Store.Text(v)).Replace("%", ".*") & "$"
                        Dim hit = stored IsNot Nothing AndAlso RegularExpressions.Regex.IsMatch(stored, rx, RegularExpressions.RegexOptions.IgnoreCase)
                        Return If(p.Name = "like", hit, Not hit)
                    Case "in" : Return stored IsNot Nothing AndAlso list.Any(Function(x) CompareValues(stored, x) = 0)
                    Case "nin" : Return stored Is Nothing OrElse Not list.Any(Function(x) CompareValues(stored, x) = 0)
                    Case "null", "is" : Return stored Is Nothing
                    Case "notnull" : Return stored IsNot Nothing
                    Case "gt" : Return stored IsNot Nothing AndAlso CompareValues(stored, Store.Text(v)) > 0
                    Case "lt" : Return stored IsNot Nothing AndAlso CompareValues(stored, Store.Text(v)) < 0
                    Case "gteq", "moreq", "from" : Return stored IsNot Nothing AndAlso CompareValues(stored, Store.Text(v)) >= 0
                    Case "lteq", "to" : Return stored IsNot Nothing AndAlso CompareValues(stored, Store.Text(v)) <= 0
                    Case Else : Return False
                End Select
            End Function)
    End Function

    Private Function FromXml(value As XElement) As JToken
        If value Is Nothing Then Return JValue.CreateNull()
        Dim typed = value.Elements().FirstOrDefault()
        If typed Is Nothing Then Return value.Value
        Select Case typed.Name.LocalName
            Case "int", "i4", "i8" : Return Long.Parse(typed.Value.Trim(), CultureInfo.InvariantCulture)
            Case "boolean" : Return typed.Value.Trim() = "1"
            Case "double" : Return Decimal.Parse(typed.Value.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture)
            Case "nil" : Return JValue.CreateNull()
            Case "struct" : Return New JObject(typed.Elements("member").Select(Function(m) New JProperty(m.Element("name").Value, FromXml(m.Element("value")))))
            Case "array" : Return New JArray(typed.Elements("data").Elements("value").Select(Function(v) FromXml(v)))
            ' base64 and dateTime.iso8601 values stay raw text, where an XML-RPC server decodes
            ' base64 and reads the date.
            Case Else : Return typed.Value
        End Select
    End Function

    Private Function ToXml(token As JToken) As XElement
        Select Case token.Type
            Case JTokenType.Object : Return New XElement("value", New XElement("struct", CType(token, JObject).Properties().Select(Function(p) New XElement("member", New XElement("name", p.Name), ToXml(p.Value)))))
            Case JTokenType.Array : Return New XElement("value", New XElement("array", New XElement("data", token.Select(Function(v) ToXml(v)))))
            Case JTokenType.Integer : Return New XElement("value", New XElement("int", token.ToString()))
            Case JTokenType.Float : Return New XElement("value", New XElement("double", CDec(token).ToString(CultureInfo.InvariantCulture)))
            Case JTokenType.Boolean : Return New XElement("value", New XElement("boolean", If(CBool(token), "1", "0")))
            Case JTokenType.Null, JTokenType.Undefined : Return New XElement("value", New XElement("nil"))
            Case Else : Return New XElement("value", New XElement("string", token.ToString()))
        End Select
    End Function
End Module
