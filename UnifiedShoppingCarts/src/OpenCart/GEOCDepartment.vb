' Builds the Opencart department map, which links the generic ID, date and parent fields to
' Opencart category columns.
Imports System.Collections.Specialized
Imports RalleBex.Tables.GenericEntites

Namespace OpenCart
Public Class GEOCDepartment
    Inherits GEDepartment

    Public Sub New()
        MyBase.New()
        nvcRecordsetMapString = New NameValueCollection()

        ' Indexer assignment sets a key to a single value, while Add adds to any existing value
        ' under that key.
        nvcRecordsetMapString("externalIDField") = "external_id"
        nvcRecordsetMapString("internalIDField") = "category_id"
        nvcRecordsetMapString("createdDateField") = "date_added"
        nvcRecordsetMapString("modifiedDateField") = "date_modified"
        nvcRecordsetMapString("parent_id") = "parent_id"
    End Sub
End Class
End Namespace
