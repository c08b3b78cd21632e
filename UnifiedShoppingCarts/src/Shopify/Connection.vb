' Keeps the store URL and bearer token for one Shopify store connection and builds RestSharp
' client and request pairs from them. Connect must succeed first, since createRequest reads the
' stored URL and token; each createRequest call replaces the shared client and request that the
' Client and Request properties expose.
Imports RalleBex
Imports RestSharp

Namespace Shopify
    Public Class Connection

        Protected _api_url As String = "" 'replace with API url from stores
        Protected _token As String = "" 'the user (customer) token for using this

        Protected _client As RestClient
        Protected _request As RestRequest
        Protected _connection_response As String
        Protected _LogErrors As New clsErrorLogging
        Property Request() As RestRequest
            Get
                Return _request
            End Get
            Set(ByVal value As RestRequest)
                _request = value
            End Set
        End Property
        Property Client() As RestClient
            Get
                Return _client
            End Get
            Set(ByVal value As RestClient)
                _client = value
            End Set
        End Property

        Property token() As String
            Get
                Return _token
            End Get
            Set(ByVal value As String)
                _token = value
            End Set
        End Property
        Property api_url() As String
            Get
                Return _api_url
            End Get
            Set(ByVal value As String)
                _api_url = value
            End Set
        End Property
        ReadOnly Property connection_response() As String
            Get
                Return _connection_response
            End Get
        End Property
        ReadOnly Property LogErrors() As clsErrorLogging
            Get
                Return _LogErrors
            End Get
        End Property
        Public Function Connect(oParams As GEShopifyParams) As Boolean
            Try
                ' Multiplying the trimmed lengths gives a non-zero result only when both values
                ' are non-empty: a 3-character token and a 20-character URL give 60, while a blank
                ' token gives 0 and nothing is stored.
                If (oParams.token.ToString().Trim().Length * oParams.URL.ToString().Trim().Length > 0) Then
                    token = oParams.token
                    api_url = oParams.URL
                    Return True
                End If
                Return False

            Catch ex As Exception
                ' A Nothing token or URL fails inside the Try, and the error is logged here; the
                ' function then ends without a Return, so it yields False.
                _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Low, "", "")
            End Try

        End Function
        Function createRequest(sRequest As String, eRequestType As Method, Optional sPath As String = "rest/V1/") As Boolean
            Try
                _client = New RestClient(_api_url)
                ' The path prefix is joined straight to sRequest, so "customers" becomes
                ' "rest/V1/customers" under the client's base URL.
                _request = New RestRequest(sPath + sRequest, eRequestType)
                _request.RequestFormat = DataFormat.Json
                _request.AddHeader("Authorization", "Bearer " + _token)


                Return True
            Catch
                Return False
            End Try
        End Function


    End Class
End Namespace
