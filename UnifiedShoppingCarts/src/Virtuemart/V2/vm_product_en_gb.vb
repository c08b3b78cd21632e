' Maps one row of the English product text table, named from the given prefix plus
' "virtuemart_products_en_gb" and keyed by virtuemart_product_id. It declares the text columns as
' string properties and sets the table names.
Imports RalleBex
Imports RalleBex.Tables

Namespace Virtuemart.V2
Public Class vm_product_en_gb
    Inherits RalleBex.Tables.vmTable

    Public Property virtuemart_product_id As String

    Public Property product_s_desc As String

    Public Property product_desc As String

    Public Property product_name As String

    Public Property metadesc As String

    Public Property metakey As String

    Public Property customtitle As String

    Public Property slug As String

    Public Property version As String

    Public Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "virtuemart_products_en_gb", "virtuemart_product_id", sTableHeader & "virtuemart_products_en_gb", Nothing)
        JOOMLA_TABLE_HEADER = sTableHeader

        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "products_en_gb"

        ' Reads and writes use the same prefixed table.
        _OUTPUT_TABLE = _INPUT_TABLE
    End Sub

End Class
End Namespace
