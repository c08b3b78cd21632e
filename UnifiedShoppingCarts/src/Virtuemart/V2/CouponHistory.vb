' Holds one Virtuemart V2 coupon-history record as plain auto-properties with no logic. Discounts
' are split into total, untaxed and tax parts for products, shipping and extras. Nullable types
' keep a missing value distinct from zero. The last two properties declare no type, so they are
' Object.
Namespace Virtuemart.V2
Public Class CouponHistory
    Public Property redeemed As Boolean
    Public Property user_id As Integer?
    Public Property uniquecartstring As String
    Public Property coupon_id As Integer?
    Public Property coupon_code As String
    Public Property coupon_code_internal As String
    Public Property coupon_code_internal_withchilds As String
    Public Property product_discount As Double?
    Public Property product_discount_notax As Double?
    Public Property product_discount_tax As Double?
    Public Property shipping_discount As Double?
    Public Property shipping_discount_notax As Double?
    Public Property shipping_discount_tax As Double?
    Public Property extra_discount As Double?
    Public Property extra_discount_notax As Double?
    Public Property extra_discount_tax As Double?
    Public Property use_customer_balance As Boolean?
    Public Property productids As String
    Public Property entered_coupon_ids
    Public Property processed_coupons
End Class
End Namespace
