' Reads inventory adjustment header rows and links them to the adjustment import table through the
' ML_MYOB_Table base. GetRecords builds a SELECT over MYOB.InventoryAdjustments with the caller's
' criteria and ordering, and returns the recordset from DatabaseFunctions.GetMYOBRecordset.
Imports RalleBex.Common

Namespace Tables.CYMELIA
Public Class InventoryAdjustment
    Inherits ML_MYOB_Table

    Sub New(Optional sInputTable As String = "MYOB.InventoryAdjustments",
            Optional sRecordID As String = "InventoryAdjustmentID",
            Optional sOutputTable As String = "MYOB.Import_Inventory_Adjustments",
            Optional oPurchaseLine As Object = Nothing)
        MyBase.New(sInputTable, sRecordID, sOutputTable, oPurchaseLine)
    End Sub

    Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset

        Dim strSQL As String

        ' With no ordering given, rows come back sorted by the index field,
        ' "InventoryAdjustmentID" under the default constructor; an ordering the caller passes
        ' must carry its own ORDER BY keyword.
        If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)

        ' The criteria string is pasted in as is, so it must bring its own WHERE keyword, e.g.
        ' "WHERE InventoryAdjustmentID = 5".
        strSQL = "SELECT * FROM MYOB.InventoryAdjustments " & _
                  strCriteria & _
                  " " & Ordering & ";"

        GetRecords = DatabaseFunctions.GetMYOBRecordset(strSQL, 0)

    End Function


End Class

End Namespace
