Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.CYMELIA


Namespace Tables.CYMELIA_19



    Public Class ItemPurchaseLine
        Inherits CYMELIA.ItemPurchaseLine

        ''' <summary>
        ''' Reads and writes the inherited _RecordID field, so setting CardRecordId changes the same
        ''' value the base class uses as this line's record ID.
        ''' </summary>
        Public Property CardRecordId As String
            Get
                Return _RecordID
            End Get
            Set(value As String)
                _RecordID = value
            End Set
        End Property

        ''' <summary>
        ''' The default input table, record ID column and output table are passed unchanged to the
        ''' base constructor, so callers can point the same line logic at other tables.
        ''' </summary>
        Public Sub New(Optional ByVal sInputTable As String = "MYOB.ItemPurchaseLines", Optional ByVal sRecordID As String = "ItemPurchaseLineID", Optional sOutputTable As String = "MYOB.Import_Item_Purchases")
            MyBase.New(sInputTable, sRecordID, sOutputTable)

        End Sub

        ''' <summary>
        ''' Builds a fresh ItemPurchase on each call, and that constructor in turn creates a new
        ''' ItemPurchaseLine, so no parent is shared between calls.
        ''' </summary>
        Public Overrides Function getParent() As ML_MYOB_Table
            Return New ItemPurchase
        End Function

    End Class


    Public Class ItemPurchase
        Inherits CYMELIA.ItemPurchase

        Public Sub New()
            ' Sets PurchaseNumber as the key column and hands the base a new ItemPurchaseLine to
            ' use for its lines.
            MyBase.New("MYOB.ItemPurchaseLines", "PurchaseNumber", "Myob.Import_Item_Purchases", New ItemPurchaseLine)
        End Sub

        ''' <summary>
        ''' Reads headers from MYOB.Purchases rather than the line table given to the constructor.
        ''' strCriteria is pasted in as written, so a non-empty value must carry its own WHERE. An
        ''' empty Ordering falls back to ordering by the index field.
        ''' </summary>
        Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            GetRecords = Common.DatabaseFunctions.GetMYOBRecordset("SELECT * FROM MYOB.Purchases " & strCriteria & " " & Ordering & ";", 0)
        End Function

        Public Overrides Function getQuery(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As String
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            ' _TRANSLATION_FIELDS goes straight after "SELECT *", so it must be empty or begin
            ' with a comma to give valid SQL.
            Return "SELECT * " & _TRANSLATION_FIELDS & " FROM MYOB.Purchases  " & strCriteria & " " & Ordering & ";"
        End Function

        ''' <summary>
        ''' Returns Nothing when the recordset is Nothing or any step throws. With no rows it
        ''' returns an empty list. Rows whose LoadRecordset returns False are skipped without
        ''' stopping the loop.
        ''' </summary>
        Public Overrides Function getPurchases(oPurchaseParams As GEPurchaseParams) As List(Of GEPurchase)
            Try
                Dim rst As ADODB.Recordset = GetRecords(oPurchaseParams.getSQLCriteria, oPurchaseParams.Ordering)
                If IsNothing(rst) Then Return Nothing
                Dim PurchaseList = New List(Of GEPurchase)
                Do While Not rst.EOF
                    Dim g As New GEPurchase
                    If g.LoadRecordset(rst) Then
                        PurchaseList.Add(g)
                    End If
                    rst.MoveNext()
                Loop
                Return PurchaseList
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class

End Namespace
