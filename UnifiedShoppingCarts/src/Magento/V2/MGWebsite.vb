' Loads Magento's website list over REST into MGWebsiteObject records, using the request and
' client state shared through MGConnection. createRequest must succeed before the request is
' executed synchronously.
Imports RestSharp

Namespace Magento.V2
Public Class MGWebsite
    Inherits MGObject

    Public website As MGWebsiteObject = New MGWebsiteObject
    Public items() As MGWebsiteObject

    Public Overrides Function Store() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Overrides Function RemoveRecords() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Overrides Function GetRecords(Optional sCriteria As String = "?searchCriteria") As Object()
        Try
            If MGConnection.createRequest("store/websites/" & sCriteria, Method.Get, "rest/V1/") = False Then Return Nothing
            Dim response = MGConnection.Client.ExecuteAsync(MGConnection.Request).Result
            ' The body must be a JSON array. A JSON null yields Nothing, so ToArray throws, and
            ' that exception is wrapped below.
            Dim websites As List(Of MGWebsiteObject) = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of MGWebsiteObject))(response.Content)
            Return websites.ToArray
        Catch ex As Exception
            Throw New Exception("Can't load Website List from Magento" & vbCrLf & ex.Message, ex)
        End Try

    End Function


End Class

Public Class MGWebsiteObject

    ''' <summary>
    ''' Nullable, so an id missing from the JSON stays Nothing rather than becoming 0.
    ''' </summary>
    Public Property id As System.Nullable(Of Integer)
    Public Property code As String
    Public Property extension_attributes As Object
    Public Property default_group_id As System.Nullable(Of Integer)
    Public Property name As String

End Class
End Namespace
