' Stand-in for the WooCommerceNET library (not served by any registry here): the shop objects
' of the WooCommerce REST API v3, by their JSON names, and the client of its endpoints.
Imports WooCommerceNET.Base

Namespace WooCommerce.v3

    ''' <summary>
    ''' The library's Customer also has email and username fields, which this stub's customer types
    ''' lack.
    ''' </summary>
    Public Class Customer
        Inherits v2.Customer
        Public Property role As String
    End Class

    Public Class OrderFeeTax
        Public Property total As Decimal?
    End Class

    Public Class OrderFeeLine
        Public Property total As Decimal?
        Public Property taxes As List(Of OrderFeeTax)
    End Class

    Public Class Order
        Inherits v2.Order
        Public Property status As String
        Public Property billing As v2.Address
        Public Property shipping As v2.Address
        Public Property shipping_total As Decimal?
        Public Property total_tax As Decimal?
        Public Property fee_lines As List(Of OrderFeeLine)
    End Class

    Public Class ProductCategory
        Inherits v2.ProductCategory
        Public Property description As String
    End Class

    Public Class ProductCategoryLine
        Public Property id As Integer?
        Public Property name As String
    End Class

    Public Class ProductDimension
        Inherits v2.ProductDimension
    End Class

    Public Class ProductImage
        Public Property name As String
        Public Property src As String
        Public Property position As Integer?
    End Class

    Public Class ProductAttributeLine
        Public Property name As String
        Public Property visible As Boolean?
        Public Property variation As Boolean?
        Public Property options As List(Of String)
    End Class

    Public Class ProductMeta
        Public Property key As String
        Public Property value As Object
    End Class

    ''' <summary>
    ''' Only the fields listed here are carried in this stub; the library's Product also has status,
    ''' price, stock_status, tags and many other fields.
    ''' </summary>
    Public Class Product
        Public Property id As Integer?
        Public Property name As String
        Public Property type As String
        Public Property description As String
        Public Property sku As String
        Public Property regular_price As Decimal?
        Public Property sale_price As Decimal?
        Public Property manage_stock As Boolean?
        Public Property stock_quantity As Integer?
        Public Property weight As Decimal?
        Public Property dimensions As ProductDimension
        Public Property external_url As String
        Public Property categories As List(Of ProductCategoryLine)
        Public Property images As List(Of ProductImage)
        Public Property attributes As List(Of ProductAttributeLine)
        Public Property meta_data As List(Of ProductMeta)
        Public Property date_created As DateTime?
        Public Property date_modified As DateTime?
    End Class

    Public Class VariationAttribute
        Public Property name As String
        Public Property [option] As String
    End Class

    Public Class Variation
        Public Property id As Integer?
        Public Property sku As String
        Public Property regular_price As Decimal?
        Public Property sale_price As Decimal?
        Public Property manage_stock As Boolean?
        Public Property stock_quantity As Integer?
        Public Property stock_status As String
        Public Property attributes As List(Of VariationAttribute)
    End Class

    Public Class State
        Public Property code As String
        Public Property name As String
    End Class

    Public Class Country
        Public Property code As String
        Public Property name As String
        Public Property states As List(Of State)
    End Class

    ''' <summary>The products endpoint, with each product's variations under it.</summary>
    Public Class WCProductItem
        Inherits WCItem(Of Product)

        Public ReadOnly Variations As WCSubItem(Of Variation)

        Friend Sub New(api As RestAPI)
            MyBase.New(api, "products")
            Variations = New WCSubItem(Of Variation)(api, "products", "variations")
        End Sub
    End Class

    ''' <summary>The data endpoints: the countries with their states.</summary>
    Public Class WCDataItem
        Private ReadOnly _Countries As WCItem(Of Country)

        Friend Sub New(api As RestAPI)
            _Countries = New WCItem(Of Country)(api, "data/countries")
        End Sub

        Public Function GetCountries() As Task(Of List(Of Country))
            Return _Countries.GetAll()
        End Function
    End Class

    Public Class WCObject
        Public ReadOnly Category As WCItem(Of ProductCategory)
        Public ReadOnly Customer As WCItem(Of Customer)
        Public ReadOnly Order As WCItem(Of Order)
        Public ReadOnly Product As WCProductItem
        Public ReadOnly Data As WCDataItem
        Public ReadOnly SystemStatus As WCItem(Of Object)

        ''' <summary>
        ''' This stub builds only these endpoints; the library's v3 WCObject also offers coupons,
        ''' reports and webhooks, among others.
        ''' </summary>
        Public Sub New(api As RestAPI)
            Category = New WCItem(Of ProductCategory)(api, "products/categories")
            Customer = New WCItem(Of Customer)(api, "customers")
            Order = New WCItem(Of Order)(api, "orders")
            Product = New WCProductItem(api)
            Data = New WCDataItem(api)
            SystemStatus = New WCItem(Of Object)(api, "system_status")
        End Sub
    End Class
End Namespace
