Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace ZenCart
''' <summary>
''' Maps the prefixed tax_rates table, so a prefix of "zen_" reads zen_tax_rates, and lists its rows
''' as GETax entries that carry a percentage rate.
''' </summary>
Public Class zc_tax_rate
    Inherits MYSQL_Table

#Region "        Field Definitions"
    Public Property tax_rates_id As Integer?
    Public Property tax_zone_id As Integer?
    Public Property tax_class_id As Integer?
    Public Property tax_rate As Double?
    Public Property tax_description As String
    Public Property last_modified As Date?
    Public Property date_added As Date?
    Public Property external_id As String
    Public Property version As String
#End Region

    Public Sub New(sTableHeader As String)

        MyBase.New($"{sTableHeader}tax_rates", "tax_rates_id", sTableHeader & "tax_rates", Nothing)
        ' Stores the prefix for other ZenCart table classes that read ZENCART_TABLE_HEADER when
        ' they build related tables.
        ZENCART_TABLE_HEADER = sTableHeader

    End Sub

    Public Function GetTaxRates() As Generic.List(Of GETax)

        Try
            ' Reads every rate row, ordered by tax_rates_id.
            Dim sSQL As String = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"

            Dim oDT As DataTable = GetDataTable(sSQL)

            Dim oReturn As New Generic.List(Of GETax)
            For Each oDR In oDT.Rows
                Dim newTax As New GETax
                ' Each entry keeps tax_rates_id as its internal id, but tax_zone_id and
                ' tax_class_id are not copied, so an entry does not record which class or zone its
                ' rate belongs to.
                newTax.internalIdField = oDR(_INDEX_FIELD)
                ' The rate row's tax_description fills both the name and the description.
                newTax.tax_name = oDR("tax_description")
                newTax.tax_description = oDR("tax_description")
                ' The tax_rate column is copied as read, so 7.5 stays 7.5 and is not scaled to a
                ' fraction.
                newTax.tax_percentage_rate = oDR("tax_rate")
                newTax.createdDateField = Date.Parse(oDR("date_added").ToString)
                ' Left unset when last_modified holds no date, as for a rate never edited.
                If IsDate(oDR("last_modified").ToString) Then newTax.lastModifiedDateField = Date.Parse(oDR("last_modified").ToString)
                oReturn.Add(newTax)
            Next

            Return oReturn

        Catch ex As Exception
            ' A failed query or a row that cannot convert, such as one with an unparsable
            ' date_added, returns Nothing rather than the rows read so far.
            Return Nothing
        End Try

    End Function

End Class
End Namespace
