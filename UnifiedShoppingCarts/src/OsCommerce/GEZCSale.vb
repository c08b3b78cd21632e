' Defines a sale entity whose constructor sets a string map for the order id and status columns
' and a date map for the purchase date.
Imports System.Collections.Specialized

Namespace OsCommerce
    Public Class GEZCSale
        Inherits RalleBex.Tables.GenericEntites.GESale

        Public Sub New()
            MyBase.New()

            nvcRecordsetMapString = New NameValueCollection From {
                {"external_id", "external_id"},
                {"internal_id", "orders_id"},
                {"sale_status_id", "orders_status"}
            }

            ' date_purchased is the only date column mapped, and it feeds sale_date.
            nvcRecordsetMapDate = New NameValueCollection From {
                {"sale_date", "date_purchased"}
            }
        End Sub

    End Class

End Namespace
