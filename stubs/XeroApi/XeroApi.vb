' Stand-in for the XeroApi library (not served by any registry here): a private-application
' session that signs each request with OAuth 1.0a RSA-SHA1 using the application's certificate,
' and a repository that reads the organisation and the contacts as JSON from the Xero API.
Imports System.Net
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports Newtonsoft.Json.Linq

Namespace Model
    Public Class Organisation
        Public Property Name As String
    End Class

    Public Class Contact
        Public Property IsCustomer As Boolean
    End Class
End Namespace

Public Class XeroApiPrivateSession
    ' The API address is a setting (appSettings "XeroApiUrl"); by default the local host stand-in.
    Private Shared ReadOnly ApiUrl As String = If(Global.System.Configuration.ConfigurationManager.OpenExeConfiguration(Global.System.Configuration.ConfigurationUserLevel.None).AppSettings.Settings("XeroApiUrl")?.Value, "http://127.0.0.1:8085/xero/api.xro/2.0/")
    Private ReadOnly _UserAgent As String
    Private ReadOnly _ConsumerKey As String
    Private ReadOnly _Certificate As X509Certificate2

    Public Sub New(userAgent As String, consumerKey As String, certificate As X509Certificate2)
        _UserAgent = userAgent
        _ConsumerKey = consumerKey
        _Certificate = certificate
    End Sub

    ''' <summary>GETs an endpoint (such as "Contacts") and returns the parsed JSON answer.</summary>
    Friend Function GetJson(endpoint As String) As JObject
        Dim url As String = ApiUrl & endpoint
        Dim request = CType(WebRequest.Create(url), HttpWebRequest)
        request.Method = "GET"
        request.Accept = "application/json"
        request.UserAgent = _UserAgent
        request.Headers(HttpRequestHeader.Authorization) = AuthorizationHeader("GET", url)
        Using response = request.GetResponse(), reader As New IO.StreamReader(response.GetResponseStream())
            Return JObject.Parse(reader.ReadToEnd())
        End Using
    End Function

    ' For a private application the token is the consumer key.
    Private Function AuthorizationHeader(method As String, url As String) As String
        Dim oauth As New SortedDictionary(Of String, String)(StringComparer.Ordinal) From {
            {"oauth_consumer_key", _ConsumerKey},
            {"oauth_nonce", Guid.NewGuid().ToString("N")},
            {"oauth_signature_method", "RSA-SHA1"},
            {"oauth_timestamp", CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds).ToString()},
            {"oauth_token", _ConsumerKey},
            {"oauth_version", "1.0"}}
        Dim baseString As String = method & "&" & Uri.EscapeDataString(url) & "&" &
            Uri.EscapeDataString(String.Join("&", oauth.Select(Function(p) Uri.EscapeDataString(p.Key) & "=" & Uri.EscapeDataString(p.Value))))
        Dim signature = _Certificate.GetRSAPrivateKey().SignData(Encoding.ASCII.GetBytes(baseString), HashAlgorithmName.SHA1, RSASignaturePadding.Pkcs1)
        oauth.Add("oauth_signature", Convert.ToBase64String(signature))
        Return "OAuth " & String.Join(",", oauth.Select(Function(p) p.Key & "=""" & Uri.EscapeDataString(p.Value) & """"))
    End Function
End Class

Public Class Repository
    Private ReadOnly _Session As XeroApiPrivateSession

    Public Sub New(session As XeroApiPrivateSession)
        _Session = session
    End Sub

    Public ReadOnly Property Organisation As Model.Organisation
        Get
            Return _Session.GetJson("Organisation")("Organisations").First.ToObject(Of Model.Organisation)()
        End Get
    End Property

    Public ReadOnly Property Contacts As IEnumerable(Of Model.Contact)
        Get
            Return _Session.GetJson("Contacts")("Contacts").ToObject(Of List(Of Model.Contact))()
        End Get
    End Property
End Class
