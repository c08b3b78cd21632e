' Maps spend-money headers to their import table, passing a new ServicePurchaseLine as the line
' object.
Namespace Tables.CYMELIA

    Public Class MoneySpent
        Inherits ML_MYOB_Table

        Sub New()
            MyBase.New("MYOB.MoneySpent", "MoneySpentID", "Myob.Import_Spend_Money", New ServicePurchaseLine)
        End Sub


    End Class

End Namespace
