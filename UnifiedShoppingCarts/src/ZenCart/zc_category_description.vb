' Maps the prefixed categories_description table and offers one lookup, run through an ADODB
' recordset, that tells whether a category has a description row.
Imports ADODB
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites


Namespace ZenCart
Public Class zc_category_description
    Inherits MYSQL_Table

    Public Property id As String
    Public Property categories_id As String
    Public Property language_id As String
    Public Property categories_name As String
    Public Property categories_description As String


    Public Sub New(sTableHeader As String)

        MyBase.New($"{sTableHeader}categories_description", "categories_id", sTableHeader & "categories_description", Nothing)
        ZENCART_TABLE_HEADER = sTableHeader

    End Sub

    ''' <summary>
    ''' Selects the index field, which is categories_id here, aliased as id, and returns the first
    ''' row's value: Category_ID 5 yields 5 when a row exists and 0 when the recordset is empty.
    ''' </summary>
    Public Function GetRecordID(Category_ID As Integer) As Integer

        Dim sSQL As String = $"SELECT {SafeName(_INDEX_FIELD)} AS id FROM {SafeName(_INPUT_TABLE)} WHERE categories_id = {Category_ID};"
        Dim oRecordset As Recordset = GetRecordset(sSQL, "")
        If Not oRecordset.EOF Then
            Return CInt(oRecordset.Fields("id").Value)
        Else
            Return 0

        End If

    End Function

End Class
End Namespace
