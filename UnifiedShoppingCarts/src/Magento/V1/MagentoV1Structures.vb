' Plain data shapes for Magento V1 exchanges: a shipping address, customer-group prices and tier
' prices. Every scalar field is held as a string, including prices, quantities and IDs.
Namespace Magento.V1

Public Structure ShippingInfo
    Public parent_id As String
    Public region_id As String
    Public fax As String
    Public region As String
    Public postcode As String
    Public lastname As String
    Public street As String
    Public city As String
    Public telephone As String
    Public country_id As String
    Public firstname As String
    Public address_type As String
    Public company As String
    Public address_id As String
End Structure

Public Structure group_price
    Public website_id As String
    Public cust_group As String
    Public price As String
End Structure

Public Structure group_price_delete
    ''' <summary>
    ''' Pairs the group prices with a special_price value, unlike group_price_update, which carries
    ''' only the list.
    ''' </summary>
    Public group_price As group_price()
    Public special_price As String
End Structure

Public Structure group_price_update
    Public group_price As group_price()
End Structure

''' <summary>
''' One tier row gives a price that applies for a website and customer group at a quantity.
''' </summary>
Public Structure tier_price_item
    Public website As String
    Public customer_group_id As String
    Public qty As String
    Public price As String
End Structure

End Namespace
