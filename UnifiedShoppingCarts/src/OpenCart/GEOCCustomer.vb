' Builds the Opencart customer map, which pairs generic customer field names with Opencart column
' names. The constructor fills this map after the base is set up.
Imports RalleBex.Tables.GenericEntites
Imports System.Collections.Specialized

Namespace OpenCart
Public Class GEOCCustomer
    Inherits GECustomerEntity

    Public Sub New()
        MyBase.New()
        ' This runs after MyBase.New, so it replaces any map the base constructor set.
        nvcRecordsetMapString = New NameValueCollection

        nvcRecordsetMapString.Add("external_id", "external_id")
        nvcRecordsetMapString.Add("internal_id", "customer_id")
        nvcRecordsetMapString.Add("first_name", "firstname")
        nvcRecordsetMapString.Add("last_name", "lastname")
        nvcRecordsetMapString.Add("phone1", "telephone")
        nvcRecordsetMapString.Add("fax", "fax")
        nvcRecordsetMapString.Add("billing_email", "email")
        ' Billing and customer email both read the same email column.
        nvcRecordsetMapString.Add("customer_email", "email")
        nvcRecordsetMapString.Add("createdDateField", "date_added")
    End Sub
End Class
End Namespace
