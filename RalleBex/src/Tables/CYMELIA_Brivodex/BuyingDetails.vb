' Groups purchase settings as plain auto-implemented properties with no validation, so each starts
' at its type default (Nothing, zero or False) until assigned.
Namespace Tables.CYMELIA_Brivodex
Public Class BuyingDetails
    Public Property PurchaseLayout As String
    Public Property PurchaseDelivery As String
    Public Property ExpenseAccount As IncomeAccount
    Public Property ReceiptMemo As String
    Public Property SalesPerson As SalesPerson
    Public Property PurchaseComment As String
    Public Property ShippingMethod As String
    Public Property HourlyBillingRate As Decimal
    Public Property ABN As String
    Public Property ABNBranch As String
    ''' <summary>
    ''' TaxCode and FreightTaxCode are independent references and may differ.
    ''' </summary>
    Public Property TaxCode As TaxCode
    Public Property FreightTaxCode As TaxCode
    Public Property UsesupplierTaxCode As Boolean
End Class
End Namespace
