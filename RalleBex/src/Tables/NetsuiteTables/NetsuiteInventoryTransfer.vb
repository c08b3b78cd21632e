' Declares an inventory transfer table that adds no members to what it inherits from
' NetsuiteTable.
Namespace Tables.NetsuiteTables
Public Class NetsuiteInventoryTransfer
    Inherits NetsuiteTable

End Class
End Namespace
