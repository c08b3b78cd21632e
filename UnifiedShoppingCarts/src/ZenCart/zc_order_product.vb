Namespace ZenCart

    ''' <summary>
    ''' The order product table
    ''' </summary>
    Public Class zc_order_product
        Inherits RalleBex.Tables.MYSQL_Table


        ''' <summary>
        ''' Primary Key of table
        ''' </summary>
        Public Property orders_products_id As Nullable(Of Integer)


        Public Property orders_id As Nullable(Of Integer)

        Public Property products_id As Nullable(Of Integer)

        Public Property products_model As String

        Public Property products_name As String

        ''' <summary>
        ''' Prices, tax and quantities are all Nullable Double, so a column that was never set stays
        ''' Nothing instead of reading as zero.
        ''' </summary>
        Public Property products_price As Nullable(Of Double)

        Public Property final_price As Nullable(Of Double)

        Public Property products_tax As Nullable(Of Double)

        Public Property products_quantity As Nullable(Of Double)

        Public Property onetime_charges As Nullable(Of Double)

        Public Property products_priced_by_attribute As String

        Public Property product_is_free As Nullable(Of Boolean)

        Public Property products_discount_type As String

        Public Property products_discount_type_from As String

        Public Property products_prid As String

        Public Property products_weight As Nullable(Of Double)

        Public Property products_virtual As String

        Public Property product_is_always_free_shipping As String

        Public Property products_quantity_order_min As Nullable(Of Double)

        Public Property products_quantity_order_units As Nullable(Of Double)

        Public Property products_quantity_order_max As Nullable(Of Double)

        Public Property products_quantity_mixed As Nullable(Of Integer)

        Public Property products_mixed_discount_quantity As Nullable(Of Integer)
        Sub New(ByVal sTableHeader As String)
            ' The given prefix is put in front of the table name, so a prefix of "zen_" gives
            ' zen_orders_products. That name appears in two argument positions, and
            ' orders_products_id is named as the key column.
            MyBase.New(sTableHeader & "orders_products", "orders_products_id", sTableHeader & "orders_products", Nothing)
            ' The same prefix is also kept in the inherited OPENCART_TABLE_HEADER field.
            OPENCART_TABLE_HEADER = sTableHeader
        End Sub


        ''' <summary>
        ''' UserID is accepted but never forwarded. Only RecordID reaches the base Load, with
        ''' Nothing as its second argument, so a row is loaded by its orders_products_id alone.
        ''' </summary>
        Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
            MyBase.Load(RecordID, Nothing)
        End Sub


    End Class

End Namespace
