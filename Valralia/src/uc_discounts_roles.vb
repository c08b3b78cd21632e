''' <summary>
''' Maps the uc_discounts_roles link table, keyed on discount_role_id, onto string properties for
''' loading one row by id or listing all rows.
''' </summary>
Public Class uc_discounts_roles
    Inherits RalleBex.Tables.MYSQL_Table

    Public Property discount_role_id As String
    Public Property discount_id As String
    Public Property role_id As String

    Public Sub New()
        MyBase.New("uc_discounts_roles", "discount_role_id", "uc_discounts_roles", Nothing)
    End Sub

    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional UserID As String = "")
        Dim AllUserFields As String() = Nothing

        MyBase.Load(RecordID, AllUserFields)
    End Sub

    Public Function GetRecords() As ADODB.Recordset
        ' Rows are ordered by the key field given to the base constructor.
        Dim _SQL As String = "SELECT * FROM " & _INPUT_TABLE & " ORDER BY " & _INDEX_FIELD & ";"
        Return GetRecordset(_SQL)
    End Function
End Class
