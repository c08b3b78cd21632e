' Runs the OAuth 2 authorization-code sign-in against Xero and leaves the resulting tokens and
' tenant on the instance. oauth2 starts an HttpListener on the callback URL and opens the browser
' at the authorize endpoint with a fresh random state. It then handles incoming requests one at a
' time, passing each to ProcessRequestAsync, until one is the /signin callback with the matching
' state. That callback stores the authorization code in xeroCode, which oauth2 exchanges for
' access and refresh tokens before asking the connections endpoint for a tenant. The API calls in
' the other partial file read accessToken and tenantID afterwards.
Imports System.IO
Imports System.Net
Imports System.Text
Imports RestSharp
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Partial Public Class clsUSXeroService

    ''' <summary>
    ''' Holds the state sent in the authorize URL and checked against each callback. While it is
    ''' Nothing or empty, every callback is rejected.
    ''' </summary>
    Private oauthState As String

    ''' <summary>
    ''' Draws 16 bytes from the cryptographic generator and writes them as hex with the dashes
    ''' removed, giving 32 uppercase hex characters. For example, bytes 0A FF become "0A-FF" and
    ''' then "0AFF".
    ''' </summary>
    Private Shared Function NewOAuthState() As String
        Dim bytes(15) As Byte
        Using rng = System.Security.Cryptography.RandomNumberGenerator.Create()
            rng.GetBytes(bytes)
        End Using
        Return BitConverter.ToString(bytes).Replace("-", "")
    End Function

    ' Example of the functions needed for the oauth2 process
    Public Async Function oauth2() As Task(Of Boolean)

        Dim listener As HttpListener = Nothing

        Try
            Console.WriteLine("XERO OAuth 2 Token - Auth Code Demo")


            Dim prefix = String.Format(callbackurl)
            listener = New HttpListener()
            listener.Prefixes.Add(prefix)
            Try
                ' If the listener cannot start, the message is shown and the method returns False
                ' before the browser is opened.
                listener.Start()
                ' stopListening starts as True, so it must be reset here or the first successful
                ' callback would not be the only thing that ends the loop.
                stopListening = False
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try

            ' The redirect_uri is URL-encoded for the query string. The token exchange must later
            ' send the same callback URL, unencoded in the form body.
            Dim sUrl = WebUtility.UrlEncode(String.Format(callbackurl))
            oauthState = NewOAuthState()

            ' The base URL can be overridden by the XeroLoginUrl setting. The offline_access scope
            ' is what makes the token response include the refresh_token used by
            ' getOfflineAccessCodeandRefreshToken.
            Process.Start(If(ModTransfer.AppSetting("XeroLoginUrl"), "https://login.xero.com/identity/") & $"connect/authorize?response_type=code&state={oauthState}&client_id={XeroConnectionOptions.XeroConnection.client_id}&scope=offline_access%20openid%20profile%20email%20accounting.settings%20accounting.transactions%20accounting.contacts&redirect_uri=" & sUrl)

            'handle the callback in an async process
            Do While listener.IsListening

                ' GetContext blocks until the browser sends a request. Requests other than a valid
                ' /signin callback make ProcessRequestAsync return False, and the loop waits for
                ' the next one.
                Dim context As HttpListenerContext = listener.GetContext()

                Try

                    If Await ProcessRequestAsync(context) Then
                        stopListening = True
                    End If
                Catch ex As Exception
                    ' A failure on one request is only logged, and the listener keeps waiting.
                    Console.WriteLine($"# EXCEPTION # {ex.StackTrace}")
                    ' Ignore this, another thread probably sorted it out
                End Try

                ' Shutdown after success
                If stopListening Then
                    ' Stopping clears IsListening, which ends the loop once the code has been
                    ' captured.
                    listener.Stop()
                End If

            Loop
            listener.Stop()
            listener.Close()

            'swap code for auth tokens
            Dim sAuth = "Basic " & getBase64Encoded()
            ' Exchanges the code at the token endpoint as a form-encoded POST, authenticated with
            ' HTTP Basic client credentials.
            Dim client = New RestClient(If(ModTransfer.AppSetting("XeroIdentityUrl"), "https://identity.xero.com/") & "connect/token")
            Dim request = New RestRequest("", RestSharp.Method.Post)
            request.AddHeader("authorization", sAuth)
            request.AddHeader("Content-Type", "application/x-www-form-urlencoded")
            request.AddParameter("grant_type", "authorization_code", True)
            request.AddParameter("code", xeroCode, True)
            request.AddParameter("redirect_uri", String.Format(callbackurl), True)
            Dim response As RestResponse = client.Execute(request)
            'Convert the response to JSON Object
            Dim jsonObject = JObject.Parse("{'results':" & response.Content & "}")
            For Each token In jsonObject("results").ToList()
                Select Case CType(token, Newtonsoft.Json.Linq.JProperty).Name
                    Case "access_token"
                        accessToken = CType(token, Newtonsoft.Json.Linq.JProperty).Value
                    Case "expires_in"
                        ' expires_in is a count of seconds added to the local clock. For example,
                        ' 1800 gives an expiry 30 minutes from now.
                        accessTokenExpires = DateAndTime.DateAdd(DateInterval.Second, CDbl(CType(token, Newtonsoft.Json.Linq.JProperty).Value), DateAndTime.Now)
                    Case "refresh_token"
                        refreshToken = CType(token, Newtonsoft.Json.Linq.JProperty).Value
                    Case "error"
                        Dim sError As String = CType(token, Newtonsoft.Json.Linq.JProperty).Value
                        ' An error in the token exchange is raised as an exception, whereas the
                        ' refresh path returns False instead.
                        Throw New InvalidOperationException("Xero token exchange failed: " & sError)
                End Select
            Next

            'Get a tenant to work with
            Try
                ' The connections response is a JSON array, so after wrapping, 'results' holds one
                ' object per authorised tenant.
                client = New RestClient(If(ModTransfer.AppSetting("XeroConnectionsUrl"), "https://api.xero.com/connections"))
                request = New RestRequest("", RestSharp.Method.Get)
                request.AddHeader("Authorization", "Bearer " & accessToken)
                request.AddHeader("Content-Type", "application/json")
                response = client.Execute(request)
                'Convert the response to JSON Object
                jsonObject = JObject.Parse("{'results':" & response.Content & "}")
                Dim sValue As String
                Dim dtConnections As New DataTable("tenants")
                Dim dc As New DataColumn("tenantID", Type.GetType("System.String"))
                dtConnections.Columns.Add(dc)
                dc = New DataColumn("tenantName", Type.GetType("System.String"))
                dtConnections.Columns.Add(dc)

                For Each connection In jsonObject("results").ToList()
                    Dim drConnect As DataRow = dtConnections.NewRow
                    sValue = CType(CType(connection, JObject).Item("tenantId"), Newtonsoft.Json.Linq.JValue).Value
                    drConnect.Item("tenantID") = sValue
                    sValue = CType(CType(connection, JObject).Item("tenantName"), Newtonsoft.Json.Linq.JValue).Value
                    drConnect.Item("tenantName") = sValue
                    dtConnections.Rows.Add(drConnect)
                Next
                ' With no connections, the user is told and False is returned. With one or more,
                ' column 0 (tenantID) of the first row is used.
                Dim sTenant As String = ""
                If dtConnections.Rows.Count = 1 Then
                    sTenant = dtConnections.Rows(0).Item(0)
                ElseIf dtConnections.Rows.Count > 1 Then
                    'just pick the first one
                    sTenant = dtConnections.Rows(0).Item(0)
                Else
                    MsgBox("Xero Intergration requires a Xero Account to be authorised to connect to!", MsgBoxStyle.Exclamation, "Authorised Xero Account Required...")
                    Return False
                End If
                tenantID = sTenant

            Catch ex As Exception
                ' Any failure while choosing a tenant returns False rather than throwing, leaving
                ' tenantID unchanged.
                Return False
            End Try

            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Returns True only for a /signin request whose state query value matches oauthState, after
    ''' saving its code and sending a short text page. Other paths are closed with the default
    ''' response, and a state mismatch gets status 400. Both cases return False.
    ''' </summary>
    Private Async Function ProcessRequestAsync(ByVal context As HttpListenerContext) As Task(Of Boolean)
        Try
            Dim response As String = Await New StreamReader(context.Request.InputStream).ReadToEndAsync()
            If context.Request.RawUrl.StartsWith("/signin") Then
                Dim query = context.Request.QueryString
                Dim sState = context.Request.QueryString.Item("state")
                ' The comparison is ordinal and exact, so the state must match oauthState
                ' character for character, including case.
                If String.IsNullOrEmpty(oauthState) OrElse Not String.Equals(sState, oauthState, StringComparison.Ordinal) Then
                    context.Response.StatusCode = 400
                    context.Response.KeepAlive = False
                    context.Response.Close()
                    Return False
                End If
                xeroCode = context.Request.QueryString.Item("code")
                'close the window
                Dim data = Encoding.UTF8.GetBytes("You may close this web page now")
                context.Response.StatusCode = 200
                context.Response.KeepAlive = False
                ' Setting the length before writing and turning off keep-alive lets the browser
                ' finish the page and close the connection.
                context.Response.ContentLength64 = data.Length
                Await context.Response.OutputStream.WriteAsync(data, 0, data.Length)
                context.Response.Close()

                Return True
            End If
            context.Response.Close()
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
