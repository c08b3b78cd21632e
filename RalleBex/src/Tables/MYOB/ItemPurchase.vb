' Reads purchase rows for the MYOB import: the constructor hands all four arguments, including a
' purchase-line object, to ML_MYOB_Table, and GetRecords queries MYOB.Purchases with optional raw
' criteria.
Imports RalleBex.Common
Namespace Tables.MYOB
Public Class ItemPurchase
    Inherits ML_MYOB_Table

    Public Sub New(ByVal sInputTable As String, ByVal sRecordID As String, ByVal sOutputTable As String, ByVal oPurchaseLine As Object)
        MyBase.New(sInputTable, sRecordID, sOutputTable, oPurchaseLine)
    End Sub
    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        ' A non-empty Ordering is used verbatim, so the caller must include the ORDER BY keyword
        ' itself.
        If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
        Return DatabaseFunctions.GetMYOBRecordset("SELECT * FROM MYOB.Purchases " & strCriteria & " " & Ordering & ";", 0)
    End Function
End Class
End Namespace
