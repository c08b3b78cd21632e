Option Strict Off

Namespace OsCommerce
Public Class os_order_product
    Inherits RalleBex.Tables.MYSQL_Table

	Public Property orders_products_id As Integer?
    Public Property orders_id As Integer?
	Public Property products_id As Integer?
	Public Property products_model As String
	Public Property products_name As String
	Public Property products_price As Double?
	Public Property final_price As Double?
	Public Property products_tax As Double?
	Public Property products_quantity As Double?

    Public Property onetime_charges As Double?
    Public Property products_priced_by_attribute As String
    ''' <summary>
    ''' Here product_is_free is a nullable Boolean, while os_product keeps its column of the same
    ''' name as a String.
    ''' </summary>
    Public Property product_is_free As Boolean?
    Public Property products_discount_type As String
    Public Property products_discount_type_from As String
    Public Property products_prid As String
    Public Property products_weight As Double?
    Public Property products_virtual As String
    Public Property product_is_always_free_shipping As String
    Public Property products_quantity_order_min As Double?
    Public Property products_quantity_order_units As Double?
    Public Property products_quantity_order_max As Double?
    Public Property products_quantity_mixed As Integer?
    Public Property products_mixed_discount_quantity As Integer?


    'This is the purpose code when making the records
    Public Sub New(sTableHeader As String)
		' Builds the table name by prefixing the given header, so "shop_" gives
		' "shop_orders_products", and passes that same name twice with orders_products_id as the
		' key column between them.
		MyBase.New(sTableHeader & "orders_products", "orders_products_id", sTableHeader & "orders_products")
        ' The header is also kept in the inherited OPENCART_TABLE_HEADER field.
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

    ''' <summary>
    ''' Overload that forwards only RecordID to the base Load; when omitted, the Nothing default
    ''' makes it 0, and UserID plays no part in the call.
    ''' </summary>
    Overloads Sub Load(Optional RecordID As Double = Nothing, Optional UserID As String = "")
        MyBase.Load(RecordID)
    End Sub


End Class
End Namespace
