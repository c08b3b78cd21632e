' Maps supplier payment headers, keyed by TransactionID, to the pay-bills import table, with
' PayBillLine lines.
Namespace Tables.CYMELIA

Public Class PayBill
    Inherits ML_MYOB_Table

    Sub New()
        MyBase.New("MYOB.MoneySupplierPayments", "TransactionID", "Myob.Import_Pay_Bills", New PayBillLine)
    End Sub

End Class

End Namespace
