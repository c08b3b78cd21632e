Imports System.Collections.Specialized
Imports RalleBex.Tables.GenericEntites

Namespace Virtuemart.V2

''' <summary>
''' Implementation of department for VM
''' </summary>
Public Class GEVMDepartment : Inherits GEDepartment

    '''------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Sets up the record maps so we can read these tables easily
    ''' </summary>
    Public Sub New()
        '-----------------------
        '--- Initialize the record map set for this record type
        nvcRecordsetMapString = New NameValueCollection From {
                    {"externalIDField", "external_id"},
                    {"internalIDField", "virtuemart_category_id"}
                    }

        ' Uses the same created_on and modified_on columns as GEVMManufacturer. A key added twice
        ' to a NameValueCollection would join both column names into one comma-separated value.
        nvcRecordsetMapDate = New NameValueCollection From {
                    {"createdDateField", "created_on"},
                    {"modifiedDateField", "modified_on"}
                    }
    End Sub
End Class
End Namespace
