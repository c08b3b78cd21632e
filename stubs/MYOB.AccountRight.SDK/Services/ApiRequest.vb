' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' One HTTP exchange with the AccountRight API: headers, JSON bodies and the mapping of error
' answers onto the API exceptions.
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Converters
Imports Newtonsoft.Json.Linq

Namespace Services

    Friend Class ApiResponse
        Friend Status As HttpStatusCode
        Friend Body As Byte()
        Friend Location As String

        Friend Function Text() As String
            Return Encoding.UTF8.GetString(If(Body, New Byte() {}))
        End Function
    End Class

    Friend NotInheritable Class ApiRequest

        ' Unset fields are left out of what is sent, and enums travel by name as the API writes them.
        Friend Shared ReadOnly JsonSettings As New JsonSerializerSettings With {
            .NullValueHandling = NullValueHandling.Ignore,
            .Converters = New List(Of JsonConverter) From {New StringEnumConverter()}
        }

        Friend Shared Function ToJson(value As Object) As String
            Return JsonConvert.SerializeObject(value, JsonSettings)
        End Function

        Friend Shared Function FromJson(Of TResult)(response As ApiResponse) As TResult
            Try
                Return JsonConvert.DeserializeObject(Of TResult)(response.Text(), JsonSettings)
            Catch ex As JsonException
                Throw New ApiOperationException("The AccountRight API answered with data that could not be read: " & ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' Sends one request and returns the answer. An error status becomes ApiValidationException
        ''' (400) or ApiCommunicationException (any other), carrying the errors the API listed.
        ''' </summary>
        Friend Shared Function Send(method As String, uri As Uri, configuration As IApiConfiguration, keyService As IOAuthKeyService,
                                    credentials As CompanyFileCredentials, body As String,
                                    Optional contentType As String = "application/json") As ApiResponse
            Dim request As HttpWebRequest = CType(WebRequest.Create(uri), HttpWebRequest)
            request.Method = method
            request.Accept = "application/json"
            request.Headers("x-myobapi-version") = "v2"
            Dim config As ApiConfiguration = TryCast(configuration, ApiConfiguration)
            If config IsNot Nothing AndAlso config.Proxy IsNot Nothing Then request.Proxy = config.Proxy
            If configuration IsNot Nothing AndAlso Not String.IsNullOrEmpty(configuration.ClientId) Then
                request.Headers("x-myobapi-key") = configuration.ClientId
            End If
            If credentials IsNot Nothing Then
                request.Headers("x-myobapi-cftoken") = Convert.ToBase64String(Encoding.UTF8.GetBytes(credentials.Username & ":" & credentials.Password))
            End If
            If keyService IsNot Nothing AndAlso keyService.OAuthResponse IsNot Nothing AndAlso
               Not String.IsNullOrEmpty(keyService.OAuthResponse.AccessToken) Then
                request.Headers(HttpRequestHeader.Authorization) = "Bearer " & keyService.OAuthResponse.AccessToken
            End If
            If body IsNot Nothing Then
                Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
                request.ContentType = contentType
                request.ContentLength = bytes.Length
                Using stream As Stream = request.GetRequestStream()
                    stream.Write(bytes, 0, bytes.Length)
                End Using
            End If

            Try
                Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
                    Return New ApiResponse With {.Status = response.StatusCode, .Body = ReadAll(response), .Location = response.Headers(HttpResponseHeader.Location)}
                End Using
            Catch ex As WebException
                Dim failed As HttpWebResponse = TryCast(ex.Response, HttpWebResponse)
                If failed Is Nothing Then
                    Throw New ApiCommunicationException("Unable to reach the AccountRight API at " & uri.AbsoluteUri & ": " & ex.Message, Nothing, ex)
                End If
                Dim errors As IList(Of [Error]) = ReadErrors(Encoding.UTF8.GetString(ReadAll(failed)))
                Dim message As String = CInt(failed.StatusCode) & " " & failed.StatusDescription & " from " & uri.AbsoluteUri
                If errors.Count > 0 Then message &= ": " & errors(0).Message
                If failed.StatusCode = HttpStatusCode.BadRequest Then
                    Throw New ApiValidationException(message, errors, ex)
                End If
                Throw New ApiCommunicationException(message, errors, ex)
            End Try
        End Function

        Private Shared Function ReadAll(response As WebResponse) As Byte()
            Using stream As Stream = response.GetResponseStream(), buffer As New MemoryStream()
                stream.CopyTo(buffer)
                Return buffer.ToArray()
            End Using
        End Function

        ' The API lists its complaints as {"Errors": [{"Message": ..., "ErrorCode": ..., "AdditionalDetails": ...}]}.
        Private Shared Function ReadErrors(text As String) As IList(Of [Error])
            Try
                Dim errors As JToken = JObject.Parse(text)("Errors")
                If errors IsNot Nothing Then Return errors.ToObject(Of List(Of [Error]))()
            Catch ex As JsonException
            End Try
            Return New List(Of [Error])
        End Function

    End Class

End Namespace
