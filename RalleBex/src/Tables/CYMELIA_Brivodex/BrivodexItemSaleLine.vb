' Gives the inherited sale-line table fixed table, key and import names, then sets its customer
' object to a CustomerCard built over the category table.
Namespace Tables.CYMELIA_Brivodex
Public Class BrivodexItemSaleLine
    Inherits RalleBex.Tables.CYMELIA.ItemSaleLine
    Public Sub New()
        MyBase.New("MYOB.ItemSaleLines", "SaleID", "Myob.Import_Item_Sales")
        _customer_object = New CustomerCard("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
    End Sub
End Class
End Namespace
