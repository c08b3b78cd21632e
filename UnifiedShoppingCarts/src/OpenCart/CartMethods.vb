' Maps OpenCart tables onto MYSQL_Table records, with one property per column. Each constructor
' prefixes the table name with sTableHeader, passes it in both table positions together with the
' key column, and records the prefix in OPENCART_TABLE_HEADER. Several classes add helpers built
' on the base GetDataTable and ExecuteSQL: one looks up a store link by product, one clears a
' product's category links, and two read tax classes or rates into GETax lists. The tax readers
' and the store lookup swallow exceptions and return Nothing or 0.
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace OpenCart



    Public Class oc_product_option 'RECORD CAN BE UPDATED/INSERTED/DELETED

        Inherits MYSQL_Table

        Public Property product_option_id As String ' p_k UNIQUE(pk, n, ai)
        Public Property product_id As Integer?
        Public Property option_id As Integer?
        Public Property option_value As String
        Public Property required As String


        Public Sub New(sTableHeader As String)
            ' The same prefixed name is passed in both table positions; the helpers below read
            ' through _INPUT_TABLE and write through _OUTPUT_TABLE. Every class here passes
            ' Nothing as the last argument.
            MyBase.New(sTableHeader & "product_option", "product_option_id", sTableHeader & "product_option", Nothing)
            OPENCART_TABLE_HEADER = sTableHeader
        End Sub

        ''' <summary>
        ''' Hides the base Load but drops UserID, passing Nothing in its place whatever the caller
        ''' supplies; RecordID defaults to 0 when no record is named.
        ''' </summary>
        Public Overloads Sub Load(Optional RecordID As Double = 0, Optional UserID As String = "")
            MyBase.Load(RecordID, Nothing)
        End Sub

    End Class

    Public Class oc_product_option_value  'RECORD CAN BE UPDATED/INSERTED/DELETED

        Inherits MYSQL_Table

        Public Property product_option_value_id As String ' p_k UNIQUE(pk, n, ai)
        Public Property product_option_id As Integer?
        Public Property product_id As Integer?
        Public Property option_id As Integer?
        Public Property option_value_id As Integer?
        Public Property quantity As String
        Public Property subtract As String
        Public Property price As String
        Public Property price_prefix As String
        Public Property points As String
        Public Property points_prefix As String
        Public Property weight As String
        Public Property weight_prefix As String

        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "product_option_value", "product_option_value_id", sTableHeader & "product_option_value", Nothing)
            OPENCART_TABLE_HEADER = sTableHeader
        End Sub

    End Class

    Public Class oc_product_special  'RECORD CAN BE UPDATED/INSERTED/DELETED

        Inherits MYSQL_Table

        Public Property product_special_id As String ' p_k UNIQUE(pk, n, ai)
        Public Property product_id As Integer?
        Public Property customer_group_id As Integer?
        Public Property priority As String
        Public Property price As String
        Public Property date_start As String
        Public Property date_end As String


        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "product_special", "product_special_id", sTableHeader & "product_special", Nothing)
            OPENCART_TABLE_HEADER = sTableHeader
        End Sub


    End Class

    Public Class oc_product_store  'RECORD CAN BE UPDATED/INSERTED/DELETED

        Inherits MYSQL_Table

        Public Property id As String ' p_k UNIQUE(pk, n, ai)
        Public Property product_id As String
        Public Property store_id As String

        Public Sub New(sTableHeader As String)
            ' Maps the product_to_store table, whose key column is named id.
            MyBase.New(sTableHeader & "product_to_store", "id", sTableHeader & "product_to_store", Nothing)
            OPENCART_TABLE_HEADER = sTableHeader
        End Sub

        ''' <summary>
        ''' Returns the id of a product_to_store row for the product, or 0 when none exists or when
        ''' the query or conversion throws, so 0 cannot tell a missing link from a failure. Example:
        ''' product 42 with one row whose id is 7 returns 7.
        ''' </summary>
        Public Function GetRecordID(Product_ID As Integer) As Integer
            Try
                ' product_id is concatenated as an Integer, so only a number can reach the SQL;
                ' table and key names go through SafeName.
                Dim SQL As String = "SELECT " & SafeName(_INDEX_FIELD) & " AS id FROM " & SafeName(_INPUT_TABLE) & " WHERE product_id = " & Product_ID & ";"
                Dim dt As DataTable = GetDataTable(SQL)

                ' Returns on the first row; with no ORDER BY, the database decides which row comes
                ' first when several match.
                For Each r As DataRow In dt.Rows
                    ' A NULL id makes CInt throw, which the Catch turns into 0.
                    Return CInt(r("id"))
                Next

                Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Function

    End Class


    ''' <summary>
    ''' Join table linking products to categories through its own id key.
    ''' </summary>
    Public Class oc_product_to_category
        Inherits MYSQL_Table

        Public Property id As Integer?  'Join index
        Public Property product_id As Integer?
        Public Property category_id As Integer?



        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "product_to_category", "id", sTableHeader & "product_to_category", Nothing)
            OPENCART_TABLE_HEADER = sTableHeader
        End Sub

        ''' <summary>
        ''' Same overload as in oc_product_option: UserID is ignored.
        ''' </summary>
        Public Overloads Sub Load(Optional RecordID As Double = 0, Optional UserID As String = "")
            MyBase.Load(RecordID, Nothing)
        End Sub

        ''' <summary>
        ''' Deletes every category link for the product from the output table; ProductID is an
        ''' Integer, so it is concatenated directly.
        ''' </summary>
        Public Sub RemoveProductEntries(ProductID As Integer)
            Dim SQL As String = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE product_id = " & ProductID & ";"
            ExecuteSQL(SQL, False)

        End Sub

    End Class

    Public Class oc_tax_class   'Record CAN Be UPDATED/INSERTED/DELETED

        Inherits MYSQL_Table

        Public Property tax_class_id As String ' p_k UNIQUE(pk, n, ai)
        Public Property title As String
        Public Property description As String
        Public Property date_added As DateTime?
        Public Property date_modified As DateTime?
        Public Property external_id As String
        Public Property version As String
        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "tax_class", "tax_class_id", sTableHeader & "tax_class", Nothing)
            OPENCART_TABLE_HEADER = sTableHeader
        End Sub

        ''' <summary>
        ''' Reads every tax class ordered by key and maps each row to a GETax. An empty table gives
        ''' an empty list, but any failure, even on one row, gives Nothing, so callers must test for
        ''' Nothing and not only for Count.
        ''' </summary>
        Public Function GetTaxClasses() As List(Of GETax)
            Try
                Dim SQL As String = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
                Dim dt As DataTable = GetDataTable(SQL)
                Dim oList As New List(Of GETax)
                For Each r In dt.Rows
                    ' DateTime.Parse reads the text form under the current culture. A NULL date
                    ' becomes an empty string, which Parse rejects, so the whole call returns
                    ' Nothing.
                    oList.Add(New GETax With {
                              .internalIdField = r(_INDEX_FIELD),
                              .tax_name = r("title"),
                              .tax_description = r("description"),
                              .createdDateField = DateTime.Parse(r("date_added").ToString),
                              .lastModifiedDateField = DateTime.Parse(r("date_modified").ToString)
                              })
                Next
                Return oList

            Catch ex As Exception
                Return Nothing
            End Try
        End Function


    End Class


    Public Class oc_tax_rate 'Record CAN Be UPDATED/INSERTED/DELETED

        Inherits MYSQL_Table

        Public Property tax_rate_id As String ' p_k UNIQUE(pk, n, ai)
        Public Property geo_zone_id As Integer?
        Public Property name As String
        Public Property rate As String
        Public Property type As String
        Public Property date_added As DateTime?
        Public Property date_modified As DateTime?
        Public Property external_id As String
        Public Property version As String

        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "tax_rate", "tax_rate_id", sTableHeader & "tax_rate", Nothing)
            OPENCART_TABLE_HEADER = sTableHeader
        End Sub

        ''' <summary>
        ''' Same pattern for tax rates: the name column fills both tax_name and tax_description, and
        ''' rate and type are copied as read.
        ''' </summary>
        Public Function GetTaxRates() As List(Of GETax)
            Try
                Dim SQL As String = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
                Dim dt As DataTable = GetDataTable(SQL)
                Dim oList As New List(Of GETax)
                For Each r In dt.Rows
                    oList.Add(New GETax With {
                              .internalIdField = r(_INDEX_FIELD),
                              .tax_name = r("name"),
                              .tax_description = r("name"),
                              .tax_percentage_rate = r("rate"),
                              .tax_code_type = r("type"),
                              .createdDateField = DateTime.Parse(r("date_added").ToString),
                              .lastModifiedDateField = DateTime.Parse(r("date_modified").ToString)
                              })
                Next
                Return oList

            Catch ex As Exception
                Return Nothing
            End Try
        End Function

    End Class



End Namespace
