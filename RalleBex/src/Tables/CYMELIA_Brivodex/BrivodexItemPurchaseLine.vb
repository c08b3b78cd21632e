' Configures a purchase-line table for MYOB item purchase lines keyed by PurchaseID, and creates
' its supplier card object alongside it.
Namespace Tables.CYMELIA_Brivodex
Public Class BrivodexItemPurchaseLine
    Inherits Tables.CYMELIA.ItemPurchaseLine
    Sub New()
        MyBase.New("MYOB.ItemPurchaseLines", "PurchaseID", "Myob.Import_Item_Purchases")
        _Supplier_object = New SupplierCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
    End Sub
End Class
End Namespace
