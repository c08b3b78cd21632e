' Two table classes that only pass a source table, a key column and an import name to their base
' constructors: a sale keyed by AccountNumber and a sale line keyed by SaleID.
Imports RalleBex.Tables.CYMELIA
Imports RalleBex.Brivodex

Namespace Tables.CYMELIA_Brivodex
Public Class ServiceSale
    Inherits BrivodexSale
    Sub New()
        MyBase.new("MYOB.Category", "AccountNumber", "MYOB.Import_Categories")
    End Sub

End Class

Public Class BrivodexServiceSaleLine
    Inherits Tables.CYMELIA.ItemSaleLine
    Sub New()
        MyBase.New("MYOB.ItemSaleLines", "SaleID", "Myob.Import_Item_Sales")
    End Sub

End Class
End Namespace
