Namespace ZenCart
    Public Class zc_order_status
        Inherits RalleBex.Tables.MYSQL_Table


        Public Property orders_status_id As Integer?


        Public Property language_id As Integer?


        Public Property order_status_name As String


        Public Sub New(ByVal sTableHeader As String)
            ' Maps to the prefixed orders_status table, keyed on orders_status_id alone.
            ' language_id is an ordinary column here and not part of the key.
            MyBase.New(sTableHeader & "orders_status", "orders_status_id", sTableHeader & "orders_status", Nothing)
            OPENCART_TABLE_HEADER = sTableHeader
        End Sub


    End Class
End Namespace
