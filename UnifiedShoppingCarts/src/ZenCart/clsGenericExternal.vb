' Adapts generic customer, department, item and sale entities to ZenCart tables. Each constructor
' only fills name maps that pair a generic field name with a ZenCart column name. Date columns go
' in a separate date map from the string map.
Imports System.Collections.Specialized

Namespace ZenCart
Public Class GEOCCustomer
    Inherits RalleBex.Tables.GenericEntites.GECustomerEntity

    Sub New()
        ' Keys are the generic field names and values are ZenCart customer columns. external_id
        ' keeps the same name on both sides.
        Me.nvcRecordsetMapString = New NameValueCollection From {
            {"external_id", "external_id"},
            {"internal_id", "customers_id"},
            {"first_name", "customers_firstname"},
            {"last_name", "customers_lastname"},
            {"customer_email", "customers_email_address"},
            {"phone1", "customers_telephone"},
            {"fax", "customers_fax"}
        }
    End Sub
End Class

Public Class GEZCDepartment
    Inherits RalleBex.Tables.GenericEntites.GEDepartment
    Sub New()
        ' The department map uses keys in the "...Field" style, unlike the customer and sale maps,
        ' and it pairs the ZenCart dates with them.
        Me.nvcRecordsetMapString = New NameValueCollection From {
            {"externalIDField", "external_id"},
            {"internalIDField", "categories_id"},
            {"createdDateField", "date_added"},
            {"modifiedDateField", "last_modified"},
            {"parent_id", "parent_id"}
        }
    End Sub
End Class

Public Class GEOCItem
    Inherits RalleBex.Tables.GenericEntites.GEItem

    Sub New()
        ' The item map has no external_id entry, and version maps to a column of the same name.
        Me.nvcRecordsetMapString = New NameValueCollection From {
            {"sku", "products_model"},
            {"internalIDField", "products_id"},
            {"quantityAvailableField", "products_quantity"},
            {"version", "version"}
        }
        ' The product date columns are kept apart from the string map.
        Me.nvcRecordsetMapDate = New NameValueCollection From {
            {"createdDateField", "products_date_added"},
            {"lastModifiedDateField", "products_last_modified"}
        }
    End Sub
End Class


Public Class GEZCSale
    Inherits RalleBex.Tables.GenericEntites.GESale

    Sub New()
        Me.nvcRecordsetMapString = New NameValueCollection From {
            {"external_id", "external_id"},
            {"internal_id", "orders_id"},
            {"sale_status_id", "orders_status"}
        }
        ' The purchase date is mapped as a date, while order status stays in the string map.
        Me.nvcRecordsetMapDate = New NameValueCollection From {
            {"sale_date", "date_purchased"}
        }

    End Sub
End Class

End Namespace
