' Holds one Virtuemart V2 processed-coupon record: the entered and original code and ID, and the
' product, shipping and extra discounts, each split into total, untaxed and tax parts. It also
' carries flags for automatic, gift, exclusive, balance and child coupons. Only the strings are
' non-nullable, so every number and flag is nullable.
Namespace Virtuemart.V2
Public Class ProcessedCoupons
    Public Property coupon_id_entered As Integer?
    Public Property coupon_code As String
    Public Property orig_coupon_code As String
    Public Property orig_coupon_id As Integer?
    Public Property product_discount As Double?
    Public Property product_discount_notax As Double?
    Public Property product_discount_tax As Double?
    Public Property shipping_discount As Double?
    Public Property shipping_discount_notax As Double?
    Public Property shipping_discount_tax As Double?
    Public Property extra_discount As Double?
    Public Property extra_discount_notax As Double?
    Public Property extra_discount_tax As Double?
    Public Property tax_calculation As String
    Public Property is_discount_before_tax As Double?
    Public Property usedproducts As Integer?
    Public Property display_text As String
    Public Property isauto As Boolean?
    Public Property isgift As Boolean?
    Public Property isexclusive As Boolean?
    Public Property isbalance As Boolean?
    Public Property ischild As Boolean?
    Public Property total_discount_qty As Integer?
End Class
End Namespace
