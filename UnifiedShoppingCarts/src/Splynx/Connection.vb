' Holds an authenticated session against the Splynx REST API and builds requests that carry its
' token. Connect posts admin credentials as JSON to the token endpoint, then stores the returned
' access and refresh tokens, their expirations and the base URL. createRequest uses that URL and
' access token to prepare the shared Client and Request that callers then send. Connect must
' succeed before createRequest is called, and each createRequest replaces the previous Client and
' Request, so one request must be sent before the next is built.
Imports Newtonsoft.Json
Imports RestSharp
Imports System.Net.Http
Imports System.Reflection
Imports System.Text
Imports RalleBex

Namespace Splynx

    Public Class Connection

        Protected _api_url As String = ""
        Protected _access_token As String = ""
        Protected _access_token_expiration As String
        Protected _refresh_token As String
        Protected _refresh_token_expiration As String
        Protected _client As RestClient
        Protected _request As RestRequest
        Protected _connection_response As String       'JSON response from connection request
        ''' <summary>
        ''' Collects the errors Connect catches; it is exposed read-only so callers can inspect them
        ''' after a False result.
        ''' </summary>
        Protected _LogErrors As New clsErrorLogging

        Public Property Request As RestRequest
            Get
                Return _request
            End Get
            Set(value As RestRequest)
                _request = value
            End Set
        End Property

        Public Property Client As RestClient
            Get
                Return _client
            End Get
            Set(value As RestClient)
                _client = value
            End Set
        End Property

        Public Property access_token As String
            Get
                Return _access_token
            End Get
            Set(value As String)
                _access_token = value
            End Set
        End Property

        Public Property access_token_expiration As String
            Get
                Return _access_token_expiration
            End Get
            Set(value As String)
                _access_token_expiration = value
            End Set
        End Property

        Public Property refresh_token As String
            Get
                Return _refresh_token
            End Get
            Set(value As String)
                _refresh_token = value
            End Set
        End Property

        Public Property refresh_token_expiration As String
            Get
                Return _refresh_token_expiration
            End Get
            Set(value As String)
                _refresh_token_expiration = value
            End Set
        End Property

        Public Property api_url As String
            Get
                Return _api_url
            End Get
            Set(value As String)
                _api_url = value
            End Set
        End Property

        Public ReadOnly Property connection_response As String
            Get
                Return _connection_response
            End Get
        End Property

        Public ReadOnly Property LogErrors As clsErrorLogging
            Get
                Return _LogErrors
            End Get
        End Property

        ''' <summary>
        ''' Returns True only when the token request got a success status and its body parsed. Any
        ''' exception is logged and yields False, including the one EnsureSuccessStatusCode throws
        ''' for a non-success status, and the earlier tokens and api_url are left as they were.
        ''' </summary>
        Public Function Connect(oParams As GESPLynxParams) As Boolean
            Try

                ' Define the request parameters
                Dim sSpecificFeed As String = "/api/2.0/admin/auth/tokens"
                Dim authParams = New AuthTokenRequest() With {
                    .auth_type = "admin",
                    .login = oParams.Username,
                    .password = oParams.Password
                }
                Dim json = JsonConvert.SerializeObject(authParams)
                Dim content = New StringContent(json, Encoding.UTF8, "application/json")

                Using httpClient As New HttpClient()
                    ' .Result blocks the calling thread until the POST completes; the target is
                    ' the configured base URL with the token path appended.
                    Dim response = httpClient.PostAsync(oParams.URL + sSpecificFeed, content).Result
                    response.EnsureSuccessStatusCode()

                    Dim responseBody = response.Content.ReadAsStringAsync().Result
                    ' The token response is read back into a new Connection, whose public property
                    ' names match the JSON fields; only the four token values are copied from it.
                    Dim connection = JsonConvert.DeserializeObject(Of Connection)(responseBody)

                    _access_token = connection.access_token
                    _access_token_expiration = connection.access_token_expiration
                    _refresh_token = connection.refresh_token
                    _refresh_token_expiration = connection.refresh_token_expiration
                    ' api_url is stored only after a successful token exchange, so createRequest
                    ' builds against the server that issued the current token.
                    Me.api_url = oParams.URL

                End Using


                Return True

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.NA, "", "")
                Return False

            End Try

        End Function

        ''' <summary>
        ''' Builds a JSON request on a new RestClient for api_url, with path sPath followed by
        ''' sRequest: /api/2.0/admin plus /customers/customer/42 gives
        ''' /api/2.0/admin/customers/customer/42. Returns False instead of throwing if construction
        ''' fails, and nothing is logged in that case.
        ''' </summary>
        Public Function createRequest(sRequest As String, eRequestType As RestSharp.Method, Optional sPath As String = "/api/2.0/admin") As Boolean
            Try
                _client = New RestClient(_api_url)
                _request = New RestRequest($"{sPath}" & sRequest, eRequestType) With {
                    .RequestFormat = DataFormat.Json
                }
                ' Each request authenticates with the access token from the last Connect, sent in
                ' the Splynx-EA scheme.
                _request.AddHeader("Authorization", $"Splynx-EA (access_token={_access_token})")

                Return True


            Catch ex As Exception
                Return False

            End Try


        End Function

        ''' <summary>
        ''' Body of the token request; Newtonsoft serializes the public properties under these
        ''' lowercase names.
        ''' </summary>
        Public Class AuthTokenRequest
            Private _auth_type As String
            Private _login As String
            Private _password As String

            Public Property auth_type As String
                Get
                    Return _auth_type
                End Get
                Set(ByVal value As String)
                    _auth_type = value
                End Set
            End Property

            Public Property login As String
                Get
                    Return _login
                End Get
                Set(ByVal value As String)
                    _login = value
                End Set
            End Property

            Public Property password As String
                Get
                    Return _password
                End Get
                Set(ByVal value As String)
                    _password = value
                End Set
            End Property
        End Class

    End Class

End Namespace
