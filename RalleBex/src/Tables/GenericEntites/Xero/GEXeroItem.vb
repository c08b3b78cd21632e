' Maps GEItem field names (keys) to source column names (values) for the recordset mapping held in
' nvcRecordsetMapString. The constructor replaces whatever collection the base constructor left
' with a new one holding only these pairs, so any mappings set by the base class are not kept.
Imports System.Web
Imports Xero.Api.Core.Model

Namespace Tables.GenericEntites.Xero
Public Class GEXeroItem
    Inherits GEItem

    Public Sub New()
        MyBase.nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection
        MyBase.nvcRecordsetMapString.Add("sku", "ItemNumber")
        MyBase.nvcRecordsetMapString.Add("internalIDField", "ItemID")
        MyBase.nvcRecordsetMapString.Add("quantityToReorderField", "DefaultReorderQuantity")
        MyBase.nvcRecordsetMapString.Add("lastPurchasePriceField", "TaxExclusiveLastPurchasePrice")
        ' ItemDescription feeds both the sales description and the web description.
        MyBase.nvcRecordsetMapString.Add("salesDescriptionField", "ItemDescription")
        MyBase.nvcRecordsetMapString.Add("displayNameField", "ItemName")
        MyBase.nvcRecordsetMapString.Add("quantityCommittedField", "SellOnOrder")
        MyBase.nvcRecordsetMapString.Add("quantityOnOrderField", "PurchaseOnOrder")
        MyBase.nvcRecordsetMapString.Add("webDescriptionField", "ItemDescription")
        MyBase.nvcRecordsetMapString.Add("version", "ChangeControl")
        MyBase.nvcRecordsetMapString.Add("quantityOnHandField", "QuantityOnHand")
        MyBase.nvcRecordsetMapString.Add("quantityAvailableField", "QuantityAvailable")
    End Sub
End Class
End Namespace
