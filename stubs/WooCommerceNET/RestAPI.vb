' Stand-in for the WooCommerceNET library (not served by any registry here): the shop's REST
' API reached with JSON over HTTP at the URL the caller gives (such as
' http://shop/wp-json/wc/v3/). Over https the key and secret go as Basic authentication (or in
' the query string when authorizedHeader is False); over plain http the request is signed with
' one-legged OAuth 1.0a (HMAC-SHA256), as WooCommerce asks. With oauth_token set (a WordPress
' OAuth connection) requests carry an OAuth 1.0a HMAC-SHA1 Authorization header.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Enum APIVersion
    Unknown
    Version1
    Version2
    Version3
End Enum

Public Class RestAPI
    Private ReadOnly _Url As String
    Private ReadOnly _Key As String
    Private ReadOnly _Secret As String
    Private ReadOnly _AuthorizedHeader As Boolean

    Public Property oauth_token As String
    Public Property oauth_token_secret As String

    Public Sub New(url As String, key As String, secret As String, Optional authorizedHeader As Boolean = True)
        _Url = If(url.EndsWith("/"), url, url & "/")
        _Key = key
        _Secret = secret
        _AuthorizedHeader = authorizedHeader
    End Sub

    Public ReadOnly Property Url As String
        Get
            Return _Url
        End Get
    End Property

    ''' <summary>Read from the URL: .../wc/v3/ is Version3, and so on.</summary>
    Public ReadOnly Property Version As APIVersion
        Get
            Dim lower = _Url.ToLowerInvariant()
            If lower.Contains("wc/v3") Then Return APIVersion.Version3
            If lower.Contains("wc/v2") Then Return APIVersion.Version2
            If lower.Contains("wc/v1") Then Return APIVersion.Version1
            ' A legacy .../wc-api/v3/ address falls through to Unknown in this stub, because the
            ' enum has no Legacy member; the WooCommerceNET library reports such an address as its
            ' own Legacy version.
            Return APIVersion.Unknown
        End Get
    End Property

    Friend Shared ReadOnly JsonSettings As New JsonSerializerSettings With {
        .NullValueHandling = NullValueHandling.Ignore,
        .Converters = New List(Of JsonConverter) From {New DecimalAsStringConverter()}}

    ''' <summary>
    ''' Sends one request (baseUrl defaults to Url) and returns the answer's JSON text; an answer
    ''' other than 2xx throws with the shop's message.
    ''' </summary>
    Friend Function SendRequest(method As String, endpoint As String, parameters As Dictionary(Of String, String), body As Object, Optional baseUrl As String = Nothing) As String
        Dim address As String = If(baseUrl, _Url) & endpoint
        Dim query As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
        If parameters IsNot Nothing Then
            For Each p In parameters
                query(p.Key) = p.Value
            Next
        End If
        Dim authorization As String = Nothing
        If Not String.IsNullOrEmpty(oauth_token) Then
            Dim oauth = OAuthSign(method, address, query, oauth_token, oauth_token_secret, "HMAC-SHA1")
            authorization = "OAuth " & String.Join(",", oauth.Select(Function(p) Escape(p.Key) & "=""" & Escape(p.Value) & """"))
        ElseIf address.StartsWith("https", StringComparison.OrdinalIgnoreCase) Then
            If _AuthorizedHeader Then
                authorization = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(_Key & ":" & _Secret))
            Else
                query("consumer_key") = _Key
                query("consumer_secret") = _Secret
            End If
        Else
            For Each p In OAuthSign(method, address, query, Nothing, Nothing, "HMAC-SHA256")
                query(p.Key) = p.Value
            Next
        End If
        If query.Count > 0 Then address &= "?" & String.Join("&", query.Select(Function(p) Escape(p.Key) & "=" & Escape(p.Value)))

        Dim request = CType(WebRequest.Create(address), HttpWebRequest)
        request.Method = method
        request.Accept = "application/json"
        request.UserAgent = "WooCommerce.NET"
        If authorization IsNot Nothing Then request.Headers(HttpRequestHeader.Authorization) = authorization
        If body IsNot Nothing Then
            Dim data = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(body, JsonSettings))
            request.ContentType = "application/json"
            request.ContentLength = data.Length
            Using stream = request.GetRequestStream()
                stream.Write(data, 0, data.Length)
            End Using
        End If
        Try
            Using response = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
                Return reader.ReadToEnd()
            End Using
        Catch ex As WebException When ex.Response IsNot Nothing
            Dim text As String
            Using reader As New StreamReader(ex.Response.GetResponseStream())
                text = reader.ReadToEnd()
            End Using
            Throw New WebException(If(text.Length > 0, text, ex.Message), ex, ex.Status, ex.Response)
        End Try
    End Function

    ' OAuth 1.0a: signs method, address and every query parameter; returns the oauth_* parameters.
    Private Function OAuthSign(method As String, address As String, query As IDictionary(Of String, String), token As String, tokenSecret As String, signatureMethod As String) As SortedDictionary(Of String, String)
        Dim oauth As New SortedDictionary(Of String, String)(StringComparer.Ordinal) From {
            {"oauth_consumer_key", _Key},
            {"oauth_nonce", Guid.NewGuid().ToString("N")},
            {"oauth_signature_method", signatureMethod},
            {"oauth_timestamp", CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds).ToString(CultureInfo.InvariantCulture)}}
        If token IsNot Nothing Then
            oauth.Add("oauth_token", token)
            oauth.Add("oauth_version", "1.0")
        End If
        Dim all As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
        For Each p In query.Concat(oauth)
            all(Escape(p.Key)) = Escape(p.Value)
        Next
        Dim baseString = method.ToUpperInvariant() & "&" & Escape(address) & "&" & Escape(String.Join("&", all.Select(Function(p) p.Key & "=" & p.Value)))
        Dim signingKey = Encoding.UTF8.GetBytes(Escape(_Secret) & "&" & Escape(If(tokenSecret, "")))
        Using hmac As HMAC = If(signatureMethod = "HMAC-SHA1", CType(New HMACSHA1(signingKey), HMAC), New HMACSHA256(signingKey))
            oauth.Add("oauth_signature", Convert.ToBase64String(hmac.ComputeHash(Encoding.UTF8.GetBytes(baseString))))
        End Using
        Return oauth
    End Function

    Private Shared Function Escape(text As String) As String
        Return Uri.EscapeDataString(If(text, ""))
    End Function
End Class

''' <summary>WooCommerce sends and takes prices, weights and totals as JSON strings.</summary>
Friend Class DecimalAsStringConverter
    Inherits JsonConverter

    Public Overrides Function CanConvert(objectType As Type) As Boolean
        Return objectType Is GetType(Decimal) OrElse objectType Is GetType(Decimal?)
    End Function

    Public Overrides Sub WriteJson(writer As JsonWriter, value As Object, serializer As JsonSerializer)
        writer.WriteValue(CDec(value).ToString(CultureInfo.InvariantCulture))
    End Sub

    Public Overrides Function ReadJson(reader As JsonReader, objectType As Type, existingValue As Object, serializer As JsonSerializer) As Object
        Dim token = JToken.Load(reader)
        If token.Type = JTokenType.Null OrElse (token.Type = JTokenType.String AndAlso CStr(token).Trim() = "") Then
            Return If(objectType Is GetType(Decimal), CObj(0D), Nothing)
        End If
        If token.Type = JTokenType.String Then Return Decimal.Parse(CStr(token), NumberStyles.Float, CultureInfo.InvariantCulture)
        Return token.ToObject(Of Decimal)()
    End Function
End Class
