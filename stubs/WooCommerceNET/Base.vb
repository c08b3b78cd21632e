' Stand-in for the WooCommerceNET library (not served by any registry here): one endpoint of
' the shop's REST API, such as "products", read and written as JSON. Every call runs on the
' thread pool, so a caller may wait on its Result from the window's thread.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Reflection

Namespace Base

    Public Class WCItem(Of T)
        Private ReadOnly _API As RestAPI
        Private ReadOnly _Endpoint As String
        Private ReadOnly _BaseUrl As String

        ''' <summary>
        ''' The endpoint is T's Endpoint field or property (any case), else T's name in lower case
        ''' plus "s" (Customer: "customers").
        ''' </summary>
        Public Sub New(api As RestAPI)
            Me.New(api, EndpointOf(GetType(T)))
        End Sub

        Friend Sub New(api As RestAPI, endpoint As String, Optional baseUrl As String = Nothing)
            _API = api
            _Endpoint = endpoint
            _BaseUrl = baseUrl
        End Sub

        Private Shared Function EndpointOf(type As Type) As String
            Dim flags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance Or BindingFlags.IgnoreCase Or BindingFlags.FlattenHierarchy
            Dim field = type.GetField("Endpoint", flags)
            Dim prop = type.GetProperty("Endpoint", flags)
            Dim isStatic = (field IsNot Nothing AndAlso field.IsStatic) OrElse (prop IsNot Nothing AndAlso prop.GetGetMethod(True).IsStatic)
            Dim target As Object = If(isStatic OrElse (field Is Nothing AndAlso prop Is Nothing), Nothing, Activator.CreateInstance(type))
            If field IsNot Nothing Then Return CStr(field.GetValue(target))
            If prop IsNot Nothing Then Return CStr(prop.GetValue(target))
            Return type.Name.ToLowerInvariant() & "s"
        End Function

        Public Function GetAll(Optional parameters As Dictionary(Of String, String) = Nothing) As Task(Of List(Of T))
            Return Task.Run(Function() ReadList(Of T)(_API.SendRequest("GET", _Endpoint, parameters, Nothing, _BaseUrl)))
        End Function

        Public Function [Get](id As Integer, Optional parameters As Dictionary(Of String, String) = Nothing) As Task(Of T)
            Return Task.Run(Function() Read(Of T)(_API.SendRequest("GET", _Endpoint & "/" & id, parameters, Nothing, _BaseUrl)))
        End Function

        Public Function Add(item As T, Optional parameters As Dictionary(Of String, String) = Nothing) As Task(Of T)
            Return Task.Run(Function() Read(Of T)(_API.SendRequest("POST", _Endpoint, parameters, item, _BaseUrl)))
        End Function

        Public Function Update(id As Integer, item As T, Optional parameters As Dictionary(Of String, String) = Nothing) As Task(Of T)
            Return Task.Run(Function() Read(Of T)(_API.SendRequest("PUT", _Endpoint & "/" & id, parameters, item, _BaseUrl)))
        End Function
    End Class

    ''' <summary>An endpoint under a parent item, such as the variations of one product.</summary>
    Public Class WCSubItem(Of T)
        Private ReadOnly _API As RestAPI
        Private ReadOnly _Parent As String
        Private ReadOnly _Endpoint As String

        Friend Sub New(api As RestAPI, parent As String, endpoint As String)
            _API = api
            _Parent = parent
            _Endpoint = endpoint
        End Sub

        Private Function Path(parentId As Integer) As String
            Return _Parent & "/" & parentId & "/" & _Endpoint
        End Function

        Public Function GetAll(parentId As Integer, Optional parameters As Dictionary(Of String, String) = Nothing) As Task(Of List(Of T))
            Return Task.Run(Function() ReadList(Of T)(_API.SendRequest("GET", Path(parentId), parameters, Nothing)))
        End Function

        Public Function [Get](id As Integer, parentId As Integer, Optional parameters As Dictionary(Of String, String) = Nothing) As Task(Of T)
            Return Task.Run(Function() Read(Of T)(_API.SendRequest("GET", Path(parentId) & "/" & id, parameters, Nothing)))
        End Function

        Public Function Add(item As T, parentId As Integer, Optional parameters As Dictionary(Of String, String) = Nothing) As Task(Of T)
            Return Task.Run(Function() Read(Of T)(_API.SendRequest("POST", Path(parentId), parameters, item)))
        End Function

        Public Function Update(id As Integer, item As T, parentId As Integer, Optional parameters As Dictionary(Of String, String) = Nothing) As Task(Of T)
            Return Task.Run(Function() Read(Of T)(_API.SendRequest("PUT", Path(parentId) & "/" & id, parameters, item)))
        End Function
    End Class

    ''' <summary>A batch of items (create, update, delete); nothing here sends one.</summary>
    Public Class BatchObject(Of T)
    End Class

    Friend Module JsonReading
        Public Function Read(Of TItem)(json As String) As TItem
            Return JsonConvert.DeserializeObject(Of TItem)(json, RestAPI.JsonSettings)
        End Function

        ''' <summary>A list answer; an answer that is a single object gives a list of one.</summary>
        Public Function ReadList(Of TItem)(json As String) As List(Of TItem)
            Dim token = JToken.Parse(json)
            If token.Type = JTokenType.Object Then token = New JArray(token)
            Return token.ToObject(Of List(Of TItem))(JsonSerializer.Create(RestAPI.JsonSettings))
        End Function
    End Module
End Namespace
