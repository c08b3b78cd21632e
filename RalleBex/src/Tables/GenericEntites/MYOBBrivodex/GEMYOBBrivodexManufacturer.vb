' Maps a manufacturer's display name and internal ID to the CustomListText and CustomListID
' recordset columns.
Namespace Tables.GenericEntites.MYOBBrivodex
Public Class GEMYOBBrivodexManufacturer
    Inherits GEManufacturer

    Public Sub New()

        Me.nvcRecordsetMapString = New Specialized.NameValueCollection
        Me.nvcRecordsetMapString.Add("displayNameField", "CustomListText")
        Me.nvcRecordsetMapString.Add("internalIDField", "CustomListID")
    End Sub

End Class
End Namespace
