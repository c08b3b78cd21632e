' Defines a department entity whose constructor sets the inherited string map, linking department
' field keys to category table columns.
Imports System.Collections.Specialized

Namespace OsCommerce
    Public Class GEZCDepartment
        Inherits RalleBex.Tables.GenericEntites.GEDepartment

        Public Sub New()
            MyBase.New()

            ' The created and modified date columns are listed in this string map; no separate
            ' date map is assigned.
            nvcRecordsetMapString = New NameValueCollection From {
                {"externalIDField", "external_id"},
                {"internalIDField", "categories_id"},
                {"createdDateField", "date_added"},
                {"modifiedDateField", "last_modified"},
                {"parent_id", "parent_id"}
        }
        End Sub

    End Class

End Namespace
