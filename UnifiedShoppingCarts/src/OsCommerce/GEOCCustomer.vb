' Defines a customer entity whose constructor replaces the inherited string field map with one
' that links generic customer fields to customer table columns.
Imports System.Collections.Specialized

Namespace OsCommerce
    Public Class GEOCCustomer
        Inherits RalleBex.Tables.GenericEntites.GECustomerEntity

        Public Sub New()
            MyBase.New()

            ' This runs after MyBase.New, so it replaces any string map the base constructor set;
            ' external_id has the same name on both sides.
            nvcRecordsetMapString = New NameValueCollection From {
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

End Namespace
