' A plain structure that holds one tier price entry as strings: price, website, customer group and
' quantity fields.
Namespace Unified
Namespace MagentoInterface
    Public Structure tier_price_item
        Dim price_id As String
        Dim website_id As String
        Dim all_groups As String
        Dim cust_group As String
        Dim price_qty As String
    End Structure
End Namespace
End Namespace
