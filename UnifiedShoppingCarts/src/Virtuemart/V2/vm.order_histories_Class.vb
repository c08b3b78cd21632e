' Holds one row of the VirtueMart order history table, keyed on virtuemart_order_history_id.
' Unlike the other tables here it derives directly from MYSQL_Table, and its constructor builds
' the table name from the given Joomla prefix and stores that prefix.
Imports RalleBex
Imports RalleBex.Tables

Namespace Virtuemart.V2

    Partial Public Class vm_order_histories
        Inherits MYSQL_Table

        Public Property virtuemart_order_history_id As Integer?
        Public Property virtuemart_order_id As Integer?
        Public Property order_status_code As String
        Public Property customer_notified As String
        Public Property comments As String

        Public Property o_hash As String

        Public Property published As Integer?
        Public Property created_on As Date?
        Public Property created_by As Integer?
        Public Property modified_on As Date?
        Public Property modified_by As Integer?
        Public Property locked_on As Date?
        Public Property locked_by As Integer?

        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "virtuemart_order_histories", "virtuemart_order_history_id", sTableHeader & "virtuemart_order_histories")
            JOOMLA_TABLE_HEADER = sTableHeader
        End Sub

    End Class

End Namespace
