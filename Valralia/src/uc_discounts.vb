' Maps the uc_discounts table and keeps its two link tables, uc_discounts_roles and
' uc_discounts_products, in step with it. Emptying clears both link tables before the discounts
' themselves. CorrectItemIDs turns the per-discount values in required_product and has_role_filter
' into link rows, then resets those columns. IsValid only reports whether the table exists.
Imports RalleBex.Common
Imports RalleBex.Tables

Public Class uc_discounts
    Inherits RalleBex.Tables.MYSQL_Table

    Public Property discount_id As String
    Public Property name As String
    Public Property short_description As String
    Public Property description As String
    Public Property qualifying_type As String
    Public Property qualifying_amount As String
    Public Property has_qualifying_amount_max As String
    Public Property qualifying_amount_max As String
    Public Property discount_type As String
    Public Property discount_amount As String
    Public Property requires_code As String
    Public Property filter_type As String
    Public Property has_role_filter As String
    Public Property requires_single_product_to_qualify As String
    Public Property required_product As String
    Public Property max_times_applied As String
    Public Property can_be_combined_with_other_discounts As String
    Public Property max_uses As String
    Public Property max_uses_per_user As String
    Public Property max_uses_per_code As String
    Public Property has_expiration As String
    Public Property expiration As String
    Public Property is_published As String
    Public Property weight As String
    Public Property insert_timestamp As String

    Public Sub New()
        MyBase.New("uc_discounts", "discount_id", "uc_discounts", Nothing)
    End Sub

    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional UserID As String = "")
        Dim AllUserFields As String() = Nothing

        MyBase.Load(RecordID, AllUserFields)
    End Sub

    Public Function GetRecords() As ADODB.Recordset
        Dim _SQL As String = "SELECT * FROM " & _INPUT_TABLE & " ORDER BY " & _INDEX_FIELD & ";"
        Return GetRecordset(_SQL)
    End Function

    Public Overrides Sub EmptyTable()
        ' The link tables are truncated before the base empties uc_discounts, so no link rows
        ' outlive their discounts.
        Dim _SQL As String = "TRUNCATE TABLE uc_discounts_roles;"
        ExecuteSQL(_SQL)
        _SQL = "TRUNCATE TABLE uc_discounts_products;"
        ExecuteSQL(_SQL)
        MyBase.EmptyTable()
    End Sub

    ''' <summary>
    ''' required_product holds an item id here, which is matched against uc_products.item_id to find
    ''' the product nid. The product links must be built before required_product is set to 'none',
    ''' and the role links before has_role_filter is reduced to 1, because each update overwrites
    ''' its source value. The LEFT JOIN keeps discounts with no matching product, giving them a NULL
    ''' product_id.
    ''' </summary>
    Public Sub CorrectItemIDs()
        Dim _SQL As String = "TRUNCATE TABLE uc_discounts_products;"
        ExecuteSQL(_SQL)
        _SQL = "INSERT INTO uc_discounts_products (discount_id, product_id) SELECT discount_id, nid FROM uc_discounts AS d LEFT JOIN uc_products AS p on d.required_product = p.item_id;"
        ExecuteSQL(_SQL)
        _SQL = "UPDATE uc_discounts SET required_product = 'none';"
        ExecuteSQL(_SQL)

        _SQL = "TRUNCATE TABLE uc_discounts_roles;"
        ExecuteSQL(_SQL)
        ' has_role_filter holds a role id here: a value of 4 yields the link row (discount_id, 4)
        ' and is then set to 1 below.
        _SQL = "INSERT INTO uc_discounts_roles (discount_id, role_id) SELECT discount_id, has_role_filter FROM uc_discounts WHERE has_role_filter > 0;"
        ExecuteSQL(_SQL)
        _SQL = "UPDATE uc_discounts SET has_role_filter = 1 WHERE has_role_filter > 1;"
        ExecuteSQL(_SQL)
    End Sub


    Public Function IsValid() As Boolean
        Try
            ' Returns True when the table exists; any query error counts as False.
            If GetDataTable("SHOW TABLES LIKE 'uc_discounts';").Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
