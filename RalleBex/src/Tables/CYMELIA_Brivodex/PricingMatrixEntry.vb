' Plain data holder that pairs an item Guid and row version string with an AccountRight price
' matrix.
Namespace Tables.CYMELIA_Brivodex
Public Class PricingMatrixEntry
    Public Property itemid As Guid
    Public Property rowversion As String
    Public Property pricematrix As MYOB.AccountRight.SDK.Contracts.Version2.Inventory.ItemPriceMatrix
End Class
End Namespace
