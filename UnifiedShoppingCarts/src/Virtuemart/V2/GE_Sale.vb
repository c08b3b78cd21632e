' Gives the generic sale and address entities the Virtuemart column names they read. Each
' constructor assigns fresh NameValueCollections, keyed by the entity's field name, with the
' column name as the value. Both classes also map a numeric atl field to a column of the same
' name.
Imports System.Web.HttpUtility
Imports System.Collections.Specialized
Imports RalleBex.Tables.GenericEntites

Namespace Virtuemart.V2
Public Class GEVMSale : Inherits GESale

    Public Sub New()
        ' Sale status comes from order_status, and delivery_instructions also appears in the
        ' address map.
        nvcRecordsetMapString = New NameValueCollection From {
                    {"external_id", "external_id"},
                    {"internal_id", "virtuemart_order_id"},
                    {"delivery_instructions", "delivery_instructions"},
                    {"sale_status", "order_status"}
                }

        nvcRecordsetMapDate = New NameValueCollection From {
                    {"sale_date", "created_on"}
                }


        nvcRecordsetMapNumber = New NameValueCollection From {
                    {"atl", "atl"}
                }
    End Sub

End Class


''' <summary>
''' The address map keys internal_id to the user ID column rather than to an address or order ID,
''' and this constructor assigns no date map.
''' </summary>
Public Class GEVMOrderAddress : Inherits GEAddress

    Public Sub New()
        nvcRecordsetMapString = New NameValueCollection
        nvcRecordsetMapString.Add("internal_id", "virtuemart_user_id")
        nvcRecordsetMapString.Add("address_line_1", "address_1")
        nvcRecordsetMapString.Add("address_line_2", "address_2")
        nvcRecordsetMapString.Add("city_name", "city")
        nvcRecordsetMapString.Add("state_name", "state_name")
        nvcRecordsetMapString.Add("state_code", "state_3_code")
        nvcRecordsetMapString.Add("country_name", "country_name")
        nvcRecordsetMapString.Add("country_code", "country_3_code")
        nvcRecordsetMapString.Add("building_name", "building_name")
        nvcRecordsetMapString.Add("delivery_instructions", "delivery_instructions")
        nvcRecordsetMapString.Add("post_code", "zip")

        nvcRecordsetMapNumber = New NameValueCollection From {
                    {"atl", "atl"}
                }

    End Sub

End Class
End Namespace
