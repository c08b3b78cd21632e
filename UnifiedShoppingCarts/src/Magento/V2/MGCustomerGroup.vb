' Creates and searches Magento 2 customer groups over the REST API. Store wraps the shared group
' object in TopCustomerGroup so the POST body has the form {"group": {...}}. GetRecords
' deserializes the search response into this class only to return its items array.
Imports RestSharp
Imports Newtonsoft.Json

Namespace Magento.V2
    Public Class MGCustomerGroup
        Inherits MGObject

        Class ExtensionAttributes
            Public website_ids As Object
        End Class

        Class TopCustomerGroup
            Public group As MGCustomerGroupObject

        End Class

        ''' <summary>
        ''' Created up front so callers can fill its fields before Store without allocating it.
        ''' </summary>
        Public group As New MGCustomerGroupObject 'parent object when created / updated

        ''' <summary>
        ''' Filled only by deserializing a search response; Store doesn't use it.
        ''' </summary>
        Public items() As MGCustomerGroupObject 'response object when retreiving a list

        Public Overrides Function Store() As Boolean
            Dim NewGroup As New TopCustomerGroup
            NewGroup.group = group
            If Not createRequest("customerGroups/", RestSharp.Method.Post, "rest/V1/") Then Return False
            Request.AddStringBody(JsonConvert.SerializeObject(NewGroup, Formatting.Indented), DataFormat.Json)
            Dim RestResponse As RestResponse = Client.ExecuteAsync(Request).Result
            If RestResponse.IsSuccessful Then
                Return True
            Else
                ' Unlike Category.Store, this exception isn't wrapped again, so the response
                ' content is in its own message.
                Throw New Exception("Can't store Customer Group in Magento" & vbCrLf & RestResponse.Content.ToString, RestResponse.ErrorException)
            End If
        End Function

        Public Overrides Function GetRecords(Optional sCriteria As String = "?searchCriteria") As Object()
            Dim result() As MGProductObject = Nothing
            Try
                If Not createRequest("customerGroups/search/" & sCriteria, RestSharp.Method.Get, "rest/V1/") Then Return Nothing
                ' Json.NET leaves items as Nothing when the response has no items field.
                Return JsonConvert.DeserializeObject(Of MGCustomerGroup)(Client.ExecuteAsync(Request).Result.Content).items
            Catch ex As Exception
                Throw New Exception("Can't load Customer Groups from Magento" & vbCrLf & ex.Message, ex)
            End Try

        End Function

        Public Overrides Function RemoveRecords() As Boolean
            Throw New NotImplementedException()
        End Function

    End Class
End Namespace
