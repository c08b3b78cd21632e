' Maps one row of the product-to-category link table, named from the given prefix plus
' "virtuemart_product_categories" with "id" as key. The constructor sets the input and output
' table names that getID and RemoveProductEntries then build their SQL on.
Imports System.Data
Imports RalleBex
Imports RalleBex.Tables

Namespace Virtuemart.V2
Public Class vm_product_categories
    Inherits RalleBex.Tables.vmTable

    Public Property id As Nullable(Of Integer)

    Public Property virtuemart_product_id As Integer

    Public Property virtuemart_category_id As Integer

    Public Property ordering As Integer


    Public Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "virtuemart_product_categories", "id", sTableHeader & "virtuemart_product_categories", Nothing)
        JOOMLA_TABLE_HEADER = sTableHeader
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "product_categories"
        ' Writes go to the same table that reads come from.
        _OUTPUT_TABLE = _INPUT_TABLE

    End Sub


    ''' <summary>
    ''' Returns the id of the first row linking the product to the category, for example product 5
    ''' and category 3 filter on both columns, and returns 0 for no match, an exception or a null
    ''' table, which gets the Integer default.
    ''' </summary>
    Public Overridable Function getID(ByVal iProductID As Integer, ByVal iCategoryID As Integer) As Integer
        Try
            Dim strSQL As String = "SELECT id FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_product_id = " & CStr(iProductID) & " AND virtuemart_category_id = " & CStr(iCategoryID) & ";"
            Dim dtCatList As DataTable = GetDataTable(strSQL)
            If Not IsNothing(dtCatList) Then
                If dtCatList.Rows.Count > 0 Then
                    Return dtCatList.Rows(0)("id")
                Else
                    Return 0
                End If
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function


    Public Overridable Sub RemoveProductEntries(iProductID As Integer)
        ' Deletes every category link of the product at once; the ExecuteSQL result is dropped.
        Dim strSQL As String = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE virtuemart_product_id = " & iProductID & ";"
        ExecuteSQL(strSQL, False)
    End Sub
End Class
End Namespace
