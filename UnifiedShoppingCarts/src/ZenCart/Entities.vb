' Maps two prefixed Zen Cart tables. products_to_categories is keyed by the id column that
' GEZenCartVersion's upgrade steps add. products_description exposes its integer key as a string
' property.
Imports RalleBex.Tables

Namespace ZenCart
    Public Class zc_product_to_category
        Inherits MYSQL_Table


        Public Property id As Integer?
        Public Property products_id As Integer?
        Public Property categories_id As Integer?


        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "products_to_categories", "id", sTableHeader & "products_to_categories", Nothing)
            ZENCART_TABLE_HEADER = sTableHeader
        End Sub

        Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
            ' The Double is passed on as text, so the default 0 loads record "0". UserID is
            ' ignored.
            MyBase.Load(CStr(RecordID), Nothing)
        End Sub

        Public Sub RemoveProductEntries(ProductID As Integer)
            ' Removes every category link for the product. ProductID is an Integer, so only digits
            ' are concatenated into the SQL.
            Dim delsql As String = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE products_id = " & ProductID & ";"
            ExecuteSQL(delsql, False)
        End Sub

    End Class

    Public Class zc_product_description
        Inherits MYSQL_Table

        Private _products_id As Integer?

        Public Property products_id As String
            Get
                ' Throws InvalidOperationException if the value has never been set.
                Return CStr(_products_id.Value)
            End Get
            Set(value As String)
                ' CInt throws on non-numeric text and rounds fractions to even, so "2.5" is stored
                ' as 2.
                _products_id = CInt(value)
            End Set
        End Property
        Public Property language_id As Integer?
        Public Property products_name As String
        Public Property products_description As String
        Public Property products_url As String
        Public Property products_viewed As Integer?

        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "products_description", "products_id", sTableHeader & "products_description", Nothing)
            ZENCART_TABLE_HEADER = sTableHeader
        End Sub

    End Class
End Namespace
