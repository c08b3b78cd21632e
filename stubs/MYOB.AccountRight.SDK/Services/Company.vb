' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' The company file list and the exchange of a sign-in code for tokens.
Imports System.Configuration
Imports System.Web
Imports MYOB.AccountRight.SDK.Contracts

Namespace Services

    ''' <summary>Lists the company files that the API at the configuration's base address serves.</summary>
    Public Class CompanyFileService

        Private ReadOnly _configuration As ApiConfiguration
        Private ReadOnly _keyService As IOAuthKeyService

        Public Sub New(configuration As IApiConfiguration, Optional webRequestFactory As IWebRequestFactory = Nothing, Optional keyService As IOAuthKeyService = Nothing)
            _configuration = CType(configuration, ApiConfiguration)
            _keyService = keyService
        End Sub

        Public Function GetRange() As CompanyFile()
            Dim uri As New Uri(_configuration.ApiBaseUrl.TrimEnd("/"c) & "/")
            Return ApiRequest.FromJson(Of CompanyFile())(ApiRequest.Send("GET", uri, _configuration, _keyService, Nothing, Nothing))
        End Function

    End Class

    ''' <summary>
    ''' Trades the code that the sign-in page handed back for tokens. The sign-in server's token
    ''' address is the setting MYOB.OAuthTokenUrl (appSettings), or else the environment variable
    ''' MYOB_OAUTH_TOKEN_URL.
    ''' </summary>
    Public Class OAuthService

        Private ReadOnly _configuration As ApiConfiguration

        Public Sub New(configuration As IApiConfiguration)
            _configuration = CType(configuration, ApiConfiguration)
        End Sub

        Public Function GetTokens(code As String) As OAuthTokens
            Dim tokenUrl As String = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None).AppSettings.Settings("MYOB.OAuthTokenUrl")?.Value
            If String.IsNullOrEmpty(tokenUrl) Then tokenUrl = Environment.GetEnvironmentVariable("MYOB_OAUTH_TOKEN_URL")
            If String.IsNullOrEmpty(tokenUrl) Then
                Throw New ApiOperationException("No sign-in server is set: give MYOB.OAuthTokenUrl in appSettings or MYOB_OAUTH_TOKEN_URL.")
            End If
            Dim form As String = "client_id=" & HttpUtility.UrlEncode(_configuration.ClientId) &
                                 "&client_secret=" & HttpUtility.UrlEncode(_configuration.ClientSecret) &
                                 "&scope=CompanyFile" &
                                 "&code=" & HttpUtility.UrlEncode(code) &
                                 "&redirect_uri=" & HttpUtility.UrlEncode(_configuration.RedirectUrl) &
                                 "&grant_type=authorization_code"
            Return ApiRequest.FromJson(Of OAuthTokens)(ApiRequest.Send("POST", New Uri(tokenUrl), _configuration, Nothing, Nothing, form, "application/x-www-form-urlencoded"))
        End Function

    End Class

End Namespace
