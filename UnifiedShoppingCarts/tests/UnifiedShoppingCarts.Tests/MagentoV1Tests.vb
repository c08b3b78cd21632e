Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading.Tasks
Imports UnifiedShoppingCarts.Magento.V1

''' <summary>
''' The Magento 1 calls as XML-RPC, answered by a one-request listener on this machine.
''' </summary>
Public Class MagentoV1Tests

    ''' <summary>
    ''' Serves one request with sAnswer (a methodResponse) and gives back the request's body.
    ''' </summary>
    Private Shared Function Answer(sAnswer As String, ByRef sUrl As String) As Task(Of String)
        ' Binding a listener to port 0 lets the system pick a free port, and stopping the probe
        ' frees that port for the HttpListener. HttpListener only accepts a prefix that ends in
        ' "/".
        Dim iPort As Integer
        Dim oProbe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        oProbe.Start()
        iPort = CType(oProbe.LocalEndpoint, IPEndPoint).Port
        oProbe.Stop()
        ' sUrl comes back through ByRef so the caller can point its client at the listener before
        ' it waits for the task.
        sUrl = "http://127.0.0.1:" & iPort & "/api/xmlrpc/"
        Dim oListener As New HttpListener
        oListener.Prefixes.Add(sUrl)
        ' The listener is started before Answer returns, so a request sent right afterwards is
        ' queued rather than refused.
        oListener.Start()
        ' GetContext blocks a worker thread until the one request arrives. The task's result is
        ' that request's body, which a test reads only after its client call has returned.
        Return Task.Run(Function()
                            Dim oContext = oListener.GetContext()
                            Dim sRequest As String = New StreamReader(oContext.Request.InputStream).ReadToEnd()
                            Dim aBody() As Byte = Encoding.UTF8.GetBytes(sAnswer)
                            oContext.Response.ContentType = "text/xml"
                            oContext.Response.OutputStream.Write(aBody, 0, aBody.Length)
                            oContext.Response.Close()
                            ' Stopping after the single reply means any later request to this URL
                            ' is refused.
                            oListener.Stop()
                            Return sRequest
                        End Function)
    End Function

    <Fact>
    Public Sub OrderInfo_GoesOutAsCallAndReadsTheOrder()
        Dim sUrl As String = Nothing
        ' The reply carries a two-line street and an extra member that the order has no field for,
        ' so the test checks that reading goes by member name and tolerates the extra one.
        Dim tRequest = Answer("<?xml version=""1.0""?><methodResponse><params><param><value><struct>" &
            "<member><name>increment_id</name><value><string>100000042</string></value></member>" &
            "<member><name>status</name><value><string>processing</string></value></member>" &
            "<member><name>shipping_address</name><value><struct>" &
                "<member><name>city</name><value><string>Perth</string></value></member>" &
                "<member><name>street</name><value><string>1 Hay St" & vbLf & "Level 2</string></value></member></struct></value></member>" &
            "<member><name>items</name><value><array><data><value><struct>" &
                "<member><name>sku</name><value><string>ABC-1</string></value></member>" &
                "<member><name>qty_invoiced</name><value><string>2.0000</string></value></member></struct></value></data></array></value></member>" &
            "<member><name>unknown_field</name><value><int>7</int></value></member>" &
            "</struct></value></param></params></methodResponse>", sUrl)

        Dim oOrder As mg_order = mg_order.Info(sUrl, "session-1", New Object() {"100000042"})

        ' Result blocks until the listener has served the call, so the request body is complete.
        Dim sRequest As String = tRequest.Result
        Assert.Contains("<methodName>call</methodName>", sRequest)
        Assert.Contains("<string>session-1</string>", sRequest)
        Assert.Contains("<string>sales_order.info</string>", sRequest)
        Assert.Equal("100000042", oOrder.increment_id)
        Assert.Equal("processing", oOrder.status)
        Assert.Equal("ABC-1", oOrder.items(0).sku)
        ' The street "1 Hay St" & vbLf & "Level 2" is expected to split at the line feed, giving
        ' "Level 2" as the second address line.
        Dim oAddress = mg_customer.LoadAddress(oOrder.shipping_address)
        Assert.Equal("Perth", oAddress.city_name)
        Assert.Equal("Level 2", oAddress.address_line_2)
    End Sub

    <Fact>
    Public Sub Connect_RefusedLoginIsLoggedAndFalse()
        Dim sUrl As String = Nothing
        ' A fault reply with faultCode 2. The test expects its faultString to end up in the
        ' connection's error log.
        Dim tRequest = Answer("<?xml version=""1.0""?><methodResponse><fault><value><struct>" &
            "<member><name>faultCode</name><value><int>2</int></value></member>" &
            "<member><name>faultString</name><value><string>Access denied.</string></value></member>" &
            "</struct></value></fault></methodResponse>", sUrl)
        Dim oConnection As New mg_connection

        ' Connect is expected to return False on a fault rather than throw.
        Dim bConnected As Boolean = oConnection.Connect(New RalleBex.GEMagento1Params With {.URL = sUrl, .Username = "api", .Password = "wrong"})

        Assert.Contains("<methodName>login</methodName>", tRequest.Result)
        Assert.False(bConnected)
        Assert.Contains("Access denied", oConnection.LogErrors.LogEntries(0).Message)
    End Sub
End Class
