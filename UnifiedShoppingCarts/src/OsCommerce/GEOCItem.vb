' Defines an item entity whose constructor fills two inherited maps, one for string fields and one
' for date fields, each pairing a field key with a products column.
Imports System.Collections.Specialized

Namespace OsCommerce
    Public Class GEOCItem
        Inherits RalleBex.Tables.GenericEntites.GEItem


        Public Sub New()
            MyBase.New()

            nvcRecordsetMapString = New NameValueCollection From {
                {"sku", "products_model"},
                {"internalIDField", "products_id"},
                {"quantityAvailableField", "products_quantity"},
                {"version", "version"}
            }

            ' The date columns are kept in their own map, apart from the string map above.
            nvcRecordsetMapDate = New NameValueCollection From {
                {"createdDateField", "products_date_added"},
                {"lastModifiedDateField", "products_last_modified"}
            }
        End Sub

    End Class

End Namespace
