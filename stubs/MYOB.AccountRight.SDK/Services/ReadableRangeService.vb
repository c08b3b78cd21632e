' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' The base of the entity services: each one reads and writes one resource of a company file, at
' <company file Uri>/<route>, blocking or with completion and error callbacks.
' What goes over the wire (JSON, enums by name, unset fields left out):
'   GET  <route>[?query]  -> {"Items": [...], "Count": n}     GET <route>/<UID> -> the record
'   POST <route>          -> 201 with a Location header        PUT <route>/<UID> -> 200
'   GET  Inventory/Item/<UID>/Photo -> the picture's bytes
'   errors -> {"Errors": [{"Message", "ErrorCode", "AdditionalDetails"}]}, 400 for validation
' Headers: x-myobapi-cftoken = Base64(user:password), x-myobapi-version = v2, x-myobapi-key =
' the client id when set, Authorization: Bearer <access token> when signed in.
Imports System.Threading.Tasks

Namespace Services

    ''' <summary>How strictly the API treats warnings on a write.</summary>
    Public Enum ErrorLevel
        IgnoreWarnings
        WarningsAsErrors
        Detailed
    End Enum

    Public MustInherit Class ReadableRangeService(Of T)

        Friend ReadOnly Configuration As IApiConfiguration
        Friend ReadOnly KeyService As IOAuthKeyService
        Friend ReadOnly Route As String

        Friend Sub New(configuration As IApiConfiguration, webRequestFactory As IWebRequestFactory, keyService As IOAuthKeyService, route As String)
            Me.Configuration = configuration
            Me.KeyService = keyService
            Me.Route = route
        End Sub

        ''' <summary>
        ''' Reads one page. The query string goes to the API as the caller wrote it
        ''' ("$filter=...", "?$skip=0&amp;$top=500"); Nothing reads the first page of everything.
        ''' </summary>
        Public Function GetRange(cf As Contracts.CompanyFile, queryString As String, credentials As CompanyFileCredentials,
                                 Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings) As Contracts.Version2.PagedCollection(Of T)
            Return ApiRequest.FromJson(Of Contracts.Version2.PagedCollection(Of T))(Send("GET", RangeUri(cf, queryString), credentials, Nothing))
        End Function

        Public Sub GetRange(cf As Contracts.CompanyFile, queryString As String, credentials As CompanyFileCredentials,
                            onComplete As Action(Of HttpStatusCode, Contracts.Version2.PagedCollection(Of T)), onError As Action(Of Uri, Exception),
                            Optional errorLevel As ErrorLevel = ErrorLevel.IgnoreWarnings)
            Dim uri As Uri = RangeUri(cf, queryString)
            InBackground(uri, onError, Sub()
                                           Dim response As ApiResponse = Send("GET", uri, credentials, Nothing)
                                           Dim page = ApiRequest.FromJson(Of Contracts.Version2.PagedCollection(Of T))(response)
                                           If onComplete IsNot Nothing Then onComplete(response.Status, page)
                                       End Sub)
        End Sub

        Friend Function ResourceUri(cf As Contracts.CompanyFile) As Uri
            Return New Uri(cf.Uri.AbsoluteUri.TrimEnd("/"c) & "/" & Route)
        End Function

        Friend Function RecordUri(cf As Contracts.CompanyFile, uid As Guid) As Uri
            Return New Uri(ResourceUri(cf).AbsoluteUri & "/" & uid.ToString())
        End Function

        Private Function RangeUri(cf As Contracts.CompanyFile, queryString As String) As Uri
            If String.IsNullOrEmpty(queryString) Then Return ResourceUri(cf)
            Return New Uri(ResourceUri(cf).AbsoluteUri & If(queryString.StartsWith("?"), "", "?") & queryString)
        End Function

        Friend Function Send(method As String, uri As Uri, credentials As CompanyFileCredentials, body As String) As ApiResponse
            Return ApiRequest.Send(method, uri, Configuration, KeyService, credentials, body)
        End Function

        ''' <summary>Runs the request off the caller's thread; any failure goes to onError.</summary>
        Friend Shared Sub InBackground(uri As Uri, onError As Action(Of Uri, Exception), work As Action)
            Task.Run(Sub()
                         Try
                             work()
                         Catch ex As Exception
                             If onError IsNot Nothing Then onError(uri, ex)
                         End Try
                     End Sub)
        End Sub

        ' ---- Reads and writes of single records, made public by the services that offer them ----

        Friend Function GetRecord(cf As Contracts.CompanyFile, uri As Uri, credentials As CompanyFileCredentials) As T
            Return ApiRequest.FromJson(Of T)(Send("GET", uri, credentials, Nothing))
        End Function

        Friend Sub GetRecord(cf As Contracts.CompanyFile, uri As Uri, credentials As CompanyFileCredentials,
                             onComplete As Action(Of HttpStatusCode, T), onError As Action(Of Uri, Exception))
            InBackground(uri, onError, Sub()
                                           Dim response As ApiResponse = Send("GET", uri, credentials, Nothing)
                                           Dim record As T = ApiRequest.FromJson(Of T)(response)
                                           If onComplete IsNot Nothing Then onComplete(response.Status, record)
                                       End Sub)
        End Sub

        ''' <summary>POSTs a new record (no UID) or PUTs an existing one; returns the record's location.</summary>
        Friend Function Save(cf As Contracts.CompanyFile, entity As T, credentials As CompanyFileCredentials, isNew As Boolean) As String
            Return SaveRequest(cf, entity, credentials, isNew).Location
        End Function

        Friend Sub Save(cf As Contracts.CompanyFile, entity As T, credentials As CompanyFileCredentials, isNew As Boolean,
                        onComplete As Action(Of HttpStatusCode, String), onError As Action(Of Uri, Exception))
            InBackground(ResourceUri(cf), onError, Sub()
                                                       Dim response As ApiResponse = SaveRequest(cf, entity, credentials, isNew)
                                                       If onComplete IsNot Nothing Then onComplete(response.Status, response.Location)
                                                   End Sub)
        End Sub

        Private Function SaveRequest(cf As Contracts.CompanyFile, entity As T, credentials As CompanyFileCredentials, isNew As Boolean) As ApiResponse
            If isNew Then Return Send("POST", ResourceUri(cf), credentials, ApiRequest.ToJson(entity))
            Dim uid As Guid = CType(GetType(T).GetProperty("UID").GetValue(entity), Guid)
            Dim response As ApiResponse = Send("PUT", RecordUri(cf, uid), credentials, ApiRequest.ToJson(entity))
            If String.IsNullOrEmpty(response.Location) Then response.Location = RecordUri(cf, uid).AbsoluteUri
            Return response
        End Function

    End Class

End Namespace
