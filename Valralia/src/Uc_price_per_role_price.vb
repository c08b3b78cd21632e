''' <summary>
''' Maps the uc_price_per_role_prices table, keyed on rpid, onto string properties. Rows can be
''' loaded one at a time by id or listed in key order through the inherited table base.
''' </summary>
Public Class uc_price_per_role_price
    Inherits RalleBex.Tables.MYSQL_Table

    Public Property rpid As String
    Public Property vid As String
    Public Property nid As String
    Public Property rid As String
    Public Property price As String

    Public Sub New()
        MyBase.New("uc_price_per_role_prices", "rpid", "uc_price_per_role_prices", Nothing)
    End Sub

    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional UserID As String = "")
        Dim AllUserFields As String() = Nothing

        MyBase.Load(RecordID, AllUserFields)
    End Sub

    Public Function GetRecords() As ADODB.Recordset
        ' The table and key names come from the constructor arguments held by the base.
        Dim _SQL As String = "SELECT * FROM " & _INPUT_TABLE & " ORDER BY " & _INDEX_FIELD & ";"
        Return GetRecordset(_SQL)
    End Function

End Class
