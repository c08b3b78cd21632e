' Defines the shared base for Magento 2 REST objects, the plain data classes they send, and the
' connection that builds each call. A Connection holds the store URL and bearer token. Connect
' probes the categories endpoint, and every createRequest call replaces the client and request, so
' MGObject's Request and Client expose whatever the last call built. Derived classes implement
' Store, GetRecords and RemoveRecords, build search strings with CreateCriteriaString from
' MGCriteriaItem lists, and fill payloads with AddCustomAttribute and AddMediaGalleryEntry.
' MGConnection must be set and a request created before Request or Client are read.
Imports PrisaVel
Imports RestSharp
Imports RalleBex

Namespace Magento.V2

Public MustInherit Class MGObject
    ''' <summary>
    ''' Every helper below dereferences this connection, so it must be assigned before any of them
    ''' is called.
    ''' </summary>
    Public MGConnection As Connection
    Public MustOverride Function Store() As Boolean
    Public MustOverride Function GetRecords(Optional ByVal sCriteria As String = "?searchCriteria") As Object()
    Public MustOverride Function RemoveRecords() As Boolean
    ''' <summary>
    ''' The connection's request and client, for the classes that build their calls themselves.
    ''' </summary>
    Protected Function createRequest(ByVal sRequest As String, ByVal eRequestType As RestSharp.Method, Optional ByVal sPath As String = "rest/V1/") As Boolean
        Return MGConnection.createRequest(sRequest, eRequestType, sPath)
    End Function
    Protected ReadOnly Property Request As RestSharp.RestRequest
        Get
            Return MGConnection.Request
        End Get
    End Property
    Protected ReadOnly Property Client As RestSharp.RestClient
        Get
            Return MGConnection.Client
        End Get
    End Property
    ''' <summary>
    ''' Builds one code/value pair and passes it with the ByRef list to clCommon.AddToArray,
    ''' returning that call's result; any exception becomes False.
    ''' </summary>
    Public Overridable Function AddCustomAttribute(ByRef AttributeList() As CustomAttribute, ByVal sAttributeCode As String, ByVal oAttributeValue As Object) As Boolean
        Try
            Dim clCustomAttribute As New CustomAttribute()
            With clCustomAttribute
                .attribute_code = sAttributeCode
                .value = oAttributeValue
            End With
            Return clCommon.AddToArray(AttributeList, clCustomAttribute)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces media_gallery_entries with one entry per usable image. The ByRef array is assigned
    ''' only after the whole loop, so on any thrown error the caller's array is left untouched and
    ''' False comes back. An empty oImages sets it to Nothing. Every entry shares sLabel, position 0
    ''' and the image, small_image and thumbnail roles.
    ''' </summary>
    Public Overridable Function AddMediaGalleryEntry(ByVal oImages As Object(), ByVal sLabel As String, ByRef media_gallery_entries() As MediaGalleryEntry) As Object
        Try

            Dim clGalleryItems() As MediaGalleryEntry = Nothing
            Dim sMediaType As String = ""
            Dim nImagesAdded As Integer = 0
            Dim sEncodedData As String = ""

            ' Each item is late-bound and must expose encoded_image and path.
            For Each clImage In oImages
                If IsNothing(clImage.encoded_image) Then
                    clImage.encoded_image = ""
                End If
                ' Inline base64 data takes precedence over a path. The bytes are decoded and the
                ' real format is read with System.Drawing, falling back to image/jpeg for any
                ' format not listed; invalid base64 or non-image bytes throw and end the whole
                ' call with False.
                If clImage.encoded_image.trim.length > 0 Then
                    sEncodedData = clImage.encoded_image
                    Dim byteBuffer() As Byte = Convert.FromBase64String(sEncodedData)
                    Dim objMemoryStream As New System.IO.MemoryStream(byteBuffer, 0, byteBuffer.Length)
                    objMemoryStream.Write(byteBuffer, 0, byteBuffer.Length)
                    Dim objimage As Image = Image.FromStream(objMemoryStream, True)
                    Select Case True
                        Case System.Drawing.Imaging.ImageFormat.Png.Equals(objimage.RawFormat)
                            sMediaType = "image/png" : Exit Select
                        Case System.Drawing.Imaging.ImageFormat.Gif.Equals(objimage.RawFormat)
                            sMediaType = "image/gif" : Exit Select
                        Case System.Drawing.Imaging.ImageFormat.Bmp.Equals(objimage.RawFormat)
                            sMediaType = "image/bmp" : Exit Select
                        Case System.Drawing.Imaging.ImageFormat.Jpeg.Equals(objimage.RawFormat)
                            sMediaType = "image/jpeg" : Exit Select
                        Case Else
                            sMediaType = "image/jpeg" : Exit Select
                    End Select
                    objimage.Dispose()
                    objMemoryStream.Dispose()
                ElseIf clCommon.FileExists(clImage.path) Then
                    ' The type comes from the text after the last dot, e.g. Photo.Large.JPG gives
                    ' jpg and image/jpeg. A dot only in a folder name, as in C:\my.dir\photo,
                    ' yields dir\photo and is rejected as unknown, and a path with no dot throws.
                    Dim sType() As String = clImage.path.toLower.Split(".")
                    If sType.Count > 1 Then
                        Select Case sType(sType.GetUpperBound(0))
                            Case "jpg", "jpeg" : sMediaType = "image/jpeg" : Exit Select
                            Case "gif" : sMediaType = "image/gif" : Exit Select
                            Case "png" : sMediaType = "image/png" : Exit Select
                            Case Else
                                Throw New Exception("Unknown image type (" & sType(sType.GetUpperBound(0)) & "), " & clImage.path)
                        End Select
                    Else
                        Throw New Exception("Unable to determine image type, " & clImage.path)
                    End If
                    ' A zero-byte file encodes to an empty string, so the check below adds no
                    ' entry for it.
                    sEncodedData = Convert.ToBase64String(IO.File.ReadAllBytes(clImage.path))
                Else
                    Throw New Exception("Image not found, " & clImage.path)
                End If
                If sEncodedData.Trim.Length > 0 Then
                    Dim clMediaGalleryEntry As New MediaGalleryEntry()
                    With clMediaGalleryEntry
                        Dim clMediaContent As New MediaContent()
                        With clMediaContent
                            .type = sMediaType
                            ' The media name is derived from the label, not from the file, so all
                            ' images in one call get the same name.
                            .name = clCommon.ExtractName(sLabel).ToLower
                            .base64_encoded_data = sEncodedData
                        End With
                        .position = 0
                        .disabled = False
                        .types = "image,small_image,thumbnail".Split(",")
                        .content = clMediaContent
                        .label = sLabel
                    End With
                    clCommon.AddToArray(clGalleryItems, clMediaGalleryEntry)
                    nImagesAdded = nImagesAdded + 1
                End If
            Next
            media_gallery_entries = clGalleryItems
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Turns each criteria item into one filter group and each of its values into one filter in
    ''' that group. Example: sku with values A and B plus status with value 1 gives group 0 filters
    ''' 0 and 1 and group 1 filter 0. The result has no leading ? or searchCriteria prefix, an empty
    ''' list gives an empty string, and an item whose value array is Nothing makes the whole result
    ''' empty.
    ''' </summary>
    Public Overridable Function CreateCriteriaString(ByVal clCriteriaItems As List(Of MGCriteriaItem)) As String
        Try
            Dim sCriteria As String = ""
            For nLoopIndex = 0 To clCriteriaItems.Count - 1
                For nValueIndex = 0 To clCriteriaItems(nLoopIndex).value.Count - 1
                    If sCriteria <> "" Then
                        sCriteria = sCriteria & "&"
                    End If
                    ' Field and value are URI-escaped with Nothing treated as empty;
                    ' condition_type is appended unescaped.
                    sCriteria = sCriteria & "searchCriteria[filter_groups][" & nLoopIndex & "][filters][" & nValueIndex & "][field]=" & Uri.EscapeDataString(If(clCriteriaItems(nLoopIndex).field_name, ""))
                    sCriteria = sCriteria & "&searchCriteria[filter_groups][" & nLoopIndex & "][filters][" & nValueIndex & "][value]=" & Uri.EscapeDataString(If(clCriteriaItems(nLoopIndex).value(nValueIndex), ""))
                    sCriteria = sCriteria & "&searchCriteria[filter_groups][" & nLoopIndex & "][filters][" & nValueIndex & "][condition_type]=" & clCriteriaItems(nLoopIndex).condition_type
                Next
            Next
            Return sCriteria
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class

Public Class MGCriteriaItem
    Public field_name As String
    Public value() As String
    ''' <summary>
    ''' Applies to every value of the item unless the caller sets another condition.
    ''' </summary>
    Public condition_type As String = "eq"
End Class
Public Class CustomAttribute
    Public attribute_code As String
    Public value As Object
End Class
Public Class MediaGalleryEntry
    Public label As String
    Public position As Nullable(Of Integer)
    Public disabled As Nullable(Of Boolean)
    Public types() As String = {}
    ''' <summary>
    ''' A new entry starts with its own empty content object and media type image, so content is
    ''' never Nothing until a caller clears it.
    ''' </summary>
    Public content As New MediaContent
    Public media_type As String = "image"
End Class
Public Class MediaContent
    Public type As String
    Public name As String
    Public base64_encoded_data As String
End Class

Public Class Connection
    Protected _URL As String = ""
    Protected _token As String = ""
    Protected _client As RestSharp.RestClient
    Protected _request As RestSharp.RestRequest
    Public Property Request As RestSharp.RestRequest
        Get
            Return _request
        End Get
        Set(value As RestSharp.RestRequest)
            _request = value
        End Set
    End Property
    Public Property Client As RestSharp.RestClient
        Get
            Return _client
        End Get
        Set(value As RestSharp.RestClient)
            _client = value
        End Set
    End Property
    Public Property token As String
        Get
            Return _token
        End Get
        Set(value As String)
            _token = value
        End Set
    End Property
    Public Property URL As String
        Get
            Return _URL
        End Get
        Set(value As String)
            _URL = value
        End Set
    End Property
    Public ReadOnly Property connection_response As String
        Get
            Return _connection_response
        End Get
    End Property
    Protected _connection_response As String
    ''' <summary>
    ''' Stores the URL and token, then probes the categories endpoint with a GET; only HTTP 200
    ''' counts as connected. On other statuses connection_response gets the error message, else the
    ''' status description, else Unknown Error, followed by the response body on a new line. If
    ''' createRequest fails, False is returned with connection_response left empty.
    ''' </summary>
    Public Function Connect(ByVal oParams As GEMagento2Params) As Boolean
        URL = oParams.URL
        token = oParams.token
        _connection_response = ""
        If createRequest("categories/", RestSharp.Method.Get) Then
            ' Waits synchronously on the async call through Result.
            Dim apiResponse = Client.ExecuteAsync(Request).Result
            If apiResponse.StatusCode = System.Net.HttpStatusCode.OK Then
                Return True
            Else
                If IsNothing(apiResponse.ErrorMessage) = False Then
                    _connection_response = apiResponse.ErrorMessage
                ElseIf IsNothing(apiResponse.StatusDescription) = False Then
                    _connection_response = apiResponse.StatusDescription
                Else
                    _connection_response = "Unknown Error"
                End If
                If IsNothing(apiResponse.Content) = False Then
                    _connection_response = Trim(Trim(_connection_response) & vbCrLf & apiResponse.Content)
                End If
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Disposes the previous client and builds a new one against the current URL on every call, so
    ''' the Request and Client that MGObject exposes belong to the latest call. The resource is
    ''' sPath plus sRequest, e.g. rest/V1/ and categories/ give rest/V1/categories/. Any
    ''' construction error, such as an unusable URL, returns False.
    ''' </summary>
    Public Function createRequest(ByVal sRequest As String, ByVal eRequestType As RestSharp.Method, Optional ByVal sPath As String = "rest/V1/") As Boolean
        Try
            If _client IsNot Nothing Then _client.Dispose()
            _client = New RestSharp.RestClient(_URL)
            _request = New RestSharp.RestRequest(sPath & sRequest, eRequestType)
            _request.RequestFormat = RestSharp.DataFormat.Json
            ' Each request carries the stored token as a bearer credential, so token must be set
            ' before the request is built.
            _request.AddHeader("Authorization", "Bearer " & _token)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class

End Namespace
