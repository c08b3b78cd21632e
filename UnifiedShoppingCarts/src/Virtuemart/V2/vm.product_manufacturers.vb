' Maps the VirtueMart product-to-manufacturer link table, keyed on id, and deletes all links of
' one product. The constructor makes the output table the same as the input table, so writes and
' deletes go to the table it reads.
Imports RalleBex
Imports RalleBex.Tables

Namespace Virtuemart.V2

    Partial Public Class vm_product_manufacturers
        Inherits vmTable
        Private _virtuemart_product_id As Integer?
        Private _virtuemart_manufacturer_id As Integer?

        Public Property id As Integer?
        Public Property virtuemart_product_id As Integer?
            Get
                Return _virtuemart_product_id
            End Get
            Set(value As Integer?)
                _virtuemart_product_id = value
            End Set
        End Property
        Public Property virtuemart_manufacturer_id As Integer?
            Get
                Return _virtuemart_manufacturer_id
            End Get
            Set(value As Integer?)
                _virtuemart_manufacturer_id = value
            End Set
        End Property

        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "virtuemart_product_manufacturers", "id", sTableHeader & "virtuemart_product_manufacturers")
            JOOMLA_TABLE_HEADER = sTableHeader
            ' The header and bare table name are set separately from the full prefixed name given
            ' to the base constructor.
            _TABLE_HEADER = "virtuemart_"
            _TABLE_NAME = "product_manufacturers"
            ' RemoveProductEntries deletes from _OUTPUT_TABLE, so this assignment makes it act on
            ' the prefixed link table.
            Me._OUTPUT_TABLE = Me._INPUT_TABLE
        End Sub
        ''' <summary>
        ''' Removes every link row for the product; a product with no links leaves the table
        ''' unchanged.
        ''' </summary>
        Public Overridable Sub RemoveProductEntries(iProductID As Integer)
            Dim sSQL As String = "DELETE FROM " & SafeName(Me._OUTPUT_TABLE) &
                " WHERE virtuemart_product_id = " & iProductID &
                ";"
            ExecuteSQL(sSQL)
        End Sub

    End Class

End Namespace
