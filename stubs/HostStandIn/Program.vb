' Stand-in for the web hosts the program talks to: NetSuite (SOAP), Xero, MYOB AccountRight, Magento 1
' (XML-RPC) and 2, Splynx, WooCommerce and Shopify (REST), their sign-in pages, Slack and Teams webhooks,
' the update check and mail (SMTP). Each host keeps its own in-memory store, so what one call writes
' the next reads. Ports on 127.0.0.1 (fixed, see README):
'   8085  everything path-routed (first path segment names the host, see Route; any collection of the
'         REST hosts also takes POST, which is how a run seeds lists the real API only reads)
'   8080  the MYOB AccountRight local route (http://localhost:8080/accountright)
'   2525  SMTP
' The data folder (HOSTSTANDIN_DATA, default ./data beside the program) holds what a run sets:
' latest-version.txt (update check), netsuite-saved-searches.xml; mail is written to mail/ there.
Imports System.Threading

Public Module Program

    ''' <summary>One lock for every store: requests are served one at a time.</summary>
    Public ReadOnly Gate As New Object
    Public DataDir As String

    Public Sub Main(args As String())
        DataDir = If(Environment.GetEnvironmentVariable("HOSTSTANDIN_DATA"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
        Directory.CreateDirectory(DataDir)
        Dim httpPort As Integer = PortSetting("HOSTSTANDIN_PORT", 8085)
        Dim myobPort As Integer = PortSetting("HOSTSTANDIN_MYOB_PORT", 8080)
        Dim smtpPort As Integer = PortSetting("HOSTSTANDIN_SMTP_PORT", 2525)
        Dim listeners As New List(Of Thread) From {
            Serve(httpPort, AddressOf Route),
            Serve(myobPort, AddressOf Myob.Handle),
            New Thread(Sub() Smtp.Serve(smtpPort)) With {.IsBackground = True}}
        listeners(2).Start()
        Console.WriteLine("HostStandIn: http 127.0.0.1:" & httpPort & ", MYOB local 127.0.0.1:" & myobPort & ", SMTP 127.0.0.1:" & smtpPort & ", data " & DataDir)
        For Each t In listeners
            t.Join()
        Next
    End Sub

    Private Function PortSetting(name As String, fallback As Integer) As Integer
        Dim value As Integer
        Return If(Integer.TryParse(Environment.GetEnvironmentVariable(name), value), value, fallback)
    End Function

    Private Function Serve(port As Integer, handler As Action(Of Req)) As Thread
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Prefixes.Add("http://localhost:" & port & "/")
        listener.Start()
        Dim t As New Thread(Sub()
                                Do
                                    Dim ctx = listener.GetContext()
                                    ThreadPool.QueueUserWorkItem(Sub() Handle(ctx, handler))
                                Loop
                            End Sub) With {.IsBackground = True}
        t.Start()
        Return t
    End Function

    Private Sub Handle(ctx As HttpListenerContext, handler As Action(Of Req))
        Dim r As New Req(ctx)
        Try
            SyncLock Gate
                handler(r)
            End SyncLock
        Catch ex As Exception
            Console.Error.WriteLine(r.Method & " " & r.Path & ": " & ex.ToString())
            Try
                r.Text(500, ex.Message)
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>Port 8085: the first path segment picks the host.</summary>
    Private Sub Route(r As Req)
        Dim parts = r.Segments
        Dim first As String = If(parts.Length > 0, parts(0).ToLowerInvariant(), "")
        ' NetSuite answers at any path ending in its port name, so a URL setting such as
        ' http://127.0.0.1:8085/netsuite.com/services/NetSuitePort_2023_2 also reaches it.
        If r.Path.TrimEnd("/"c).EndsWith("/NetSuitePort_2023_2", StringComparison.OrdinalIgnoreCase) Then first = "services"
        Select Case first
            Case "services" : NetSuite.Handle(r)
            Case "xero" : Xero.Handle(r, r.Rest(1))
            Case "myob" : Myob.HandleLive(r, r.Rest(1))
            Case "magento2" : Magento2.Handle(r, r.Rest(1))
            Case "magento1" : Magento1.Handle(r)
            Case "splynx" : Splynx.Handle(r, r.Rest(1))
            Case "woo" : Woo.Handle(r, r.Rest(1))
            Case "shopify" : Shopify.Handle(r, r.Rest(1))
            Case "slack", "teams" : Webhooks.Handle(r, first)
            Case "updates" : Webhooks.UpdateCheck(r)
            Case "mail" : r.Json(200, Smtp.Messages())
            ' The licence server always refuses: an empty reply to authenticate, assignsubscription and setnotes.
            Case "licence" : r.Text(200, "")
            Case "" : r.Text(200, "HostStandIn")
            Case Else : r.Text(404, "No stand-in host at /" & first)
        End Select
    End Sub

End Module

''' <summary>One HTTP exchange: the parsed request and the ways to answer it.</summary>
Public Class Req
    Public ReadOnly Ctx As HttpListenerContext
    Public ReadOnly Method As String
    Public ReadOnly Path As String
    Public ReadOnly Segments As String()
    Public ReadOnly Query As Specialized.NameValueCollection
    Public ReadOnly Body As String

    Public Sub New(ctx As HttpListenerContext)
        Me.Ctx = ctx
        Method = ctx.Request.HttpMethod.ToUpperInvariant()
        Path = Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath)
        Segments = Path.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
        Query = Web.HttpUtility.ParseQueryString(ctx.Request.Url.Query)
        Using reader As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
            Body = reader.ReadToEnd()
        End Using
    End Sub

    ''' <summary>The path segments from index on.</summary>
    Public Function Rest(index As Integer) As String()
        Return Segments.Skip(index).ToArray()
    End Function

    ''' <summary>This server's address as the caller reached it, e.g. http://127.0.0.1:8085.</summary>
    Public ReadOnly Property BaseUrl As String
        Get
            Return "http://" & Ctx.Request.Url.Authority
        End Get
    End Property

    Public Function Header(name As String) As String
        Return Ctx.Request.Headers(name)
    End Function

    ''' <summary>The body as JSON (Nothing when empty); a JSON string holding JSON is read through.</summary>
    Public Function JsonBody() As JToken
        If String.IsNullOrWhiteSpace(Body) Then Return Nothing
        Dim token = Parse(Body)
        If token.Type = JTokenType.String AndAlso token.ToString().TrimStart().StartsWith("{") Then token = Parse(token.ToString())
        Return token
    End Function

    Public Shared Function Parse(text As String) As JToken
        Using reader As New Newtonsoft.Json.JsonTextReader(New StringReader(text)) With {.DateParseHandling = Newtonsoft.Json.DateParseHandling.None}
            Return JToken.ReadFrom(reader)
        End Using
    End Function

    Public Sub Send(status As Integer, contentType As String, bytes As Byte(), Optional headers As Dictionary(Of String, String) = Nothing)
        Dim res = Ctx.Response
        res.StatusCode = status
        res.ContentType = contentType
        If headers IsNot Nothing Then
            For Each h In headers
                res.Headers(h.Key) = h.Value
            Next
        End If
        res.ContentLength64 = bytes.Length
        res.OutputStream.Write(bytes, 0, bytes.Length)
        res.Close()
    End Sub

    Public Sub Text(status As Integer, value As String, Optional contentType As String = "text/plain; charset=utf-8")
        Send(status, contentType, Encoding.UTF8.GetBytes(value))
    End Sub

    Public Sub Json(status As Integer, value As JToken, Optional headers As Dictionary(Of String, String) = Nothing)
        Send(status, "application/json; charset=utf-8", Encoding.UTF8.GetBytes(value.ToString(Newtonsoft.Json.Formatting.None)), headers)
    End Sub

    Public Sub Redirect(url As String)
        Send(302, "text/plain", New Byte() {}, New Dictionary(Of String, String) From {{"Location", url}})
    End Sub
End Class

''' <summary>The stores: one list of JSON records per host and resource, with running ids.</summary>
Public Module Store
    Private ReadOnly Lists As New Dictionary(Of String, List(Of JObject))(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Counters As New Dictionary(Of String, Long)(StringComparer.OrdinalIgnoreCase)

    Public Function Records(key As String) As List(Of JObject)
        Dim list As List(Of JObject) = Nothing
        If Not Lists.TryGetValue(key, list) Then
            list = New List(Of JObject)
            Lists(key) = list
        End If
        Return list
    End Function

    Public Function NextId(key As String) As Long
        Dim n As Long
        Counters.TryGetValue(key, n)
        n += 1
        Counters(key) = n
        Return n
    End Function

    Public Function Find(key As String, field As String, value As String) As JObject
        Return Records(key).FirstOrDefault(Function(o) String.Equals(CStr(o(field)), value, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>Copies the fields of changes onto record (objects merged, the rest replaced).</summary>
    Public Sub Merge(record As JObject, changes As JObject)
        record.Merge(changes, New JsonMergeSettings With {.MergeArrayHandling = MergeArrayHandling.Replace, .MergeNullValueHandling = MergeNullValueHandling.Merge})
    End Sub

    Public Function Now() As String
        Return DateTime.UtcNow.ToString("yyyy-MM-dd'T'HH:mm:ss")
    End Function

    ''' <summary>Loose comparison of a stored value with a wanted one: numbers as numbers, dates as dates, text without case.</summary>
    Public Function CompareValues(stored As String, wanted As String) As Integer
        Dim a, b As Decimal
        If Decimal.TryParse(stored, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, a) AndAlso
           Decimal.TryParse(wanted, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, b) Then Return a.CompareTo(b)
        Dim da, db As DateTime
        If stored IsNot Nothing AndAlso wanted IsNot Nothing AndAlso stored.Length >= 8 AndAlso wanted.Length >= 8 AndAlso
           DateTime.TryParse(stored, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, da) AndAlso
           DateTime.TryParse(wanted, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, db) Then Return da.CompareTo(db)
        Return String.Compare(If(stored, ""), If(wanted, ""), StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>A dotted path (a.b.c) into a record; Nothing when absent.</summary>
    Public Function Lookup(record As JToken, path As String) As JToken
        Dim token As JToken = record
        For Each part In path.Split("."c)
            If token Is Nothing OrElse token.Type <> JTokenType.Object Then Return Nothing
            token = CType(token, JObject).GetValue(part, StringComparison.OrdinalIgnoreCase)
        Next
        Return token
    End Function

    Public Function Text(token As JToken) As String
        If token Is Nothing OrElse token.Type = JTokenType.Null Then Return Nothing
        If token.Type = JTokenType.Boolean Then Return If(CBool(token), "true", "false")
        If token.Type = JTokenType.Float Then Return CDec(token).ToString(Globalization.CultureInfo.InvariantCulture)
        Return token.ToString()
    End Function
End Module
