' Holds purchase terms as plain auto-properties with no range checks.
Namespace Tables.CYMELIA_Brivodex
Public Class PurchaseTerms
    Public Property PaymentIsDue As String
    Public Property DiscountDate As Integer
    Public Property BalanceDueDate As Integer
    ''' <summary>
    ''' These Double fields accept any value, negatives included, since nothing here constrains
    ''' them.
    ''' </summary>
    Public Property DiscountForEarlyPayment As Double
    Public Property MonthlyChargeForLatePayment As Double
    Public Property VolumeDiscount As Double
    Public Property Credit As CreditLimit
    Public Property TaxIdNumber As String
    Public Property Memo As String
End Class
End Namespace
