' Maps the prefixed osCommerce tax_class and tax_rates tables onto the generic GETax entity. Each
' class passes its prefixed table name as both input and output table and names its key column.
' Its read method selects every row ordered by that key and copies the columns into GETax objects.
' It returns the list, or Nothing if any row fails to convert.
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites


Namespace OsCommerce
    Public Class os_tax_class
        Inherits MYSQL_Table

        Public Property tax_class_id As String
        Public Property tax_class_title As String
        Public Property tax_class_description As String
        Public Property date_added As Date?
        Public Property last_modified As Date?
        Public Property external_id As String
        Public Property version As String
        Public Sub New(sTableHeader As String)
            ' The prefixed table name serves as both the read and write table, with tax_class_id
            ' as the key used for ordering and for internalIdField.
            MyBase.New(sTableHeader & "tax_class", "tax_class_id", sTableHeader & "tax_class", Nothing)
            OSCOMMERCE_TABLE_HEADER = sTableHeader
        End Sub

        Public Function GetTaxClasses() As List(Of GETax)
            Try
                Dim sSql As String
                ' SafeName wraps both the table and the key column, because the table name
                ' includes a caller-supplied prefix.
                sSql = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
                Dim dt As DataTable = GetDataTable(sSql)
                Dim AllTaxClasses As New List(Of GETax)
                For Each Row In dt.Rows
                    Dim newRow As New GETax
                    newRow.internalIdField = Row(_INDEX_FIELD)
                    newRow.tax_name = Row("tax_class_title")
                    newRow.tax_description = Row("tax_class_description")
                    ' Date.Parse throws on a null or unparseable date_added. That exception is
                    ' caught below, so a single bad row makes the whole call return Nothing.
                    newRow.createdDateField = Date.Parse(Row("date_added").ToString)
                    ' A null last_modified becomes an empty string through ToString, IsDate
                    ' rejects it, and lastModifiedDateField stays unset.
                    If IsDate(Row("last_modified").ToString) Then newRow.lastModifiedDateField = Date.Parse(Row("last_modified").ToString)
                    AllTaxClasses.Add(newRow)
                Next
                Return AllTaxClasses
            Catch ex As Exception

                ' Rows already collected are discarded. Callers must tell Nothing (a failure)
                ' apart from an empty list (an empty table).
                Return Nothing
            End Try
        End Function
    End Class


    Public Class os_tax_rate
        Inherits MYSQL_Table

        Public Property tax_rates_id As Integer?
        Public Property tax_zone_id As Integer?
        Public Property tax_class_id As Integer?
        Public Property tax_rate As Double?
        Public Property tax_description As String
        Public Property last_modified As Date?
        Public Property date_added As Date?
        Public Property external_id As String
        Public Property version As String
        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "tax_rates", "tax_rates_id", sTableHeader & "tax_rates", Nothing)
            OSCOMMERCE_TABLE_HEADER = sTableHeader
        End Sub

        Public Function GetTaxRates() As List(Of GETax)
            Try
                Dim sSql As String
                sSql = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
                Dim dt As DataTable = GetDataTable(sSql)
                Dim AllTaxes As New List(Of GETax)
                For Each Row In dt.Rows
                    Dim newRow As New GETax
                    newRow.internalIdField = Row(_INDEX_FIELD)
                    ' The tax rates table has no separate title column here, so tax_description
                    ' fills both the name and the description.
                    newRow.tax_name = Row("tax_description")
                    newRow.tax_description = Row("tax_description")
                    ' CDbl converts the boxed column value (for example a Decimal) to Double. A value
                    ' that cannot be converted throws and the method returns Nothing.
                    newRow.tax_percentage_rate = CDbl(Row("tax_rate"))
                    newRow.createdDateField = Date.Parse(Row("date_added").ToString)
                    If IsDate(Row("last_modified").ToString) Then newRow.lastModifiedDateField = Date.Parse(Row("last_modified").ToString)
                    AllTaxes.Add(newRow)
                Next
                Return AllTaxes
            Catch ex As Exception

                Return Nothing
            End Try
        End Function

    End Class
End Namespace
