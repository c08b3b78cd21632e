Option Strict Off

Namespace OsCommerce
Partial Public Class os_product_description
    Inherits RalleBex.Tables.MYSQL_Table
    Private _products_id As Integer?

    ''' <summary>
    ''' Exposes the integer products_id as a String: the setter parses with CInt, so "42" stores 42
    ''' and non-numeric text throws, and the getter reads .Value, so reading before any assignment
    ''' throws.
    ''' </summary>
    Public Overloads Property products_id As String
        Get
            Return CStr(_products_id.Value)
        End Get
        Set(value As String)
            _products_id = CInt(value)
        End Set
    End Property

    Public Property language_id As Integer?
    Public Property products_name As String
    Public Property products_description As String
    Public Property products_url As String
    Public Property products_viewed As Integer?

    Public Sub New(sTableHeader As String)
        ' Keyed on products_id, the same key column as the products table, under the prefixed
        ' products_description name.
        MyBase.New(sTableHeader & "products_description", "products_id", sTableHeader & "products_description")
        OSCOMMERCE_TABLE_HEADER = sTableHeader
    End Sub

End Class
End Namespace
