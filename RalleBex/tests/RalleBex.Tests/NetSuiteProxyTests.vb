Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading.Tasks
Imports System.Xml.Linq
Imports RalleBex.com.netsuite.webservices

''' <summary>
''' Runs the NetSuite SOAP client against a one-shot local HTTP endpoint, so requests and replies
''' go through the client's own XmlSerializer.
''' </summary>
Public Class NetSuiteProxyTests

    ''' <summary>
    ''' These are the 2023_2 messages, core, sales and common namespaces; the assertions compare
    ''' element names and resolved xsi:type values against them.
    ''' </summary>
    Private Const MsgsNs As String = "urn:messages_2023_2.platform.webservices.netsuite.com"
    Private Const CoreNs As String = "urn:core_2023_2.platform.webservices.netsuite.com"
    Private Const SalesNs As String = "urn:sales_2023_2.transactions.webservices.netsuite.com"
    Private Const CommonNs As String = "urn:common_2023_2.platform.webservices.netsuite.com"
    Private Const XsiNs As String = "http://www.w3.org/2001/XMLSchema-instance"

    ' Serves one call with the given SOAP body and returns the request envelope the client sent.
    Private Shared Function CallOnce(Of T)(invoke As Func(Of NetSuiteService, T), responseBody As String, ByRef result As T) As XDocument
        ' Binding to port 0 lets the operating system pick a free port, which is read and then
        ' released so HttpListener can take the same number.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Using listener As New HttpListener
            listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
            listener.Start()
            Dim sent As String = Nothing
            ' The server task handles exactly one request with GetContext, so each call through
            ' CallOnce may make only one HTTP request.
            Dim server = Task.Run(Sub()
                                      Dim ctx = listener.GetContext()
                                      Using reader As New StreamReader(ctx.Request.InputStream)
                                          ' sent is written on the server task but read only after
                                          ' server.Wait(), which places the read after the write.
                                          sent = reader.ReadToEnd()
                                      End Using
                                      ' The given body is wrapped in an envelope that already
                                      ' declares the xsi and platformCore prefixes, so
                                      ' responseBody can use them without declaring them itself.
                                      Dim bytes = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:xsi=""" & XsiNs & """ xmlns:platformCore=""" & CoreNs & """><soapenv:Body>" & responseBody & "</soapenv:Body></soapenv:Envelope>")
                                      ctx.Response.ContentType = "text/xml; charset=utf-8"
                                      ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                      ctx.Response.Close()
                                  End Sub)
            Dim svc As New NetSuiteService With {.Url = "http://127.0.0.1:" & port & "/services/NetSuitePort_2023_2"}
            ' invoke blocks on the test thread until the reply has been read, and Wait then
            ' rethrows any exception from the server side before the request is parsed.
            result = invoke(svc)
            server.Wait()
            Return XDocument.Parse(sent)
        End Using
    End Function

    ''' <summary>
    ''' Resolves an element's xsi:type such as "tranSales:TransactionSearch" by splitting it at the
    ''' colon and looking up the prefix in scope, which gives a full XName to compare with the
    ''' expected namespace and local name.
    ''' </summary>
    Private Shared Function XsiType(el As XElement) As XName
        Dim parts = el.Attribute(XName.Get("type", XsiNs)).Value.Split(":"c)
        Return el.GetNamespaceOfPrefix(parts(0)) + parts(1)
    End Function

    <Fact>
    Public Sub Add_WritesSalesOrderUnderSalesNamespace()
        ' orderStatusSpecified and quantitySpecified must be True, because XmlSerializer leaves
        ' out a value-type field whose Specified flag is False, and then the checks on orderStatus
        ' and quantity would find nothing.
        Dim order As New SalesOrder With {
            .externalId = "VM-1001",
            .entity = New RecordRef With {.internalId = "12"},
            .orderStatus = SalesOrderOrderStatus._pendingFulfillment, .orderStatusSpecified = True,
            .itemList = New SalesOrderItemList With {.item = {New SalesOrderItem With {.item = New RecordRef With {.internalId = "5"}, .quantity = 2, .quantitySpecified = True}}}}
        Dim res As WriteResponse = Nothing
        Dim sent = CallOnce(Function(s) s.add(order),
            "<addResponse xmlns=""" & MsgsNs & """><writeResponse><platformCore:status isSuccess=""true""/><baseRef internalId=""77"" type=""salesOrder"" xsi:type=""platformCore:RecordRef""/></writeResponse></addResponse>", res)

        ' The record is sent under the messages namespace as its base type, so its concrete type
        ' can only be known from xsi:type.
        Dim rec = sent.Descendants(XName.Get("record", MsgsNs)).Single()
        Assert.Equal(XName.Get("SalesOrder", SalesNs), XsiType(rec))
        Assert.Equal("VM-1001", rec.Attribute("externalId").Value)
        Assert.Equal("_pendingFulfillment", rec.Element(XName.Get("orderStatus", SalesNs)).Value)
        Assert.Equal("2", rec.Descendants(XName.Get("quantity", SalesNs)).Single().Value)
        Assert.True(res.status.isSuccess)
        ' baseRef is declared as a base reference type, so the reply's xsi:type must be read as
        ' RecordRef for this cast to succeed.
        Assert.Equal("77", DirectCast(res.baseRef, RecordRef).internalId)
    End Sub

    <Fact>
    Public Sub Search_SendsCriteriaAndReadsRows()
        Dim search As New TransactionSearch With {.basic = New TransactionSearchBasic With {
            .type = New SearchEnumMultiSelectField With {.operator = SearchEnumMultiSelectFieldOperator.anyOf, .operatorSpecified = True, .searchValue = {"_salesOrder"}}}}
        Dim res As SearchResult = Nothing
        Dim sent = CallOnce(Function(s) s.search(search),
            "<searchResponse xmlns=""" & MsgsNs & """><platformCore:searchResult><platformCore:status isSuccess=""true""/><platformCore:totalRecords>1</platformCore:totalRecords>" &
            "<platformCore:searchRowList><platformCore:searchRow xsi:type=""tranSales:TransactionSearchRow"" xmlns:tranSales=""" & SalesNs & """>" &
            "<tranSales:basic xmlns:platformCommon=""" & CommonNs & """><platformCommon:tranId><platformCore:searchValue>SO1001</platformCore:searchValue></platformCommon:tranId>" &
            "<platformCommon:internalId><platformCore:searchValue internalId=""88""/></platformCommon:internalId></tranSales:basic>" &
            "</platformCore:searchRow></platformCore:searchRowList></platformCore:searchResult></searchResponse>", res)

        Dim rec = sent.Descendants(XName.Get("searchRecord", MsgsNs)).Single()
        Assert.Equal(XName.Get("TransactionSearch", SalesNs), XsiType(rec))
        ' The criteria nest across namespaces: basic sits in the sales namespace, its type field
        ' in common, and the searchValue in core.
        Dim type = rec.Element(XName.Get("basic", SalesNs)).Element(XName.Get("type", CommonNs))
        Assert.Equal("anyOf", type.Attribute("operator").Value)
        Assert.Equal("_salesOrder", type.Element(XName.Get("searchValue", CoreNs)).Value)

        Assert.True(res.status.isSuccess)
        ' The row's xsi:type selects TransactionSearchRow when it is read; tranId and internalId
        ' come back as arrays, so the first entry is checked.
        Dim row = Assert.IsType(Of TransactionSearchRow)(res.searchRowList.Single())
        Assert.Equal("SO1001", row.basic.tranId(0).searchValue)
        Assert.Equal("88", row.basic.internalId(0).searchValue.internalId)
    End Sub

End Class
