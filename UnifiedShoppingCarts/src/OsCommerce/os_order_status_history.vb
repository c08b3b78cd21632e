Option Strict Off

Namespace OsCommerce
Public Class os_order_status_history
    Inherits RalleBex.Tables.MYSQL_Table

	Public Property orders_status_history_id As Integer?
	Public Property orders_id As Integer?
	Public Property orders_status_id As Integer?
	Public Property date_added As Date?
	Public Property customer_notified As Integer?
	Public Property comments As String
	Public Property updated_by As String

	'This is the purpose code when making the records
	Public Sub New(sTableHeader As String)
		' Prefixes the header onto orders_status_history, so "shop_" gives
		' "shop_orders_status_history", and passes that name twice around the key column
		' orders_status_history_id.
		MyBase.New(sTableHeader & "orders_status_history", "orders_status_history_id", sTableHeader & "orders_status_history")
        ' The header is kept in the inherited OPENCART_TABLE_HEADER field.
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

End Class
End Namespace
