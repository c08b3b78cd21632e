' Builds the Opencart sale maps: order ID and status columns in the string map, and the order's
' added date in the date map.
Imports System.Collections.Specialized
Imports RalleBex.Tables.GenericEntites

Namespace OpenCart
Public Class GEOCSale
    Inherits GESale

    Public Sub New()
        MyBase.New()
        nvcRecordsetMapString = New NameValueCollection

        nvcRecordsetMapString.Add("external_id", "external_id")
        nvcRecordsetMapString.Add("internal_id", "order_id")
        nvcRecordsetMapString.Add("sale_status_id", "order_status_id")

        nvcRecordsetMapDate = New NameValueCollection
        nvcRecordsetMapDate.Add("sale_date", "date_added")
    End Sub
End Class
End Namespace
