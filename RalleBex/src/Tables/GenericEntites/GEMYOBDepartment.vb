' Points the department's display name and internal ID at the CustomListText and CustomListID
' recordset columns.
Imports System.Collections.Specialized

Namespace Tables.GenericEntites
Public Class GEMYOBDepartment
    Inherits GEDepartment
    Public Sub New()
        nvcRecordsetMapString = New NameValueCollection
        nvcRecordsetMapString.Add("displayNameField", "CustomListText")
        nvcRecordsetMapString.Add("internalIDField", "CustomListID")
    End Sub
End Class
End Namespace
