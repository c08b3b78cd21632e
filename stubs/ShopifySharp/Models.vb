' Stand-in for the ShopifySharp library (not served by any registry here): the shop objects of
' the Shopify Admin REST API; their JSON names are the property names in snake_case.

Public Class Address
    Public Property FirstName As String
    Public Property LastName As String
    Public Property Company As String
    Public Property Address1 As String
    Public Property Address2 As String
    Public Property City As String
    Public Property Province As String
    Public Property ProvinceCode As String
    Public Property Country As String
    Public Property CountryCode As String
    Public Property CountryName As String
    Public Property Zip As String
    Public Property Phone As String
    Public Property [Default] As Boolean?
End Class

Public Class Customer
    Public Property Id As Long?
    Public Property Email As String
    Public Property FirstName As String
    Public Property LastName As String
    Public Property Phone As String
    Public Property CreatedAt As DateTimeOffset?
    Public Property UpdatedAt As DateTimeOffset?
    Public Property Addresses As IEnumerable(Of Address)
    Public Property DefaultAddress As Address
End Class

Public Class Price
    Public Property Amount As Decimal?
End Class

Public Class PresentmentPrice
    Public Property Price As Price
End Class

Public Class ProductVariant
    Public Property SKU As String
    Public Property Price As Decimal?
    Public Property Taxable As Boolean?
    Public Property Weight As Decimal?
    Public Property InventoryQuantity As Long?
    Public Property InventoryManagement As String
    Public Property PresentmentPrices As IEnumerable(Of PresentmentPrice)
End Class

Public Class ProductImage
    Public Property ProductId As Long?
    Public Property Position As Integer?
    Public Property Attachment As String
    Public Property Filename As String
End Class

''' <summary>
''' Holds far fewer fields than ShopifySharp's Product, which also has Handle, Tags, ProductType and
''' more. A shop field with no property here is dropped when the answer is read, and it can't be
''' sent.
''' </summary>
Public Class Product
    Public Property Id As Long?
    Public Property Title As String
    Public Property BodyHtml As String
    Public Property Vendor As String
    Public Property Status As String
    Public Property UpdatedAt As DateTimeOffset?
    Public Property Variants As IEnumerable(Of ProductVariant)
    Public Property Images As IEnumerable(Of ProductImage)
End Class

Public Class TaxLine
    Public Property Rate As Decimal?
    Public Property Price As Decimal?
End Class

Public Class LineItem
    Public Property SKU As String
    Public Property Name As String
    Public Property Quantity As Integer?
    Public Property Price As Decimal?
    Public Property PreTaxPrice As Decimal?
    Public Property Taxable As Boolean?
    Public Property TotalDiscount As Decimal?
    Public Property TaxLines As IEnumerable(Of TaxLine)
End Class

Public Class ShippingLine
    Public Property Title As String
    Public Property DiscountedPrice As Decimal?
    Public Property TaxLines As IEnumerable(Of TaxLine)
End Class

Public Class DiscountCode
    Public Property Code As String
    Public Property Amount As String
End Class

Public Class DiscountApplication
    Public Property TargetSelection As String
End Class

''' <summary>
''' Like Product, this is only part of ShopifySharp's Order. Fields such as Email, FinancialStatus
''' and TotalPrice are absent, so they are neither read from the shop nor written to it.
''' </summary>
Public Class Order
    Public Property Id As Long?
    Public Property OrderNumber As Integer?
    Public Property CreatedAt As DateTimeOffset?
    Public Property Customer As Customer
    Public Property Note As String
    Public Property PoNumber As String
    Public Property LineItems As IEnumerable(Of LineItem)
    Public Property ShippingLines As IEnumerable(Of ShippingLine)
    Public Property TaxLines As IEnumerable(Of TaxLine)
    Public Property DiscountCodes As IEnumerable(Of DiscountCode)
    Public Property DiscountApplications As IEnumerable(Of DiscountApplication)
End Class

Namespace Filters
    Public Class ProductListFilter
        Inherits Lists.ListFilter(Of Product)
    End Class

    Public Class CustomerListFilter
        Inherits Lists.ListFilter(Of Customer)
        Public Property Ids As IEnumerable(Of Long)
    End Class

    Public Class OrderListFilter
        Inherits Lists.ListFilter(Of Order)
        Public Property Ids As IEnumerable(Of Long)
        Public Property FulfillmentStatus As String
    End Class

    Public Class OrderCountFilter
        Public Property FulfillmentStatus As String
    End Class
End Namespace

Namespace Lists
    ''' <summary>A page's size and, for a page after the first, the shop's cursor to it.</summary>
    Public Class ListFilter(Of T)
        Public Property Limit As Integer?
        Public Property PageInfo As String
    End Class

    Public Class ListResult(Of T)
        Private ReadOnly _Items As IEnumerable(Of T)
        Private ReadOnly _NextPageInfo As String

        ' link: the answer's Link header, whose rel="next" address carries the next page's page_info.
        Friend Sub New(items As IEnumerable(Of T), link As String)
            _Items = items
            Dim m = Text.RegularExpressions.Regex.Match(If(link, ""), "<[^>]*[?&]page_info=([^&>]+)[^>]*>;\s*rel=""next""")
            If m.Success Then _NextPageInfo = Uri.UnescapeDataString(m.Groups(1).Value)
        End Sub

        Public ReadOnly Property HasNextPage As Boolean
            Get
                Return _NextPageInfo IsNot Nothing
            End Get
        End Property

        ''' <summary>The filter of the next page, or Nothing on the last.</summary>
        Public Function GetNextPageFilter(Optional limit As Integer? = Nothing) As ListFilter(Of T)
            If Not HasNextPage Then Return Nothing
            Return New ListFilter(Of T) With {.Limit = limit, .PageInfo = _NextPageInfo}
        End Function

        Public ReadOnly Property Items As IEnumerable(Of T)
            Get
                Return _Items
            End Get
        End Property
    End Class
End Namespace
