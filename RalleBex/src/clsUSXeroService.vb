' Holds the Xero connection state and the REST calls that read and write Xero accounting data.
' Connect blocks on oauth2 from the other partial file, then immediately runs a refresh-token
' exchange, so accessToken, refreshToken and tenantID are set before any API call. Every API
' request sends accessToken as a Bearer header and tenantID as Xero-tenant-id. Reads deserialize
' the response into TopList and map the records to the application's entity types. Writes flatten
' a record's public properties into a dictionary and POST it as JSON. Base URLs come from app
' settings, with fixed defaults when a setting returns Nothing. Failures are mostly shown in
' message boxes and signalled by returning Nothing or False.
Imports System.Net
Imports System.Text
Imports RestSharp
Imports RalleBex.Tables.GenericEntites
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Partial Public Class clsUSXeroService
    Implements IDisposable
    'https://developer.xero.com/documentation/tools/api-explorer?endpointUrl=Invoices
    'https://github.com/XeroAPI/Xero-Net/wiki/Getting-Started-with-.NETCore

    Public XeroConnectionOptions As RegOptions.clsApplicationOptions.AccountingOptions.AccountingOptionsXero

    ''' <summary>
    ''' Set by the /signin callback and consumed by the authorization-code exchange in oauth2.
    ''' </summary>
    Private xeroCode As String
    Public accessToken As String
    ''' <summary>
    ''' The local time at which the current access token expires, derived from expires_in.
    ''' </summary>
    Public accessTokenExpires As Date
    ''' <summary>
    ''' Replaced by each token exchange, so the most recently issued refresh token is the one sent
    ''' next time.
    ''' </summary>
    Private refreshToken As String
    Public tenantID As String
    ''' <summary>
    ''' Starts True; oauth2 sets it to False while listening and back to True once a valid callback
    ''' arrives.
    ''' </summary>
    Private stopListening As Boolean = True
    ''' <summary>
    ''' Used both as the listener prefix and as the redirect_uri in the authorize and token
    ''' requests, so these always agree.
    ''' </summary>
    Private callbackurl As String = "http://localhost:17459/signin/"
    Public AuthenticationForm As Form

    ''' <summary>
    ''' Blocks on the async sign-in through .Result, then refreshes the tokens. The returned value
    ''' comes from the refresh step. Any exception from either step, including a failed code
    ''' exchange, yields False.
    ''' </summary>
    Public Overridable Function Connect() As Boolean
        Try
            Dim bResult = oauth2().Result()
            bResult = getOfflineAccessCodeandRefreshToken()
            Return bResult
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fetches the Items endpoint and shows the raw response body in a message box; no value is
    ''' assigned to the function's result.
    ''' </summary>
    Public Function getItems()
        Dim Url = If(ModTransfer.AppSetting("XeroApiUrl"), "https://api.xero.com/api.xro/2.0/") & "Items"
        Dim client = New RestClient(Url)
        Dim request = New RestRequest("", RestSharp.Method.Get)
        request.AddHeader("Authorization", "Bearer " & accessToken)
        request.AddHeader("Xero-tenant-id", tenantID)
        request.AddHeader("Content-Type", "application/json")
        Dim response As RestResponse = client.Execute(request)
        MsgBox(response.Content)

    End Function

    ''' <summary>
    ''' On HTTP 200, each deserialized invoice is converted with ToGESale. On any other status, the
    ''' error message is shown and an empty list is returned. An exception, such as a missing
    ''' invoices array, returns Nothing.
    ''' </summary>
    Public Function getInvoices() As List(Of GESale)
        Try
            Dim result As New List(Of GESale)
            Dim Url = If(ModTransfer.AppSetting("XeroApiUrl"), "https://api.xero.com/api.xro/2.0/") & "Invoices"
            Dim client = New RestClient(Url)
            Dim request = New RestRequest("", RestSharp.Method.Get)
            request.AddHeader("Authorization", "Bearer " & accessToken)
            request.AddHeader("Xero-tenant-id", tenantID)
            request.AddHeader("Content-Type", "application/json")

            Dim response As RestResponse = client.Execute(request)
            If response.StatusCode = HttpStatusCode.OK Then
                Dim Invoices = JsonConvert.DeserializeObject(Of TopList)(response.Content)
                For Each Invoice In Invoices.invoices
                    result.Add(Invoice.ToGESale)
                Next
            Else
                MsgBox(response.ErrorMessage)
            End If
            Return result

        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Function putInvoice(clOrder As Tables.XeroTables.Invoice) As Boolean
        Try
            Dim URL As String = If(ModTransfer.AppSetting("XeroApiUrl"), "https://api.xero.com/api.xro/2.0/") & "Invoices"

            Dim client = New RestClient(URL)
            Dim request = New RestRequest("", RestSharp.Method.Post)
            request.AddHeader("Authorization", "Bearer " & accessToken)
            request.AddHeader("Xero-tenant-id", tenantID)
            request.AddHeader("Content-Type", "application/json")
            Dim sOrder As New Dictionary(Of String, Object)

            ' Only non-null public properties whose names do not start with "_" are sent. Date and
            ' DateTime values go through MYSQLDateTime and are kept only when their year is after
            ' 1970. For example, an unset Date (year 1) is dropped from the body.
            For Each pi As System.Reflection.PropertyInfo In clOrder.GetType().GetProperties()
                If Not IsNothing(pi.GetValue(clOrder, Nothing)) Then
                    If Left(pi.Name, 1) <> "_" Then
                        Select Case pi.PropertyType.Name.ToUpper
                            Case "Date".ToUpper, "DateTime".ToUpper
                                'convert to mysql compatible datetime stamp
                                If IsDate(pi.GetValue(clOrder, Nothing)) Then
                                    If CType(pi.GetValue(clOrder, Nothing), Date).Year > 1970 Then
                                        sOrder.Add(pi.Name, ModTransfer.clCommon.MYSQLDateTime(CType(pi.GetValue(clOrder, Nothing), Date)))
                                    End If
                                End If
                            Case Else
                                sOrder.Add(pi.Name, pi.GetValue(clOrder, Nothing))
                        End Select

                    End If
                End If
            Next

            ' The dictionary is serialized to a JSON string first, and that string is what gets
            ' passed to AddJsonBody.
            Dim json = JsonConvert.SerializeObject(sOrder)
            request.AddJsonBody(json)
            Dim response As RestResponse = client.Execute(request)
            If response.StatusCode <> HttpStatusCode.OK Then
                MsgBox(response.ErrorMessage)
            End If

            ' Success means exactly HTTP 200; any other status returns False after the message
            ' box.
            Return (response.StatusCode = HttpStatusCode.OK)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' If getRecords returns Nothing, reading .contacts throws, and the Catch turns that into
    ''' Nothing. Callers therefore get either the full mapped list or Nothing.
    ''' </summary>
    Public Function getContacts() As List(Of GECustomerEntity)
        Try
            Dim Contacts As TopList = getRecords(If(ModTransfer.AppSetting("XeroApiUrl"), "https://api.xero.com/api.xro/2.0/") & "Contacts")

            Dim result As New List(Of GECustomerEntity)
            For Each Contact In Contacts.contacts
                result.Add(Contact.ToGECustomer)
            Next
            Return result

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function putContact(clContact As Tables.XeroTables.Contact) As Boolean
        ' Contacts go through the shared reflection-based PutRecord rather than a type-specific
        ' copy as invoices do.
        Return PutRecord(clContact, If(ModTransfer.AppSetting("XeroApiUrl"), "https://api.xero.com/api.xro/2.0/") & "Contacts")
    End Function

    ''' <summary>
    ''' Returns the deserialized TopList on HTTP 200. Otherwise it tries to read the body as a
    ''' XeroError and show its Title and Detail, and returns Nothing; a body that cannot be read
    ''' that way shows the parse exception's message instead.
    ''' </summary>
    Protected Function getRecords(sURL As String) As TopList
        Try
            Dim client = New RestClient(sURL)
            Dim request = New RestRequest("", RestSharp.Method.Get)
            request.AddHeader("Authorization", "Bearer " & accessToken)
            request.AddHeader("Xero-tenant-id", tenantID)
            request.AddHeader("Content-Type", "application/json")

            Dim response As RestResponse = client.Execute(request)
            If response.StatusCode = HttpStatusCode.OK Then
                Return JsonConvert.DeserializeObject(Of TopList)(response.Content)
            Else
                Try
                    Dim err = JsonConvert.DeserializeObject(Of XeroError)(response.Content)
                    MsgBox(err.Detail, MsgBoxStyle.Exclamation, err.Title)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same flattening and posting as putInvoice, but for any record object, so both share the same
    ''' rules on which properties are sent.
    ''' </summary>
    Protected Function PutRecord(clRecord As Object, sURL As String) As Boolean
        Try
            Dim client = New RestClient(sURL)
            Dim request = New RestRequest("", RestSharp.Method.Post)
            request.AddHeader("Authorization", "Bearer " & accessToken)
            request.AddHeader("Xero-tenant-id", tenantID)
            request.AddHeader("Content-Type", "application/json")
            Dim sRecord As New Dictionary(Of String, Object)

            For Each pi As System.Reflection.PropertyInfo In clRecord.GetType().GetProperties()
                If Not IsNothing(pi.GetValue(clRecord, Nothing)) Then
                    If Left(pi.Name, 1) <> "_" Then
                        Select Case pi.PropertyType.Name.ToUpper
                            Case "Date".ToUpper, "DateTime".ToUpper
                                'convert to mysql compatible datetime stamp
                                If IsDate(pi.GetValue(clRecord, Nothing)) Then
                                    If CType(pi.GetValue(clRecord, Nothing), Date).Year > 1970 Then
                                        sRecord.Add(pi.Name, ModTransfer.clCommon.MYSQLDateTime(CType(pi.GetValue(clRecord, Nothing), Date)))
                                    End If
                                End If
                            Case Else
                                sRecord.Add(pi.Name, pi.GetValue(clRecord, Nothing))
                        End Select

                    End If
                End If
            Next

            Dim json = JsonConvert.SerializeObject(sRecord)
            request.AddJsonBody(json)
            Dim response As RestResponse = client.Execute(request)
            If response.StatusCode <> HttpStatusCode.OK Then
                MsgBox(response.ErrorMessage)
            End If

            Return (response.StatusCode = HttpStatusCode.OK)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function getBase64Encoded() As String
        ' Builds the HTTP Basic credential from client_id and client_secret joined by a colon. For
        ' example, "abc:xyz" encodes to "YWJjOnh5eg==".
        Dim encodingString = XeroConnectionOptions.XeroConnection.client_id & ":" & XeroConnectionOptions.XeroConnection.client_secret
        Dim byteString As Byte() = System.Text.Encoding.ASCII.GetBytes(encodingString)
        Return Convert.ToBase64String(byteString)
    End Function

    ''' <summary>
    ''' Performs the refresh_token grant, replacing accessToken, its expiry and refreshToken. An
    ''' "error" property returns False, but an unparsable body throws to the caller.
    ''' </summary>
    Public Function getOfflineAccessCodeandRefreshToken() As Boolean
        Dim sAuth = "Basic " & getBase64Encoded()
        Dim client = New RestClient(If(ModTransfer.AppSetting("XeroIdentityUrl"), "https://identity.xero.com/") & "connect/token")
        Dim request = New RestRequest("", RestSharp.Method.Post)
        request.AddHeader("authorization", sAuth)
        request.AddHeader("Content-Type", "application/x-www-form-urlencoded")
        request.AddParameter("grant_type", "refresh_token", True)
        request.AddParameter("refresh_token", refreshToken, True)
        Dim response As RestResponse = client.Execute(request)
        'Convert the response to JSON Object
        Dim jsonObject = JObject.Parse("{'results':" & response.Content & "}")
        For Each token In jsonObject("results").ToList()
            Select Case CType(token, Newtonsoft.Json.Linq.JProperty).Name
                Case "access_token"
                    accessToken = CType(token, Newtonsoft.Json.Linq.JProperty).Value
                Case "expires_in"
                    accessTokenExpires = DateAndTime.DateAdd(DateInterval.Second, CDbl(CType(token, Newtonsoft.Json.Linq.JProperty).Value), DateAndTime.Now)
                Case "refresh_token"
                    refreshToken = CType(token, Newtonsoft.Json.Linq.JProperty).Value
                Case "error"
                    Dim sError As String = CType(token, Newtonsoft.Json.Linq.JProperty).Value
                    Return False
            End Select
        Next
        Return True

    End Function

    ''' <summary>
    ''' Only suppresses finalization; the class holds no disposable fields, and the listener is
    ''' closed inside oauth2.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        System.GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The shape the API responses are deserialized into. Json.NET matches property names
    ''' case-insensitively, so "Invoices" or "Contacts" fills the matching list, and a response
    ''' without one leaves it Nothing.
    ''' </summary>
    Protected Class TopList
        Public Property invoices As List(Of Tables.XeroTables.Invoice)
        Public Property contacts As List(Of Tables.XeroTables.Contact)
    End Class
    ''' <summary>
    ''' Reads JSON that may be either an array or a single object into a List(Of T). For example, a
    ''' lone {...} becomes a one-element list. CanConvert accepts only List(Of T), and since
    ''' CanWrite is False the serializer never calls WriteJson.
    ''' </summary>
    Public Class SingleOrArrayConverter(Of T)
        Inherits JsonConverter

        Public Overrides Function CanConvert(objectType As Type) As Boolean
            Return (objectType = GetType(List(Of T)))
        End Function

        Public Overrides Function ReadJson(
            reader As JsonReader, objectType As Type, existingValue As Object,
            serializer As JsonSerializer) As Object

            Dim token As JToken = JToken.Load(reader)
            If token.Type = JTokenType.Array Then
                Return token.ToObject(Of List(Of T))()
            End If
            Return New List(Of T) From {token.ToObject(Of T)()}
        End Function

        Public Overrides ReadOnly Property CanWrite As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Sub WriteJson(
            writer As JsonWriter, value As Object,
            serializer As JsonSerializer)

            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>
    ''' Carries only the invoice ID and number.
    ''' </summary>
    Public Class XeroInvoice
        Public Property InvoiceID As String
        Public Property InvoiceNumber As String
    End Class

End Class
