' Configures a purchase line with fixed MYOB source names and a supplier card drawn from MYOB
' categories.
Namespace Tables.CYMELIA_Brivodex
Public Class HuxleypurchaseLine
    Inherits RalleBex.Tables.CYMELIA.PurchaseLine

    Sub New()
        MyBase.New("MYOB.Purchases", "PurchaseID", "Myob.Import_Item_Purchases")
        ' Runs after MyBase.New, so it replaces any supplier object the base constructor sets.
        Me._Supplier_object = New SupplierCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
    End Sub


End Class
End Namespace
