Option Strict Off

Namespace OsCommerce
Public Class os_order_status
    Inherits RalleBex.Tables.MYSQL_Table

    Public Property orders_status_id As Integer?
    Public Property language_id As Integer?
    Public Property order_status_name As String

    'This is the purpose code when making the records
    Public Sub New(sTableHeader As String)
        ' Prefixes the header onto orders_status, so "shop_" gives "shop_orders_status", and
        ' passes that name twice with orders_status_id as the key; the header is kept in
        ' OPENCART_TABLE_HEADER.
        MyBase.New(sTableHeader & "orders_status", "orders_status_id", sTableHeader & "orders_status")
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub


End Class
End Namespace
