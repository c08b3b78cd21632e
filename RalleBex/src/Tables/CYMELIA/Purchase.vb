Imports RalleBex.Common
Imports RalleBex.Tables.GenericEntites

Namespace Tables.CYMELIA
    ''' <summary>
    ''' Base of the purchases (bills and orders), the mirror of Sale: a purchase header with its
    ''' lines attached.
    ''' </summary>
    Public MustInherit Class Purchase
        Inherits ML_MYOB_Table

        Protected _AddPayment As Boolean = False

        Public Property AddPayment As Boolean
            Get
                Return _AddPayment
            End Get
            Set(value As Boolean)
                _AddPayment = value
            End Set
        End Property

        Sub New(Optional ByVal sInputTable As String = "MYOB.Purchases",
            Optional ByVal sRecordID As String = "PurchaseID",
            Optional ByVal sOutputTable As String = "Myob.Import_Item_Purchases",
            Optional PurchaseLine As Object = Nothing)

            MyBase.New(sInputTable, sRecordID, sOutputTable, PurchaseLine)
        End Sub

        Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD) & " "
            Return DatabaseFunctions.GetMYOBRecordset("SELECT * FROM MYOB.Purchases " & strCriteria & " " & Ordering & ";", 0)
        End Function

        MustOverride Function getPurchases(ByVal oPurchaseParams As GEPurchaseParams) As List(Of GEPurchase)

        ''' <summary>
        ''' The purchases as generic entities; a back end whose getPurchases already gives them
        ''' needs no more.
        ''' </summary>
        Overridable Function getGenericPurchases(ByVal oParams As GEPurchaseParams) As List(Of GEPurchase)
            Return getPurchases(oParams)
        End Function
    End Class

End Namespace
