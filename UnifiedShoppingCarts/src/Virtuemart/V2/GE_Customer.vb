Imports System.Web.HttpUtility
Imports System.Collections.Specialized
Imports RalleBex.Tables.GenericEntites

Namespace Virtuemart.V2

''' <summary>
''' Vendor variant that maps only the two ids, the email and the registration date; it maps no name,
''' company or phone columns.
''' </summary>
Public Class GEVMVendor : Inherits GECustomerEntity

    Public Sub New()
        ' Each pair puts the entity-side name first and the source column second. Assigning a new
        ' collection in the constructor replaces any map the base constructor set, because the
        ' base constructor runs before this line.
        nvcRecordsetMapString = New NameValueCollection From {
                                {"external_id", "external_id"},
                                {"internal_id", "id"},
                                {"customer_email", "email"}
                                }

        ' registerDate sits in its own date map rather than the string map, keeping it apart from
        ' the plain string fields.
        nvcRecordsetMapDate = New NameValueCollection From {
                              {"createdDateField", "registerDate"}
                              }

    End Sub

End Class

''' <summary>
''' Both customer and vendor read id and email into internal_id and customer_email. Only the
''' customer also maps names, company, phones and fax.
''' </summary>
Public Class GEVMCustomer : Inherits GECustomerEntity

    Public Sub New()
        ' external_id maps to a column of the same name in all three classes here, while the other
        ' entity names map to differently named columns such as company or phone_1.
        nvcRecordsetMapString = New NameValueCollection From {
                                {"external_id", "external_id"},
                                {"internal_id", "id"},
                                {"customer_email", "email"},
                                {"last_name", "last_name"},
                                {"first_name", "first_name"},
                                {"company_name", "company"},
                                {"phone1", "phone_1"},
                                {"phone2", "phone_2"},
                                {"fax", "fax"}
                                }

        nvcRecordsetMapDate = New NameValueCollection From {
                              {"createdDateField", "registerDate"}
                              }


    End Sub

End Class

''' <summary>
''' Uses the same columns as GEVMOrderAddress, except that it maps external_id and has no
''' building_name or delivery_instructions.
''' </summary>
Public Class GEVMCustomerAddress : Inherits GEAddress

    Public Sub New()
        ' internal_id comes from virtuemart_user_id rather than id, so the address is keyed by its
        ' user. The state and country codes use the state_3_code and country_3_code columns.
        nvcRecordsetMapString = New NameValueCollection From {
                    {"external_id", "external_id"},
                    {"internal_id", "virtuemart_user_id"},
                    {"address_line_1", "address_1"},
                    {"address_line_2", "address_2"},
                    {"city_name", "city"},
                    {"state_name", "state_name"},
                    {"state_code", "state_3_code"},
                    {"country_name", "country_name"},
                    {"country_code", "country_3_code"},
                    {"post_code", "zip"}
                    }

    End Sub

End Class
End Namespace
