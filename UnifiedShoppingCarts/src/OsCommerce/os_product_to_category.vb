Option Strict Off

Namespace OsCommerce
Public Class os_product_to_category
	Inherits RalleBex.Tables.MYSQL_Table

	Public Property id As Integer?
    Public Property products_id As Integer?
    Public Property categories_id As Integer?


	Public Sub New(sTableHeader As String)
		' The link table's own key is id, so each product and category pair is a separate row.
		MyBase.New(sTableHeader & "products_to_categories", "id", sTableHeader & "products_to_categories")
		OSCOMMERCE_TABLE_HEADER = sTableHeader
	End Sub

	Overloads Sub Load(Optional RecordID As Double = Nothing, Optional UserID As String = "")
		MyBase.Load(RecordID)
	End Sub

    ''' <summary>
    ''' Deletes every link row for the given product in one statement; SaveRecord calls it before
    ''' re-adding the item's current categories, so links are replaced, not merged.
    ''' </summary>
    Sub RemoveProductEntries(ProductID As Integer)
        Dim sSQL As String = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE products_id = " & ProductID & ";"
        ExecuteSQL(sSQL)
    End Sub

End Class
End Namespace
