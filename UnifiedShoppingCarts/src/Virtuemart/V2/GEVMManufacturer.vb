' Tells the generic manufacturer entity which Virtuemart columns hold its external and internal
' IDs and its created and modified dates. The constructor replaces both map collections outright.
Imports System.Web.HttpUtility
Imports System.Collections.Specialized
Imports RalleBex.Tables.GenericEntites

Namespace Virtuemart.V2

Public Class GEVMManufacturer : Inherits GEManufacturer

    Public Sub New()
        nvcRecordsetMapString = New NameValueCollection From {
            {"externalIDField", "external_id"},
            {"internalIDField", "virtuemart_manufacturer_id"}
        }

        nvcRecordsetMapDate = New NameValueCollection From {
            {"createdDateField", "created_on"},
            {"modifiedDateField", "modified_on"}
        }
    End Sub

End Class
End Namespace
