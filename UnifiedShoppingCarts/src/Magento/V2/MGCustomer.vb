' Wraps the Magento REST V1 customer endpoints: creating a customer, searching customers and
' reading one address. Each call first asks MGConnection.createRequest to prepare the shared
' MGConnection.Request for a path under rest/V1/, then optionally adds a body and runs it through
' MGConnection.Client, blocking on the async result. Json.NET maps the replies onto the nested
' data classes below. MGCustomer itself serves as both the POST envelope (customer) and the search
' reply envelope (items).
Imports Newtonsoft.Json
Imports RestSharp

Namespace Magento.V2
Public Class MGCustomer
    Inherits MGObject

    ''' <summary>
    ''' Serialized as the "customer" property of the POST body; after a successful Store it is
    ''' replaced by the server's reply.
    ''' </summary>
    Public customer As New MGCustomerObject
    ''' <summary>
    ''' Filled only when a search reply is deserialized into an MGCustomer; otherwise it stays
    ''' Nothing.
    ''' </summary>
    Public items As MGCustomerObject()

    ''' <summary>
    ''' Returns False only when createRequest fails; an unsuccessful HTTP response throws instead.
    ''' </summary>
    Public Overrides Function Store() As Boolean
        Dim bReturn As Boolean
        If Not MGConnection.createRequest("customers/", RestSharp.Method.POST, "rest/V1/") Then
            bReturn = False
        Else
            ' A fresh instance carries only the customer, so the body is {"customer": {...},
            ' "items": null}, because Json.NET keeps null members by default.
            Dim js As New MGCustomer
            js.customer = Me.customer
            MGConnection.Request.AddStringBody(JsonConvert.SerializeObject(js, Formatting.Indented), RestSharp.DataFormat.Json)
            ' Result blocks the calling thread until the request completes.
            Dim response As RestSharp.RestResponse = MGConnection.Client.ExecuteAsync(MGConnection.Request).Result
            If response.IsSuccessful Then
                ' The server's copy replaces the local one, so later reads see server-assigned
                ' values such as id.
                customer = JsonConvert.DeserializeObject(Of MGCustomerObject)(response.Content)
                bReturn = True
            Else
                Throw New Exception("Can't store customer in Magento" & vbCrLf & response.Content.ToString, response.ErrorException)
            End If
        End If

        Return bReturn
    End Function

    ''' <summary>
    ''' sCriteria is appended right after "customers/search/", so the default yields
    ''' "customers/search/?searchCriteria". Callers supply the leading "?" and any further query
    ''' text. Returns Nothing if the request cannot be created.
    ''' </summary>
    Public Overrides Function GetRecords(Optional sCriteria As String = "?searchCriteria") As Object()
        Try
            '     rest / V1 / customers /? searchCriteria
            Dim bGot As Boolean = MGConnection.createRequest("customers/search/" & sCriteria, RestSharp.Method.GET, "rest/V1/")
            If Not bGot Then Return Nothing

            Dim response As RestSharp.RestResponse = MGConnection.Client.ExecuteAsync(MGConnection.Request).Result
            ' The status is shown as its number, e.g. "400 " followed by the reply body.
            If Not response.IsSuccessful Then Throw New Exception(CInt(response.StatusCode).ToString & " " & response.Content, response.ErrorException)
            Dim sResult As String = response.Content.ToString
            ' The search reply has its array at the top-level "items" key, which fills items here;
            ' customer stays an empty object.
            Dim mgprods As MGCustomer = JsonConvert.DeserializeObject(Of MGCustomer)(response.Content)

            Return mgprods.items
        Catch ex As Exception
            ' Every failure, including the one thrown just above, is rewrapped with this prefix
            ' and keeps the original as InnerException.
            Throw New Exception("Can't load customers from Magento" & vbCrLf & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Load just Magento contact info by address id
    ''' </summary>
    ''' <param name="iAddressID">Presume comes from the {customer_id} field on an order.</param>
    Public Overridable Function GetAddress(ByVal iAddressID As Integer) As CustomerAddress
        Try
            ' Returns Nothing when the request cannot be prepared; every other failure ends in an
            ' exception.
            If Not MGConnection.createRequest("customers/addresses/" & iAddressID.ToString, RestSharp.Method.GET, "rest/V1/") Then Return Nothing
            Dim response As RestSharp.RestResponse = MGConnection.Client.ExecuteAsync(MGConnection.Request).Result
            If response.IsSuccessful Then
                Dim sResult As String = response.Content.ToString
                Return JsonConvert.DeserializeObject(Of CustomerAddress)(response.Content)
            Else
                ' This exception is caught by the Catch below and wrapped a second time.
                Throw New Exception("Can't load address from Magento" & vbCrLf & iAddressID.ToString & vbCrLf & response.ErrorMessage.ToString)
            End If
        Catch ex As Exception
            Throw New Exception("Unhandled Error: Can't load address from Magento" & vbCrLf & ex.Message, ex)
        End Try
    End Function

    Public Overrides Function RemoveRecords() As Boolean
        Throw New NotImplementedException
    End Function

    Public Class CustomerToAdd
        Public customer As MGCustomerObject
    End Class

    ''' <summary>
    ''' Nullable integers let an unset id or group_id serialize as null rather than 0 when a new
    ''' customer is posted.
    ''' </summary>
    Public Class MGCustomerObject
        Public Property id As Integer?
        Public Property group_id As Integer?
        Public Property default_billing As String
        Public Property default_shipping As String
        Public Property created_at As String
        Public Property updated_at As String
        Public Property created_in As String
        Public Property email As String
        Public Property firstname As String
        Public Property lastname As String
        Public Property gender As Integer?
        Public Property store_id As Integer?
        Public Property taxvat As String
        Public Property website_id As Integer?
        Public Property addresses As MGCustomerAddress()
        Public Property disable_auto_group_change As Integer?
        Public Property extension_attributes As MGCustomer_Extension_Attributes
    End Class

    Public Class MGCustomer_Extension_Attributes
        Public Property test_group_code As String
        Public Property test_group As MGCustomerTest_Group
    End Class

    Public Class MGCustomerTest_Group
        Public Property code As String
        Public Property tax_class_id As Integer
    End Class

    ''' <summary>
    ''' Address shape nested in a customer's addresses array; its integers default to 0 when the
    ''' JSON omits them.
    ''' </summary>
    Public Class MGCustomerAddress
        Public Property id As Integer
        Public Property customer_id As Integer
        Public Property region As MGCustomerRegion
        Public Property region_id As Integer
        Public Property country_id As String
        Public Property street As String()
        Public Property telephone As String
        Public Property postcode As String
        Public Property city As String
        Public Property firstname As String
        Public Property lastname As String
        Public Property company As String
        Public Property default_shipping As Boolean
        Public Property default_billing As Boolean
    End Class

    Public Class MGCustomerRegion
        ''' <summary>
        ''' Typed as Object so any JSON value, including null, is accepted without a conversion
        ''' error.
        ''' </summary>
        Public Property region_code As Object
        Public Property region As Object
        Public Property region_id As Integer
    End Class


    ''' <summary>
    ''' Shape returned by GetAddress, with the same fields as MGCustomerAddress but its own Region
    ''' type.
    ''' </summary>
    Public Class CustomerAddress
        Public Property id As Integer
        Public Property customer_id As Integer
        Public Property region As Region
        Public Property region_id As Integer
        Public Property country_id As String
        Public Property street As String()
        Public Property telephone As String
        Public Property postcode As String
        Public Property city As String
        Public Property firstname As String
        Public Property lastname As String
        Public Property company As String
        Public Property default_shipping As Boolean
        Public Property default_billing As Boolean
    End Class

    Public Class Region
        Public Property region_code As Object
        Public Property region As Object
        Public Property region_id As Integer
    End Class

    ''' <summary>
    ''' Parameterless constructor used by Store and by Json.NET when it builds the search envelope.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
End Namespace
