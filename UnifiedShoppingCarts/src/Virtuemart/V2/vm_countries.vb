' Maps one row of the prefixed virtuemart_countries table onto nullable properties, keyed by
' virtuemart_country_id, and records the table prefix in modVirtuemart.JOOMLA_TABLE_HEADER when
' constructed.
Imports RalleBex.Tables
Namespace Virtuemart.V2
Public Class vm_countries : Inherits MYSQL_Table
    Public Sub New(sTableHeader As String)
        MyBase.New(sTableHeader & "virtuemart_countries", "virtuemart_country_id", sTableHeader & "virtuemart_countries", Nothing)
        ' This is shared module state, so each new instance overwrites the prefix that every later
        ' query built from it reads.
        modVirtuemart.JOOMLA_TABLE_HEADER = sTableHeader
    End Sub

    Public Property virtuemart_country_id As Integer?
    Public Property virtuemart_worldzone_id As Integer?
    Public Property country_name As String
    Public Property country_3_code As String
    Public Property country_2_code As String
    Public Property ordering As Integer?
    Public Property published As Integer?
    Public Property created_on As Date?
    Public Property created_by As Integer?
    Public Property modified_on As Date?
    Public Property modified_by As Integer?
    Public Property locked_on As Date?
    Public Property locked_by As Integer?
End Class
End Namespace
