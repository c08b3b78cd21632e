Imports CookComputing.XmlRpc
Imports RalleBex.Tables.GenericEntites

Namespace Magento.V1

''' <summary>
''' A customer (customer.info and customer.list).
''' </summary>
<XmlRpcMissingMapping(MappingAction.Ignore)>
Public Class mg_customer
    Inherits mg_object

    ''' <summary>
    ''' Each method maps to the single XML-RPC "call" entry point. The Magento method name travels
    ''' as the second argument, so the declared return type alone decides how the reply is read: an
    ''' array of structs for List, one struct for Info.
    ''' </summary>
    Public Interface ICustomer
        Inherits IXmlRpcProxy

        <XmlRpcMethod("call")>
        Function List(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As mg_customer()

        <XmlRpcMethod("call")>
        Function Info(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As mg_customer
    End Interface

    ''' <summary>
    ''' Reply struct members are copied onto these public fields by matching name. A member the
    ''' server leaves out keeps its field at Nothing rather than failing the call.
    ''' </summary>
    Public customer_id As String
    Public email As String
    Public firstname As String
    Public lastname As String
    Public website_id As String
    Public default_billing As String
    Public taxvat As String

    ''' <summary>
    ''' args: a filter struct, e.g. {customer_id: {in: [...]}}.
    ''' </summary>
    Public Shared Function List(apiUrl As String, sessionId As String, args As Object()) As mg_customer()
        ' Proxy, inherited from mg_object, builds a fresh proxy for each call and carries the HTTP
        ' credentials stored by the last Login.
        Return Proxy(Of ICustomer)(apiUrl).List(sessionId, "customer.list", args)
    End Function

    ''' <summary>
    ''' args: the customer ID.
    ''' </summary>
    Public Shared Function Info(apiUrl As String, sessionId As String, args As Object()) As mg_customer
        Return Proxy(Of ICustomer)(apiUrl).Info(sessionId, "customer.info", args)
    End Function

    ''' <summary>
    ''' An order's address as a generic address. The street's lines (split on line feeds) fill
    ''' address lines 1 to 4.
    ''' </summary>
    Public Shared Function LoadAddress(oAddress As ShippingInfo) As GEAddress
        ' The name parts are joined with a space and then trimmed, so a missing first name and
        ' lastname "Smith" give " Smith", which becomes "Smith". If both are missing the result is
        ' an empty string.
        Dim clAddress As New GEAddress With {.attn_name = Trim(oAddress.firstname & " " & oAddress.lastname), .entity_name = oAddress.company,
            .city_name = oAddress.city, .state_name = oAddress.region, .post_code = oAddress.postcode, .country_code = oAddress.country_id}
        ' When street is Nothing, all four address lines stay unset.
        If Not IsNothing(oAddress.street) Then
            ' A street of "Line A" LF "Line B" gives two entries. A CR before each LF stays on
            ' every line except the last.
            Dim arrLines() As String = oAddress.street.Split(vbLf)
            For i As Integer = 1 To Math.Min(arrLines.Length, 4)
                ' The property name is built at run time ("address_line_" & 1 gives
                ' "address_line_1"), so renaming those GEAddress properties breaks this only at
                ' run time. The array index is i - 1 because the split array starts at zero.
                CallByName(clAddress, "address_line_" & i, CallType.Set, arrLines(i - 1))
            Next
        End If
        Return clAddress
    End Function
End Class

''' <summary>
''' A customer address (customer_address.info).
''' </summary>
<XmlRpcMissingMapping(MappingAction.Ignore)>
Public Class mg_address
    Inherits mg_object

    Public Interface IAddress
        Inherits IXmlRpcProxy

        <XmlRpcMethod("call")>
        Function Info(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As mg_address
    End Interface

    Public company As String
    Public firstname As String
    Public lastname As String

    ''' <summary>
    ''' args: the address ID.
    ''' </summary>
    Public Shared Function Info(apiUrl As String, sessionId As String, args As Object()) As mg_address
        ' The address ID is passed through in args unchanged.
        Return Proxy(Of IAddress)(apiUrl).Info(sessionId, "customer_address.info", args)
    End Function
End Class

''' <summary>
''' A customer's addresses (customer_address.list).
''' </summary>
<XmlRpcMissingMapping(MappingAction.Ignore)>
Public Class CustomerAddress
    ''' <summary>
    ''' CustomerAddress does not inherit mg_object, so its List calls mg_object.Proxy by its
    ''' qualified name.
    ''' </summary>
    Public Interface ICustomerAddress
        Inherits IXmlRpcProxy

        <XmlRpcMethod("call")>
        Function List(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As CustomerAddress()
    End Interface

    Public firstname As String
    Public lastname As String
    Public street As String
    Public city As String
    Public postcode As String
    Public country_id As String
    Public telephone As String
    ''' <summary>
    ''' Unlike the other fields, this one is typed Boolean and so takes the reply's value as a
    ''' boolean.
    ''' </summary>
    Public is_default_billing As Boolean

    ''' <summary>
    ''' args: the customer ID.
    ''' </summary>
    Public Shared Function List(apiUrl As String, sessionId As String, args As Object()) As CustomerAddress()
        Return mg_object.Proxy(Of ICustomerAddress)(apiUrl).List(sessionId, "customer_address.list", args)
    End Function
End Class

''' <summary>
''' A customer group (customer_group.list).
''' </summary>
<XmlRpcMissingMapping(MappingAction.Ignore)>
Public Class CustomerGroup
    Public Interface ICustomerGroup
        Inherits IXmlRpcProxy

        <XmlRpcMethod("call")>
        Function List(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As CustomerGroup()
    End Interface

    Public customer_group_id As String
    Public customer_group_code As String

    ''' <summary>
    ''' The args are passed through as given, with no default when Nothing.
    ''' </summary>
    Public Shared Function List(apiUrl As String, sessionId As String, args As Object()) As CustomerGroup()
        Return mg_object.Proxy(Of ICustomerGroup)(apiUrl).List(sessionId, "customer_group.list", args)
    End Function
End Class

''' <summary>
''' A store view (store.info): the website it belongs to.
''' </summary>
<XmlRpcMissingMapping(MappingAction.Ignore)>
Public Class mg_store
    Inherits mg_object

    Public Interface IStore
        Inherits IXmlRpcProxy

        <XmlRpcMethod("call")>
        Function Info(ByVal sessionId As String, ByVal method As String, ByVal args() As Object) As mg_store
    End Interface

    ''' <summary>
    ''' Only website_id is read from the store.info reply; every other member is ignored.
    ''' </summary>
    Public website_id As String

    ''' <summary>
    ''' The website ID of the store view, through MGConnection.
    ''' </summary>
    Public Function getWebsiteID(store_id As String) As String
        ' The instance's MGConnection must be set first, because both the URL and the session ID
        ' come from it. The store ID is sent as the only argument.
        Return Proxy(Of IStore)(MGConnection.ApiURL).Info(MGConnection.SessionID, "store.info", New Object() {store_id}).website_id
    End Function
End Class

End Namespace
