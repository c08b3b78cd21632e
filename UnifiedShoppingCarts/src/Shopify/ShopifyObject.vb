' Base for Shopify entity classes, holding the shared connection that subclasses use to build
' ShopifySharp services.
Namespace Shopify
Public MustInherit Class ShopifyObject
    Public _ShopifyConnection As Connection

    Public MustOverride Function Store() As Boolean
    Public MustOverride Function GetRecords(Optional dicCriteria As Dictionary(Of String, String) = Nothing) As Object()
    Public MustOverride Function RemoveRecords() As Boolean

End Class

End Namespace
