' Stand-in for the WooCommerceNET library (not served by any registry here): the shop objects
' of the WooCommerce REST API v2, by their JSON names, and the client of its endpoints.
Imports WooCommerceNET.Base

Namespace WooCommerce.v2

    Public Class Address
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

    Public Class CustomerMeta
        Public Property key As String
        Public Property value As Object
    End Class

    Public Class Customer
        Public Property id As Integer?
        Public Property first_name As String
        Public Property last_name As String
        Public Property billing As Address
        Public Property shipping As Address
        Public Property meta_data As List(Of CustomerMeta)
    End Class

    Public Class OrderMeta
        Public Property key As String
        Public Property value As Object
    End Class

    Public Class OrderLineItem
        Public Property id As Integer?
        Public Property name As String
        Public Property product_id As Integer?
        Public Property variation_id As Integer?
        Public Property quantity As Decimal?
        Public Property sku As String
        Public Property price As Decimal?
        Public Property subtotal As Decimal?
        Public Property total As Decimal?
        Public Property total_tax As Decimal?
    End Class

    Public Class Order
        Public Property id As Integer?
        Public Property number As String
        Public Property customer_id As Integer?
        Public Property date_created As DateTime?
        Public Property shipping_tax As Decimal?
        Public Property total As Decimal?
        Public Property line_items As List(Of OrderLineItem)
        Public Property meta_data As List(Of OrderMeta)
    End Class

    Public Class ProductCategory
        Public Property id As Integer?
        Public Property name As String
        Public Property slug As String
    End Class

    Public Class ProductDimension
        Public Property length As String
        Public Property width As String
        Public Property height As String
    End Class

    Public Class WCObject
        Public ReadOnly Category As WCItem(Of ProductCategory)
        Public ReadOnly Customer As WCItem(Of Customer)
        Public ReadOnly Order As WCItem(Of Order)
        Public ReadOnly SystemStatus As WCItem(Of Object)

        ''' <summary>
        ''' Only category, customer, order and system-status endpoints are built in this stub; the
        ''' library's v2 WCObject also offers products, coupons and reports.
        ''' </summary>
        Public Sub New(api As RestAPI)
            Category = New WCItem(Of ProductCategory)(api, "products/categories")
            Customer = New WCItem(Of Customer)(api, "customers")
            Order = New WCItem(Of Order)(api, "orders")
            SystemStatus = New WCItem(Of Object)(api, "system_status")
        End Sub
    End Class
End Namespace

Namespace WooCommerce.v1
    ''' <summary>The v1 API: nothing here calls its endpoints.</summary>
    Public Class WCObject
        ''' <summary>
        ''' The api argument is ignored and no endpoint members exist in this stub, whereas the
        ''' library's v1 WCObject exposes product, order and customer endpoints.
        ''' </summary>
        Public Sub New(api As RestAPI)
        End Sub
    End Class
End Namespace
