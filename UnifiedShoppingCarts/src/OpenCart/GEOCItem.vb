' Builds the Opencart item maps. Plain fields such as SKU, ID, stock quantity and version are kept
' in one collection. The created and modified dates go in a separate date collection.
Imports System.Collections.Specialized
Imports RalleBex.Tables.GenericEntites

Namespace OpenCart
Public Class GEOCItem
    Inherits GEItem

    Public Sub New()
        MyBase.New()
        nvcRecordsetMapString = New NameValueCollection

        nvcRecordsetMapString.Add("sku", "sku")
        nvcRecordsetMapString.Add("internalIDField", "product_id")
        nvcRecordsetMapString.Add("quantityAvailableField", "quantity")
        nvcRecordsetMapString.Add("version", "version")

        ' The dates get their own collection so they stay apart from the string map.
        nvcRecordsetMapDate = New NameValueCollection
        nvcRecordsetMapDate.Add("createdDateField", "date_added")
        nvcRecordsetMapDate.Add("lastModifiedDateField", "date_modified")
    End Sub

End Class
End Namespace
