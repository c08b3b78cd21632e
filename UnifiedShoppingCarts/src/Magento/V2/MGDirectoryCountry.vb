' Fetches Magento's country directory over REST and maps the JSON into nested country and region
' record classes. GetRecords asks the shared MGConnection to prepare a request, blocks on its
' execution, and deserializes the body as a list of countries.
Imports RestSharp

Namespace Magento.V2
Public Class MGDirectoryCountry
    Inherits MGObject

    Public countries() As MGCountryObject

    Public Overrides Function Store() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Overrides Function RemoveRecords() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Overrides Function GetRecords(Optional sCriteria As String = "?searchCriteria") As Object()
        Dim countries As New List(Of MGCountryObject)
        Try
            ' createRequest stages MGConnection.Request, which the next line executes; with the
            ' default argument the path is "directory/countries/?searchCriteria" under "rest/V1/".
            ' If staging fails, the result is Nothing, not an empty array.
            If MGConnection.createRequest("directory/countries/" & sCriteria, Method.Get, "rest/V1/") = False Then Return Nothing
            ' Reading .Result blocks the caller until the response arrives.
            Dim response = MGConnection.Client.ExecuteAsync(MGConnection.Request).Result
            countries = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of MGCountryObject))(response.Content)
            Return countries.ToArray
        Catch ex As Exception
            ' Any failure, including a body that is not a JSON array, is rethrown with the
            ' original kept as the inner exception.
            Throw New Exception("Can't load countries from Magento" & vbCrLf & ex.Message, ex)
        End Try

    End Function


    Public Class MGCountryObject
        Public id As String
        Public two_letter_abbreviation As String
        Public three_letter_abbreviation As String
        Public full_name_locale As String
        Public full_name_english As String
        Public available_regions As MGRegionObject()
    End Class

    Public Class MGCountryObject2
        Public id As String
        Public full_name_english As String
    End Class

    Public Class MGCountryObject3
        Public id As String
    End Class

    Public Class MGRegionObject
        Public code As String
        Public id As String
        Public name As String
    End Class

End Class
End Namespace
