' Stand-in host: NetSuite SuiteTalk SOAP (NetSuitePort_2023_2), routed by SOAPAction. Records are kept
' as the XML the client sent, each under its xsi:type with the internalId handed out on add. Operations:
' add, addList, update, updateList, upsert, delete, get, getList, search, searchMoreWithId (basic
' criteria of *Search, *SearchBasic and *SearchAdvanced, in pages of searchPreferences/pageSize),
' getSelectValue, getSavedSearch, getDataCenterUrls, getServerTime, initialize, attach. Saved searches
' come from netsuite-saved-searches.xml in the data folder, which a run sets, e.g.
'   <savedSearches><savedSearch internalId="108" scriptId="customsearch_so" searchType="transaction" name="Orders">
'     <type operator="anyOf"><searchValue>_salesOrder</searchValue></type></savedSearch></savedSearches>
' (criteria as in a SearchBasic, matched by element name). The access tokens of an account come from
' netsuite-tokens.xml there, e.g. <tokens><token account="TSTDRV1" consumerKey="ck" consumerSecret="cs"
' tokenId="ti" tokenSecret="ts"/></tokens>: a token passport for a listed account must be signed with one
' of its tokens (HMAC-SHA256 of account&consumerKey&token&nonce&timestamp under consumerSecret&tokenSecret),
' else the call fails as an invalid login; an account not listed there takes any passport.
Imports System.Globalization

''' <summary>
''' Keeps records, search runs and attachments in memory as XML and serves SOAP operations chosen by
''' SOAPAction or the body's first element, answering in the 2023_2 namespaces.
''' </summary>
Public Module NetSuite
    Private ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly Xsi As XNamespace = "http://www.w3.org/2001/XMLSchema-instance"
    Private ReadOnly Msgs As XNamespace = "urn:messages_2023_2.platform.webservices.netsuite.com"
    Private ReadOnly Core As XNamespace = "urn:core_2023_2.platform.webservices.netsuite.com"
    Private ReadOnly Common As XNamespace = "urn:common_2023_2.platform.webservices.netsuite.com"
    Private Const Urn As String = "_2023_2."

    Private ReadOnly Records As New List(Of XElement)
    Private ReadOnly Attachments As New List(Of XElement)
    Private ReadOnly Searches As New Dictionary(Of String, SearchRun)
    Private _NextId As Long = 100

    Private Class SearchRun
        Public Results As List(Of XElement)
        Public PageSize As Integer
        Public Rows As Boolean
        Public RowType As XName
        Public BodyOnly As Boolean
    End Class

    Private Class NsError
        Inherits Exception
        Public ReadOnly Code As String
        Public Sub New(code As String, message As String)
            MyBase.New(message)
            Me.Code = code
        End Sub
    End Class

    Public Sub Handle(r As Req)
        Dim env As XDocument
        Try
            env = XDocument.Parse(r.Body)
        Catch ex As Xml.XmlException
            SoapFault(r, "soapenv:Client", "The request is not a SOAP envelope: " & ex.Message)
            Return
        End Try
        Dim body = env.Root.Element(Soap + "Body")
        Dim op = If(body?.Elements().FirstOrDefault(), Nothing)
        If op Is Nothing Then
            SoapFault(r, "soapenv:Client", "Empty SOAP body")
            Return
        End If
        Dim action = If(r.Header("SOAPAction"), "").Trim(""""c)
        If action = "" Then action = op.Name.LocalName
        Dim header = env.Root.Element(Soap + "Header")
        ' Of the header preferences only searchPreferences is read; others such as warningAsError
        ' or ignoreReadOnlyFields have no effect here.
        Dim prefs = header?.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "searchPreferences")
        Dim passport = header?.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "tokenPassport")
        ' A request with no tokenPassport is served here, and a passport for an account absent
        ' from the tokens file passes unchecked; NetSuite requires authentication on every request
        ' and checks every passport.
        If passport IsNot Nothing AndAlso Not SignedByAToken(passport) Then
            SoapFault(r, "soapenv:Server.userException", "Invalid login attempt.")
            Return
        End If
        Dim answer As XElement
        Select Case action
            Case "add", "update", "upsert", "delete", "attach"
                answer = WriteResponse(Function() Write(action, op))
            Case "addList", "updateList", "upsertList", "deleteList"
                Dim one = action.Substring(0, action.Length - 4)
                Dim items = op.Elements().Where(Function(e) e.Name.LocalName = If(one = "delete", "baseRef", "record")).ToList()
                answer = New XElement(Msgs + "writeResponseList", StatusXml(Nothing), items.Select(Function(e) WriteResponse(Function() Write(one, New XElement(op.Name, e)))))
            Case "get"
                answer = ReadResponse(Function() Fetch(op.Element(Msgs + "baseRef")))
            Case "getList"
                answer = New XElement(Msgs + "readResponseList", StatusXml(Nothing), op.Elements(Msgs + "baseRef").Select(Function(b) ReadResponse(Function() Fetch(b))))
            Case "initialize"
                answer = ReadResponse(Function() Initialize(op.Element(Msgs + "initializeRecord")))
            Case "search"
                answer = Guarded(Core + "searchResult", Function() Search(op.Element(Msgs + "searchRecord"), prefs))
            Case "searchMoreWithId"
                answer = Guarded(Core + "searchResult", Function() Page(op.Element(Msgs + "searchId")?.Value, CInt(If(op.Element(Msgs + "pageIndex")?.Value, "1"))))
            Case "getSelectValue"
                answer = Guarded(Core + "getSelectValueResult", Function() SelectValues(op.Element(Msgs + "fieldDescription"), CInt(If(op.Element(Msgs + "pageIndex")?.Value, "1"))))
            Case "getSavedSearch"
                answer = Guarded(Core + "getSavedSearchResult", Function() SavedSearchList(op.Element(Msgs + "record")))
            Case "getDataCenterUrls"
                ' All three domains point at this host; NetSuite answers with the account's own
                ' domains.
                answer = New XElement(Core + "getDataCenterUrlsResult", StatusXml(Nothing), New XElement(Core + "dataCenterUrls",
                    New XElement(Core + "restDomain", r.BaseUrl), New XElement(Core + "webservicesDomain", r.BaseUrl), New XElement(Core + "systemDomain", r.BaseUrl)))
            Case "getServerTime"
                answer = New XElement(Core + "getServerTimeResult", StatusXml(Nothing), New XElement(Core + "serverTime", DateTime.UtcNow.ToString("yyyy-MM-dd'T'HH:mm:ss.fff'Z'")))
            Case Else
                SoapFault(r, "soapenv:Server", "The stand-in does not serve the operation " & action)
                Return
        End Select
        Dim response As New XElement(Msgs + (action & "Response"), answer)
        Dim doc As New XElement(Soap + "Envelope",
            New XAttribute(XNamespace.Xmlns + "soapenv", Soap), New XAttribute(XNamespace.Xmlns + "xsi", Xsi),
            New XAttribute(XNamespace.Xmlns + "platformCore", Core), New XAttribute(XNamespace.Xmlns + "platformMsgs", Msgs),
            New XElement(Soap + "Body", response))
        r.Text(200, "<?xml version=""1.0"" encoding=""utf-8""?>" & doc.ToString(SaveOptions.DisableFormatting), "text/xml; charset=utf-8")
    End Sub

    Private Sub SoapFault(r As Req, code As String, message As String)
        Dim doc As New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soapenv", Soap),
            New XElement(Soap + "Body", New XElement(Soap + "Fault", New XElement("faultcode", code), New XElement("faultstring", message))))
        r.Text(500, "<?xml version=""1.0"" encoding=""utf-8""?>" & doc.ToString(SaveOptions.DisableFormatting), "text/xml; charset=utf-8")
    End Sub

    ''' <summary>Whether a token passport is signed with a token of its account (any passport when the account has none listed).</summary>
    Private Function SignedByAToken(passport As XElement) As Boolean
        Dim part = Function(name As String) If(passport.Elements().FirstOrDefault(Function(e) e.Name.LocalName = name)?.Value, "")
        Dim file = Path.Combine(DataDir, "netsuite-tokens.xml")
        If Not IO.File.Exists(file) Then Return True
        Dim tokens = XDocument.Load(file).Root.Elements().Where(Function(t) t.Attribute("account")?.Value = part("account")).ToList()
        If tokens.Count = 0 Then Return True
        Dim signed = String.Join("&", {"account", "consumerKey", "token", "nonce", "timestamp"}.Select(part))
        ' Unlike NetSuite, the signature's algorithm attribute is ignored, HMAC-SHA256 is always
        ' used, and neither nonce reuse nor timestamp age is checked.
        Return tokens.Any(Function(t)
                              If t.Attribute("consumerKey")?.Value <> part("consumerKey") OrElse t.Attribute("tokenId")?.Value <> part("token") Then Return False
                              Using hmac As New Security.Cryptography.HMACSHA256(Encoding.ASCII.GetBytes(t.Attribute("consumerSecret")?.Value & "&" & t.Attribute("tokenSecret")?.Value))
                                  Return Convert.ToBase64String(hmac.ComputeHash(Encoding.ASCII.GetBytes(signed))) = part("signature")
                              End Using
                          End Function)
    End Function

    ' ---- answers ----

    Private Function StatusXml(err As NsError) As XElement
        If err Is Nothing Then Return New XElement(Core + "status", New XAttribute("isSuccess", "true"))
        Return New XElement(Core + "status", New XAttribute("isSuccess", "false"),
            New XElement(Core + "statusDetail", New XAttribute("type", "ERROR"), New XElement(Core + "code", err.Code), New XElement(Core + "message", err.Message)))
    End Function

    Private Function WriteResponse(work As Func(Of XElement)) As XElement
        Try
            Return New XElement(Msgs + "writeResponse", StatusXml(Nothing), work())
        Catch ex As NsError
            Return New XElement(Msgs + "writeResponse", StatusXml(ex))
        End Try
    End Function

    Private Function ReadResponse(work As Func(Of XElement)) As XElement
        Try
            Return New XElement(Msgs + "readResponse", StatusXml(Nothing), Copy(work(), Msgs + "record"))
        Catch ex As NsError
            Return New XElement(Msgs + "readResponse", StatusXml(ex))
        End Try
    End Function

    Private Function Guarded(name As XName, work As Func(Of IEnumerable(Of XElement))) As XElement
        Try
            Return New XElement(name, StatusXml(Nothing), work())
        Catch ex As NsError
            Return New XElement(name, StatusXml(ex))
        End Try
    End Function

    ''' <summary>A stored record under another element name (record, platformCore:record, ...).</summary>
    Private Function Copy(stored As XElement, name As XName) As XElement
        Return New XElement(name, stored.Attributes(), stored.Nodes())
    End Function

    Private Function Ref(rec As XElement) As XElement
        Dim el As New XElement(Msgs + "baseRef", New XAttribute(XNamespace.Xmlns + "rc", Core), New XAttribute(Xsi + "type", "rc:RecordRef"),
                               New XAttribute("internalId", rec.Attribute("internalId").Value), New XAttribute("type", TypeKey(rec)))
        If rec.Attribute("externalId") IsNot Nothing Then el.Add(New XAttribute("externalId", rec.Attribute("externalId").Value))
        ' a custom record is answered with a CustomRecordRef: its record type as typeId, no type
        If TypeKey(rec) = "customRecord" Then
            el.SetAttributeValue(Xsi + "type", "rc:CustomRecordRef")
            el.SetAttributeValue("type", Nothing)
            el.SetAttributeValue("typeId", Field(rec, "recType")?.Attribute("internalId")?.Value)
        End If
        Return el
    End Function

    ' ---- records ----

    ''' <summary>The xsi:type of an element as a full name, read in the element's own scope.</summary>
    Private Function TypeOf_(el As XElement) As XName
        Dim attr = el.Attribute(Xsi + "type")
        If attr Is Nothing Then Return Nothing
        Dim parts = attr.Value.Split(":"c)
        If parts.Length = 1 Then Return el.GetDefaultNamespace() + parts(0)
        Return If(el.GetNamespaceOfPrefix(parts(0)), XNamespace.None) + parts(1)
    End Function

    ''' <summary>RecordRef-style type name of a record: customer, salesOrder, inventoryItem.</summary>
    Private Function TypeKey(rec As XElement) As String
        Dim local = TypeOf_(rec).LocalName
        ' RecordType spells the non-inventory items noninventoryResaleItem, noninventorySaleItem, ...
        If local.StartsWith("NonInventory") Then Return "noninventory" & local.Substring(12)
        Return Char.ToLowerInvariant(local(0)) & local.Substring(1)
    End Function

    ''' <summary>A detached copy whose xsi:type values (here and below) carry their own namespace declarations.</summary>
    Private Function Detach(el As XElement) As XElement
        Dim copy As New XElement(el)
        Dim n = 0
        For Each pair In el.DescendantsAndSelf().Zip(copy.DescendantsAndSelf(), Function(a, b) Tuple.Create(a, b))
            Dim t = TypeOf_(pair.Item1)
            If t Is Nothing Then Continue For
            n += 1
            pair.Item2.SetAttributeValue(XNamespace.Xmlns + ("t" & n), t.NamespaceName)
            pair.Item2.SetAttributeValue(Xsi + "type", "t" & n & ":" & t.LocalName)
        Next
        Return copy
    End Function

    Private Function Field(rec As XElement, name As String) As XElement
        Return rec.Elements().FirstOrDefault(Function(e) e.Name.LocalName = name)
    End Function

    ''' <summary>Finds the stored record a RecordRef (internalId or externalId, and type) points at.</summary>
    Private Function Find(ref As XElement) As XElement
        If ref Is Nothing Then Return Nothing
        Dim id = ref.Attribute("internalId")?.Value, ext = ref.Attribute("externalId")?.Value, type = ref.Attribute("type")?.Value
        Return Records.FirstOrDefault(Function(rec) (type Is Nothing OrElse String.Equals(TypeKey(rec), type, StringComparison.OrdinalIgnoreCase)) AndAlso
            ((id IsNot Nothing AndAlso rec.Attribute("internalId")?.Value = id) OrElse (id Is Nothing AndAlso ext IsNot Nothing AndAlso rec.Attribute("externalId")?.Value = ext)))
    End Function

    Private Function Fetch(ref As XElement) As XElement
        Dim rec = Find(ref)
        If rec Is Nothing Then Throw New NsError("RCRD_DSNT_EXIST", "That record does not exist.")
        Return rec
    End Function

    Private Function Write(action As String, op As XElement) As XElement
        Select Case action
            Case "delete"
                Dim rec = Fetch(op.Element(Msgs + "baseRef"))
                Records.Remove(rec)
                Return Ref(rec)
            Case "attach"
                Dim attach = op.Element(Msgs + "attachReference")
                Dim target = Fetch(attach.Element(Core + "attachTo"))
                Dim attached = Fetch(If(attach.Element(Core + "contact"), attach.Element(Core + "attachedRecord")))
                Attachments.Add(New XElement("attachment", New XAttribute("to", target.Attribute("internalId").Value), New XAttribute("record", attached.Attribute("internalId").Value),
                                             New XAttribute("role", If(attach.Element(Core + "contactRole")?.Attribute("internalId")?.Value, ""))))
                Return Ref(target)
        End Select
        Dim incoming = Detach(op.Element(Msgs + "record"))
        If TypeOf_(incoming) Is Nothing Then Throw New NsError("INVALID_RCRD_TYPE", "The record has no xsi:type.")
        ' each new address book entry gets its own internalId, as NetSuite numbers the entries it keeps
        For Each entry In incoming.Descendants().Where(Function(e) e.Name.LocalName = "addressbook" AndAlso Field(e, "internalId") Is Nothing).ToList()
            _NextId += 1
            entry.Add(New XElement(entry.Name.Namespace + "internalId", _NextId))
        Next
        Dim ext = incoming.Attribute("externalId")?.Value
        Dim id = incoming.Attribute("internalId")?.Value
        Dim same = Function(x As XElement) TypeOf_(x) = TypeOf_(incoming)
        Dim existing = Records.FirstOrDefault(Function(x) same(x) AndAlso ((id IsNot Nothing AndAlso x.Attribute("internalId").Value = id) OrElse
                                                                            (id Is Nothing AndAlso ext IsNot Nothing AndAlso x.Attribute("externalId")?.Value = ext)))
        ' Upsert here also matches on internalId and adds a record when no externalId is sent;
        ' NetSuite's upsert requires an externalId and matches on it. No field validation or
        ' required-field check is made on add, unlike NetSuite.
        If action = "add" OrElse (action = "upsert" AndAlso existing Is Nothing) Then
            If ext IsNot Nothing AndAlso Records.Any(Function(x) same(x) AndAlso x.Attribute("externalId")?.Value = ext) Then
                Throw New NsError("DUP_RECORD", "A record with external ID " & ext & " already exists.")
            End If
            _NextId += 1
            incoming.SetAttributeValue("internalId", _NextId)
            Dim ns = TypeOf_(incoming).Namespace
            Dim stamp = DateTime.UtcNow.ToString("yyyy-MM-dd'T'HH:mm:ss'Z'")
            If incoming.Name.NamespaceName.Contains(".transactions.") OrElse ns.NamespaceName.Contains(".transactions.") Then
                If Field(incoming, "tranId") Is Nothing Then incoming.Add(New XElement(ns + "tranId", _NextId.ToString()))
                If Field(incoming, "createdDate") Is Nothing Then incoming.Add(New XElement(ns + "createdDate", stamp))
            ElseIf Field(incoming, "dateCreated") Is Nothing Then
                incoming.Add(New XElement(ns + "dateCreated", stamp))
            End If
            SetField(incoming, ns + "lastModifiedDate", stamp)
            Records.Add(incoming)
            Return Ref(incoming)
        End If
        If existing Is Nothing Then Throw New NsError("RCRD_DSNT_EXIST", "That record does not exist.")
        ' update: the fields sent (and an external id) replace the stored ones; the rest stay
        For Each f In incoming.Elements().ToList()
            Field(existing, f.Name.LocalName)?.Remove()
            existing.Add(f)
        Next
        If ext IsNot Nothing Then existing.SetAttributeValue("externalId", ext)
        SetField(existing, TypeOf_(existing).Namespace + "lastModifiedDate", DateTime.UtcNow.ToString("yyyy-MM-dd'T'HH:mm:ss'Z'"))
        Return Ref(existing)
    End Function

    Private Sub SetField(rec As XElement, name As XName, value As String)
        Dim f = Field(rec, name.LocalName)
        If f Is Nothing Then rec.Add(New XElement(name, value)) Else f.Value = value
    End Sub

    ''' <summary>initialize: a new record of the asked type filled from the referenced one (lines, entity, addresses), with createdFrom set.</summary>
    Private Function Initialize(init As XElement) As XElement
        Dim type = init.Element(Core + "type")?.Value
        Dim source = Fetch(init.Element(Core + "reference"))
        Dim sourceType = TypeOf_(source)
        Dim ns As XNamespace = sourceType.NamespaceName
        Dim family = InitFamily(type)
        If family IsNot Nothing Then ns = "urn:" & family & Urn & "transactions.webservices.netsuite.com"
        Dim local = Char.ToUpperInvariant(type(0)) & type.Substring(1)
        Dim rec As New XElement(Msgs + "record", New XAttribute(XNamespace.Xmlns + "t0", ns.NamespaceName), New XAttribute(Xsi + "type", "t0:" & local))
        Dim skip As New HashSet(Of String) From {"tranId", "createdDate", "lastModifiedDate", "dateCreated", "status", "orderStatus", "createdFrom", "externalId"}
        If sourceType.LocalName.EndsWith("Item") OrElse Not sourceType.NamespaceName.Contains(".transactions.") Then
            ' from an entity: the new transaction is for it
            rec.Add(New XElement(ns + "entity", New XAttribute("internalId", source.Attribute("internalId").Value)))
        Else
            ' All body fields and sublists of the source are copied. NetSuite's transform applies
            ' its own rules, such as carrying over only the unbilled or unfulfilled quantities.
            For Each f In source.Elements().Where(Function(e) Not skip.Contains(e.Name.LocalName))
                rec.Add(Renamed(f, sourceType.Namespace, ns))
            Next
            rec.Add(New XElement(ns + "createdFrom", New XAttribute("internalId", source.Attribute("internalId").Value), New XAttribute("type", TypeKey(source))))
        End If
        Return rec
    End Function

    Private Function InitFamily(type As String) As String
        Select Case type
            Case "cashSale", "estimate", "invoice", "itemFulfillment", "opportunity", "salesOrder", "charge" : Return "sales"
            Case "cashRefund", "creditMemo", "customerDeposit", "customerPayment", "customerRefund", "returnAuthorization", "depositApplication" : Return "customers"
            Case "itemReceipt", "purchaseOrder", "vendorBill", "vendorCredit", "vendorPayment", "vendorReturnAuthorization", "purchaseRequisition" : Return "purchases"
            Case "assemblyBuild", "assemblyUnbuild", "transferOrder", "workOrder", "inventoryTransfer" : Return "inventory"
            Case Else : Return Nothing
        End Select
    End Function

    Private Function Renamed(el As XElement, from As XNamespace, [to] As XNamespace) As XElement
        Dim copy As New XElement(el)
        For Each e In copy.DescendantsAndSelf()
            If e.Name.Namespace = from Then e.Name = [to] + e.Name.LocalName
        Next
        Return copy
    End Function

    ' ---- search ----

    ''' <summary>Whether a stored record is of the kind a search (Customer, Transaction, Item, ...) looks at.</summary>
    Private Function OfKind(rec As XElement, kind As String) As Boolean
        Dim t = TypeOf_(rec)
        Select Case kind
            Case "Transaction" : Return t.NamespaceName.Contains(".transactions.")
            Case "Item" : Return t.NamespaceName.StartsWith("urn:accounting" & Urn) AndAlso t.LocalName.EndsWith("Item")
            Case Else : Return String.Equals(t.LocalName, kind, StringComparison.OrdinalIgnoreCase)
        End Select
    End Function

    Private Function Search(searchRecord As XElement, prefs As XElement) As IEnumerable(Of XElement)
        Dim t = TypeOf_(searchRecord)
        If t Is Nothing Then Throw New NsError("INVALID_SRCH", "The search record has no xsi:type.")
        Dim name = t.LocalName
        Dim criteria As New List(Of XElement)
        Dim kind As String
        Dim rows = False
        If name.EndsWith("SearchAdvanced") Then
            kind = name.Substring(0, name.Length - "SearchAdvanced".Length)
            rows = True
            Dim basic = searchRecord.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "criteria")?.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "basic")
            If basic IsNot Nothing Then criteria.AddRange(basic.Elements())
            Dim savedId = searchRecord.Attribute("savedSearchId")?.Value, savedScript = searchRecord.Attribute("savedSearchScriptId")?.Value
            If savedId IsNot Nothing OrElse savedScript IsNot Nothing Then
                Dim saved = SavedSearches().FirstOrDefault(Function(s) (savedId IsNot Nothing AndAlso s.Attribute("internalId")?.Value = savedId) OrElse
                                                                         (savedId Is Nothing AndAlso s.Attribute("scriptId")?.Value = savedScript))
                If saved Is Nothing Then Throw New NsError("INVALID_SAVED_SRCH", "The saved search " & If(savedId, savedScript) & " does not exist.")
                criteria.AddRange(saved.Elements())
            End If
        ElseIf name.EndsWith("SearchBasic") Then
            kind = name.Substring(0, name.Length - "SearchBasic".Length)
            criteria.AddRange(searchRecord.Elements())
        ElseIf name.EndsWith("Search") Then
            kind = name.Substring(0, name.Length - "Search".Length)
            Dim basic = searchRecord.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "basic")
            If basic IsNot Nothing Then criteria.AddRange(basic.Elements())
        Else
            Throw New NsError("INVALID_SRCH", "Unknown search type " & name)
        End If
        Dim found = Records.Where(Function(rec) OfKind(rec, kind) AndAlso criteria.All(Function(c) Meets(rec, c, kind))).ToList()
        Dim pageSize = 1000
        Dim sizeText = prefs?.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "pageSize")?.Value
        If sizeText IsNot Nothing Then pageSize = Math.Max(5, Math.Min(1000, CInt(sizeText)))
        Dim bodyOnly = Not String.Equals(prefs?.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "bodyFieldsOnly")?.Value, "false", StringComparison.OrdinalIgnoreCase)
        Dim id = Guid.NewGuid().ToString("N")
        ' Search runs are never dropped here, while NetSuite lets a search id expire.
        Searches(id) = New SearchRun With {.Results = found, .PageSize = pageSize, .Rows = rows, .RowType = t.Namespace + (kind & "SearchRow"), .BodyOnly = bodyOnly}
        Return Page(id, 1)
    End Function

    Private Function Page(searchId As String, pageIndex As Integer) As IEnumerable(Of XElement)
        Dim run As SearchRun = Nothing
        If searchId Is Nothing OrElse Not Searches.TryGetValue(searchId, run) Then Throw New NsError("INVALID_SEARCH", "The search id is not known or has expired.")
        Dim pages = CInt(Math.Ceiling(run.Results.Count / run.PageSize))
        If pageIndex < 1 OrElse (pages > 0 AndAlso pageIndex > pages) Then Throw New NsError("INVALID_SEARCH_PAGE_INDEX", "Page " & pageIndex & " is outside 1.." & pages)
        Dim items = run.Results.Skip((pageIndex - 1) * run.PageSize).Take(run.PageSize)
        Dim list As XElement
        If run.Rows Then
            list = New XElement(Core + "searchRowList", items.Select(Function(rec) Row(rec, run.RowType)))
        Else
            list = New XElement(Core + "recordList", items.Select(Function(rec)
                                                                      Dim item = Copy(rec, Core + "record")
                                                                      If run.BodyOnly Then item.Elements().Where(Function(e) e.Name.LocalName.EndsWith("List") AndAlso e.Name.LocalName <> "customFieldList").Remove()
                                                                      Return item
                                                                  End Function))
        End If
        Return {New XElement(Core + "totalRecords", run.Results.Count), New XElement(Core + "pageSize", run.PageSize),
                New XElement(Core + "totalPages", pages), New XElement(Core + "pageIndex", pageIndex), New XElement(Core + "searchId", searchId), list}
    End Function

    ''' <summary>A search row: every plain and reference body field of the record, and each custom field, as a column of basic.</summary>
    Private Function Row(rec As XElement, rowType As XName) As XElement
        ' A row holds every body field of the record, whatever columns the advanced search asked
        ' for; NetSuite returns only the requested columns.
        Dim basic As New XElement(rowType.Namespace + "basic",
            New XElement(Common + "internalId", New XElement(Core + "searchValue", New XAttribute("internalId", rec.Attribute("internalId").Value))))
        If rec.Attribute("externalId") IsNot Nothing Then basic.Add(New XElement(Common + "externalId", New XElement(Core + "searchValue", New XAttribute("externalId", rec.Attribute("externalId").Value))))
        For Each f In rec.Elements()
            If f.Name.LocalName = "customFieldList" Then
                ' each custom field as its column: a BooleanCustomFieldRef as a SearchColumnBooleanCustomField, value as searchValue
                basic.Add(New XElement(Common + "customFieldList", f.Elements().Select(Function(cf) New XElement(Core + "customField",
                    New XAttribute(Xsi + "type", "platformCore:SearchColumn" & TypeOf_(cf).LocalName.Replace("FieldRef", "Field")),
                    cf.Attributes().Where(Function(a) a.Name.LocalName = "scriptId" OrElse a.Name.LocalName = "internalId"),
                    cf.Elements().Where(Function(v) v.Name.LocalName = "value").Select(Function(v) New XElement(Core + "searchValue", v.Attributes(), v.Nodes()))))))
            ElseIf f.HasElements Then
                If f.Attribute("internalId") IsNot Nothing Then
                    basic.Add(New XElement(Common + f.Name.LocalName, New XElement(Core + "searchValue", New XAttribute("internalId", f.Attribute("internalId").Value))))
                End If
            ElseIf f.Attribute("internalId") IsNot Nothing Then
                basic.Add(New XElement(Common + f.Name.LocalName, New XElement(Core + "searchValue", New XAttribute("internalId", f.Attribute("internalId").Value))))
            Else
                basic.Add(New XElement(Common + f.Name.LocalName, New XElement(Core + "searchValue", f.Value)))
            End If
        Next
        If rowType.LocalName = "TransactionSearchRow" AndAlso Field(rec, "amount") Is Nothing Then
            ' a transaction's amount column: its total, else the sum of its item lines' amounts
            Dim lines = If(Field(rec, "itemList")?.Elements().Select(Function(l) Field(l, "amount")).Where(Function(a) a IsNot Nothing), Enumerable.Empty(Of XElement)())
            Dim total = If(Field(rec, "total")?.Value, lines.Sum(Function(a) Double.Parse(a.Value, CultureInfo.InvariantCulture)).ToString(CultureInfo.InvariantCulture))
            basic.Add(New XElement(Common + "amount", New XElement(Core + "searchValue", total)))
        End If
        ' Stock here counts only inventory adjustment lines, summed over all locations. NetSuite's
        ' quantity on hand also moves with receipts, fulfillments and other transactions, and its
        ' location columns are per location.
        If rowType.LocalName = "ItemSearchRow" Then
            ' an item's stock (all locations): the sum of the inventory adjustment lines' adjustQtyBy for it
            Dim onHand = Records.SelectMany(Function(x) x.Descendants().Where(Function(e) e.Name.LocalName = "adjustQtyBy" AndAlso
                Field(e.Parent, "item")?.Attribute("internalId")?.Value = rec.Attribute("internalId").Value)).Sum(Function(e) Double.Parse(e.Value, CultureInfo.InvariantCulture))
            For Each column In {"locationQuantityOnHand", "locationQuantityAvailable"}
                basic.Add(New XElement(Common + column, New XElement(Core + "searchValue", onHand.ToString(CultureInfo.InvariantCulture))))
            Next
        End If
        Return New XElement(Core + "searchRow", New XAttribute(XNamespace.Xmlns + "rt", rowType.NamespaceName), New XAttribute(Xsi + "type", "rt:" & rowType.LocalName), basic)
    End Function

    ''' <summary>Whether a record meets one basic criterion (a Search*Field element named like the record's field).</summary>
    Private Function Meets(rec As XElement, c As XElement, kind As String) As Boolean
        Dim name = c.Name.LocalName
        Dim op = If(c.Attribute("operator")?.Value, "")
        Dim values = c.Elements().Where(Function(e) e.Name.LocalName = "searchValue").ToList()
        Select Case name
            Case "customFieldList"
                Return c.Elements().All(Function(cf) MeetsCustom(rec, cf))
            Case "internalId", "externalId", "internalIdNumber"
                Dim attr = If(name = "externalId", "externalId", "internalId")
                Dim own = rec.Attribute(attr)?.Value
                Dim wanted = values.Select(Function(v) If(v.Attribute(attr)?.Value, If(v.Attribute("internalId")?.Value, v.Value)))
                If name = "internalIdNumber" Then Return CompareAs(own, op, values.FirstOrDefault()?.Value, c.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "searchValue2")?.Value)
                Dim hit = own IsNot Nothing AndAlso wanted.Contains(own)
                Return If(op = "noneOf", Not hit, hit)
            Case "recType" ' CustomRecordSearchBasic: records of that custom record type only
                Return c.Attribute("internalId") Is Nothing OrElse Field(rec, "recType")?.Attribute("internalId")?.Value = c.Attribute("internalId").Value
            Case "externalIdString"
                Return CompareText(rec.Attribute("externalId")?.Value, op, values.FirstOrDefault()?.Value)
            Case "type"
                If kind = "Transaction" OrElse kind = "Item" Then
                    Dim local = TypeOf_(rec).LocalName.ToLowerInvariant()
                    Dim hit = values.Any(Function(v)
                                             Dim want = v.Value.TrimStart("_"c).ToLowerInvariant()
                                             If kind = "Item" Then
                                                 If want.EndsWith("item") AndAlso want <> "item" Then want = want.Substring(0, want.Length - 4)
                                                 Return local.StartsWith(want)
                                             End If
                                             Return local = want
                                         End Function)
                    Return If(op = "noneOf", Not hit, hit)
                End If
        End Select
        Dim ownField = Field(rec, name)
        If ownField Is Nothing AndAlso name = "amount" Then ownField = Field(rec, "total")
        If ownField Is Nothing AndAlso name = "dateCreated" Then ownField = Field(rec, "createdDate")
        If values.Any(Function(v) v.Attribute("internalId") IsNot Nothing OrElse v.Attribute("externalId") IsNot Nothing) Then
            ' multi-select of references: anyOf / noneOf
            Dim ids = If(ownField Is Nothing, New List(Of String),
                         ownField.DescendantsAndSelf().Select(Function(e) e.Attribute("internalId")?.Value).Where(Function(v) v IsNot Nothing).ToList())
            Dim hit = values.Any(Function(v) ids.Contains(v.Attribute("internalId")?.Value))
            Return If(op = "noneOf", Not hit, hit)
        End If
        Dim text = If(ownField Is Nothing, Nothing, If(ownField.Attribute("internalId")?.Value, ownField.Value))
        If op = "anyOf" OrElse op = "noneOf" Then
            Dim hit = text IsNot Nothing AndAlso values.Any(Function(v) String.Equals(v.Value, text, StringComparison.OrdinalIgnoreCase))
            Return If(op = "noneOf", Not hit, hit)
        End If
        If op = "" Then ' boolean field
            Return values.Count = 0 OrElse String.Equals(If(text, "false"), values(0).Value, StringComparison.OrdinalIgnoreCase)
        End If
        If values.Count = 0 AndAlso op <> "empty" AndAlso op <> "notEmpty" Then Return True ' e.g. a predefined date range: not narrowed here
        Dim second = c.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "searchValue2")?.Value
        Return CompareAs(text, op, values.FirstOrDefault()?.Value, second)
    End Function

    Private Function MeetsCustom(rec As XElement, cf As XElement) As Boolean
        Dim script = cf.Attribute("scriptId")?.Value, id = cf.Attribute("internalId")?.Value
        Dim own = Field(rec, "customFieldList")?.Elements().FirstOrDefault(Function(e) (script IsNot Nothing AndAlso e.Attribute("scriptId")?.Value = script) OrElse
                                                                                      (script Is Nothing AndAlso id IsNot Nothing AndAlso e.Attribute("internalId")?.Value = id))
        Dim value = own?.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "value")
        Dim text = If(value Is Nothing, Nothing, If(value.Attribute("internalId")?.Value, value.Value))
        Dim op = If(cf.Attribute("operator")?.Value, "")
        Dim values = cf.Elements().Where(Function(e) e.Name.LocalName = "searchValue").ToList()
        If op = "" Then Return values.Count = 0 OrElse String.Equals(If(text, "false"), values(0).Value, StringComparison.OrdinalIgnoreCase)
        If op = "anyOf" OrElse op = "noneOf" Then
            Dim hit = text IsNot Nothing AndAlso values.Any(Function(v) If(v.Attribute("internalId")?.Value, v.Value) = text)
            Return If(op = "noneOf", Not hit, hit)
        End If
        Return CompareAs(text, op, values.FirstOrDefault()?.Value, cf.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "searchValue2")?.Value)
    End Function

    ''' <summary>String, number and date operators of the Search*Field types.</summary>
    Private Function CompareAs(own As String, op As String, value As String, value2 As String) As Boolean
        Select Case op
            Case "empty" : Return String.IsNullOrEmpty(own)
            Case "notEmpty" : Return Not String.IsNullOrEmpty(own)
            Case "is", "isNot", "contains", "doesNotContain", "startsWith", "doesNotStartWith" : Return CompareText(own, op, value)
        End Select
        If own Is Nothing Then Return op.StartsWith("not")
        Dim c = CompareValues(own, value)
        Select Case op
            Case "equalTo", "on" : Return c = 0
            Case "notEqualTo", "notOn" : Return c <> 0
            Case "greaterThan", "after", "notOnOrBefore" : Return c > 0
            Case "greaterThanOrEqualTo", "onOrAfter", "notBefore" : Return c >= 0
            Case "lessThan", "before", "notOnOrAfter" : Return c < 0
            Case "lessThanOrEqualTo", "onOrBefore", "notAfter" : Return c <= 0
            Case "between", "within" : Return c >= 0 AndAlso CompareValues(own, value2) <= 0
            Case "notBetween", "notWithin" : Return c < 0 OrElse CompareValues(own, value2) > 0
            Case Else : Return False
        End Select
    End Function

    Private Function CompareText(own As String, op As String, value As String) As Boolean
        Dim o = If(own, ""), v = If(value, "")
        Select Case op
            Case "is" : Return own IsNot Nothing AndAlso String.Equals(o, v, StringComparison.OrdinalIgnoreCase)
            Case "isNot" : Return Not String.Equals(o, v, StringComparison.OrdinalIgnoreCase)
            Case "contains" : Return o.IndexOf(v, StringComparison.OrdinalIgnoreCase) >= 0
            Case "doesNotContain" : Return o.IndexOf(v, StringComparison.OrdinalIgnoreCase) < 0
            Case "startsWith" : Return o.StartsWith(v, StringComparison.OrdinalIgnoreCase)
            Case "doesNotStartWith" : Return Not o.StartsWith(v, StringComparison.OrdinalIgnoreCase)
            Case Else : Return False
        End Select
    End Function

    ' ---- lists of values and saved searches ----

    Private Function SavedSearches() As IEnumerable(Of XElement)
        Dim file = Path.Combine(DataDir, "netsuite-saved-searches.xml")
        If Not IO.File.Exists(file) Then Return {}
        Return XDocument.Load(file).Root.Elements().Where(Function(e) e.Name.LocalName = "savedSearch").ToList()
    End Function

    Private Function SavedSearchList(record As XElement) As IEnumerable(Of XElement)
        Dim type = If(record?.Attribute("searchType")?.Value, record?.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "searchType")?.Value)
        Dim list = SavedSearches().Where(Function(s) type Is Nothing OrElse String.Equals(s.Attribute("searchType")?.Value, type, StringComparison.OrdinalIgnoreCase)).ToList()
        Dim refs As New XElement(Core + "recordRefList")
        For Each s In list
            refs.Add(New XElement(Core + "recordRef", New XAttribute("internalId", If(s.Attribute("internalId")?.Value, "")),
                                  New XAttribute("scriptId", If(s.Attribute("scriptId")?.Value, "")), New XElement(Core + "name", If(s.Attribute("name")?.Value, ""))))
        Next
        Return {New XElement(Core + "totalRecords", list.Count), refs}
    End Function

    ''' <summary>getSelectValue: the stored records a select field (paymentmethod, shipmethod, terms, ...) offers, as named references.</summary>
    Private Function SelectValues(desc As XElement, pageIndex As Integer) As IEnumerable(Of XElement)
        Dim fieldName = If(desc?.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "field")?.Value, "").ToLowerInvariant()
        Dim kind As String
        Select Case fieldName
            Case "paymentmethod" : kind = "PaymentMethod"
            Case "shipmethod" : kind = "ShipItem"
            Case "terms" : kind = "Term"
            Case "class" : kind = "Classification"
            Case "salesrep" : kind = "Employee"
            Case "pricelevel" : kind = "PriceLevel"
            Case "taxitem", "taxcode" : kind = "SalesTaxItem"
            Case "entity" : kind = "Customer"
            Case "item" : kind = "Item"
            Case Else : kind = fieldName
        End Select
        ' Records are chosen by field name alone, ignoring the recordType, sublist and filterBy
        ' the field description can give, whereas NetSuite's select values depend on them.
        Dim list = Records.Where(Function(rec) OfKind(rec, kind)).ToList()
        Const size As Integer = 1000
        Dim pages = CInt(Math.Ceiling(list.Count / size))
        Dim pageItems = list.Skip((Math.Max(1, pageIndex) - 1) * size).Take(size)
        Dim refs As New XElement(Core + "baseRefList")
        For Each rec In pageItems
            Dim label = {"name", "itemId", "entityId", "companyName"}.Select(Function(n) Field(rec, n)?.Value).FirstOrDefault(Function(v) v IsNot Nothing)
            refs.Add(New XElement(Core + "baseRef", New XAttribute(XNamespace.Xmlns + "rc", Core), New XAttribute(Xsi + "type", "rc:RecordRef"),
                                  New XAttribute("internalId", rec.Attribute("internalId").Value), New XAttribute("type", TypeKey(rec)), New XElement(Core + "name", If(label, ""))))
        Next
        Return {New XElement(Core + "totalRecords", list.Count), New XElement(Core + "totalPages", pages), refs}
    End Function

End Module
