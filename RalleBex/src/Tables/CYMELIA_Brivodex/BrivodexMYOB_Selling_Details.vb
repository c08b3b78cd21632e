' Plain data holders for a customer's selling, sale-terms and payment details, with no logic of
' their own. SellingDetails nests an IncomeAccount, a SalesPerson and two TaxCode values, and
' SaleTerms nests a CreditLimit, so a caller fills or reads the whole tree through object
' references. Object-typed properties stay Nothing until they are assigned.
Namespace Tables.CYMELIA_Brivodex

#Region "SELLING DETAILS"
Public Class SellingDetails
    Public Property SaleLayout As String
    Public Property InvoiceDelivery As String
    Public Property ItemPriceLevel As String
    Public Property IncomeAccount As IncomeAccount
    Public Property ReceiptMemo As String
    Public Property SalesPerson As SalesPerson
    Public Property SaleComment As String
    Public Property ShippingMethod As String
    ''' <summary>
    ''' HourlyBillingRate and the other numeric fields in these classes default to zero, and the
    ''' Boolean fields default to False, when never set. A zero or False read back therefore cannot
    ''' be told apart from an unset value.
    ''' </summary>
    Public Property HourlyBillingRate As Decimal
    Public Property ABN As String
    Public Property ABNBranch As String
    Public Property TaxCode As TaxCode
    Public Property FreightTaxCode As TaxCode
    Public Property UseCustomerTaxCode As Boolean
End Class
#End Region

#Region "NAMESPACES"
Public Class IncomeAccount
    Public Property UIDGuid As String
    Public Property Name As String
    Public Property DisplayID As String
    Public Property URI As String

End Class
Public Class SalesPerson

    Public Property UIDGuid As String
    Public Property Name As String
    Public Property URI As String
End Class

#End Region

#Region "SALETERMS NAMESPACE"
Public Class SaleTerms
    Public Property PaymentIsDue As String
    ''' <summary>
    ''' DiscountDate and BalanceDueDate are integers while PaymentIsDue is a string, so callers
    ''' convert between them themselves.
    ''' </summary>
    Public Property DiscountDate As Integer
    Public Property BalanceDueDate As Integer
    ''' <summary>
    ''' The discount and charge rates are Double, whereas the CreditLimit amounts are Decimal.
    ''' </summary>
    Public Property DiscountForEarlyPayment As Double
    Public Property MonthlyChargeForLatePayment As Double
    Public Property VolumeDiscount As Double
    Public Property Credit As CreditLimit
    Public Property TaxIdNumber As String
    Public Property Memo As String
End Class
Public Class TaxCode
    Public Property UID As Integer
    Public Property Code As String
    Public Property URI As String
End Class
Public Class CreditLimit
    Public Property Limit As Decimal
    Public Property Available As Decimal
    Public Property PastDue As Decimal
    Public Property OnHold As Boolean

End Class
''' <summary>
''' Declaration for the payment details namespace.
''' </summary>
Public Class PaymentDetails
    Public Property Method As String
    Public Property CardNumber As String
    Public Property NameOnCard As String
    Public Property BSBNumber As String
    Public Property BankAccountNumber As String
    Public Property BankAccountName As String
    Public Property Notes As String
End Class

#End Region
End Namespace
