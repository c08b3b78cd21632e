Namespace ZenCart
    Public Class zc_order_status_history
        Inherits RalleBex.Tables.MYSQL_Table

        Public Property orders_status_history_id As Nullable(Of Integer)

        Public Property orders_id As Nullable(Of Integer)

        Public Property orders_status_id As Nullable(Of Integer)

        Public Property date_added As Nullable(Of DateTime)

        ''' <summary>
        ''' customer_notified is held as a nullable Integer rather than a Boolean, so it can carry
        ''' any integer value.
        ''' </summary>
        Public Property customer_notified As Nullable(Of Integer)

        Public Property comments As String

        Public Property updated_by As String
        Sub New(ByVal sTableHeader As String)
            ' Maps to the prefixed orders_status_history table, keyed on orders_status_history_id.
            ' orders_id and orders_status_id are plain nullable columns here.
            MyBase.New(sTableHeader & "orders_status_history", "orders_status_history_id", sTableHeader & "orders_status_history", Nothing)
            OPENCART_TABLE_HEADER = sTableHeader
        End Sub
    End Class
End Namespace
