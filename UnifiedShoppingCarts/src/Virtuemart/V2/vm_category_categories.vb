' Maps the category-to-category link table, whose name is the given table header followed by
' virtuemart_category_categories. CheckID reports whether any row names a category as its child.
' If the query throws or returns no table, the result is False, so False does not prove that no
' link exists.
Imports RalleBex.Tables

Namespace Virtuemart.V2
    Public Class vm_category_categories
        Inherits vmTable

        Public Property id As Integer?
        Public Property category_parent_id As Integer?
        Public Property category_child_id As Integer?
        Public Property ordering As Integer?

        Public Sub New(sTableHeader As String)
            ' The prefixed name is passed twice, as input table and output table, with "id" as the
            ' index field.
            MyBase.New(sTableHeader & "virtuemart_category_categories", "id", sTableHeader & "virtuemart_category_categories", Nothing)
            JOOMLA_TABLE_HEADER = sTableHeader
        End Sub

        ''' <summary>
        ''' Does record exist that creates a link to a child category
        ''' </summary>
        ''' <param name="child_id"></param>
        ''' <returns></returns>
        Public Overridable Shadows Function CheckID(child_id As Integer) As Boolean
            Try
                Dim sSql As String

                ' child_id is an Integer, so it goes into the SQL as plain digits. For example, 12
                ' gives "WHERE category_child_id = 12;".
                sSql = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " WHERE category_child_id = " & child_id & ";"

                Dim oDataTable As DataTable = GetDataTable(sSql)

                If Not IsNothing(oDataTable) Then
                    Return oDataTable.Rows.Count > 0
                Else
                    Return False
                End If

            Catch ex As Exception
                Return False
            End Try

        End Function

    End Class

End Namespace
