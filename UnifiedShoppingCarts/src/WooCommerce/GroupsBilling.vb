' Declares a batch type for WCGroup items and a billing record whose contact and address strings
' carry no logic of their own.
Imports WooCommerceNET.Base

Namespace WooCommerce
    ''' <summary>
    ''' GroupBatch adds no members and only fixes BatchObject's type argument to WCGroup.
    ''' </summary>
    Public Class GroupBatch
        Inherits BatchObject(Of WCGroup)

    End Class

    Public Class GroupsBilling
        Public Property first_name As String
        Public Property last_name As String
        Public Property company As String
        Public Property address_1 As String
        Public Property address_2 As String
        Public Property city As String
        Public Property state As String

        Public Property postcode As String
        Public Property country As String
        Public Property email As String
        Public Property phone As String
    End Class
End Namespace
