Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace ZenCart
''' <summary>
''' Maps the prefixed tax_class table and turns its rows into GETax entries for tax classes, which
''' carry no percentage rate, unlike the entries built by zc_tax_rate.
''' </summary>
Public Class zc_tax_class
    Inherits MYSQL_Table

#Region "        Field Definitions"
    Public Property tax_class_id As String
    Public Property tax_class_title As String
    Public Property tax_class_description As String
    Public Property date_added As Date?
    Public Property last_modified As Date?
    Public Property external_id As String
    Public Property version As String
#End Region

    Public Sub New(sTableHeader As String)

        MyBase.New($"{sTableHeader}tax_class", "tax_class_id", sTableHeader & "tax_class", Nothing)
        ' Stores the prefix in the module-wide header that other ZenCart table classes read when
        ' they build related tables, so the last constructor to run decides its value.
        modZENCART.ZENCART_TABLE_HEADER = sTableHeader

    End Sub


    Public Function GetTaxClasses() As Generic.List(Of GETax)

        Try
            ' Reads every row, ordered by the key field.
            Dim sSQL As String = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"

            Dim oDT As DataTable = GetDataTable(sSQL)

            Dim oReturn As New Generic.List(Of GETax)
            For Each oDR In oDT.Rows
                Dim newTax As New GETax
                ' The id comes from the column that _INDEX_FIELD names, here tax_class_id, so a
                ' prefix of "zen_" reads zen_tax_class ordered by tax_class_id.
                newTax.internalIdField = oDR(_INDEX_FIELD)
                newTax.tax_name = oDR("tax_class_title")
                newTax.tax_description = oDR("tax_class_description")
                ' date_added must parse, or the whole call returns Nothing. last_modified is
                ' optional and is set only when it reads as a date.
                newTax.createdDateField = Date.Parse(oDR("date_added").ToString)
                If IsDate(oDR("last_modified").ToString) Then newTax.lastModifiedDateField = Date.Parse(oDR("last_modified").ToString)


                oReturn.Add(newTax)
            Next

            Return oReturn

        Catch ex As Exception
            ' A failed query or any row that cannot convert throws away the entries already built.
            Return Nothing
        End Try

    End Function

End Class
End Namespace
