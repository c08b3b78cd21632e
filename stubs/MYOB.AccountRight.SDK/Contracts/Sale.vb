' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' Sales documents, customer payments and credit settlements.
Imports MYOB.AccountRight.SDK.Contracts.Version2.Contact
Imports MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory

Namespace Contracts.Version2.Sale

    Public Enum DocumentAction
        [Nothing]
        Print
        Email
        PrintAndEmail
    End Enum

    ''' <summary>
    ''' Only NoDefault, Item and Service exist in this stub. The SDK also names the Professional,
    ''' TimeBilling and Miscellaneous layouts.
    ''' </summary>
    Public Enum InvoiceLayoutType
        NoDefault
        Item
        Service
    End Enum

    Public Enum OrderLayoutType
        Item
        Service
    End Enum

    Public Enum QuoteLayoutType
        Item
        Service
    End Enum

    ''' <summary>
    ''' Transaction is the only value here. The SDK also has Header and Subtotal line types.
    ''' </summary>
    Public Enum InvoiceLineType
        Transaction
    End Enum

    Public Enum CustomerPaymentLineType
        Invoice
        Order
    End Enum

    ''' <summary>
    ''' UndepositedFunds is the only value in this stub. The SDK also has Account, for receipts paid
    ''' straight into the account given in CustomerPayment.Account.
    ''' </summary>
    Public Enum DepositTo
        UndepositedFunds
    End Enum

    ''' <summary>
    ''' The SDK's terms also hold a monthly charge for late payment, which has no property here.
    ''' </summary>
    Public Class InvoiceTerms
        Public Property PaymentIsDue As TermsPaymentType?
        Public Property DiscountDate As Integer?
        Public Property BalanceDueDate As Integer?
        Public Property DiscountForEarlyPayment As Decimal?
        Public Property DueDate As DateTime?
    End Class

    ''' <summary>
    ''' The SDK's sale link also carries a URI, which is absent here.
    ''' </summary>
    Public Class SaleLink
        Public Property UID As Guid
        Public Property Number As String
    End Class

    ''' <summary>
    ''' Only UID is kept. The SDK's order link also has Number and URI.
    ''' </summary>
    Public Class SaleOrderLink
        Public Property UID As Guid
    End Class

    Public Class ItemInvoice
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Customer As CardLink
        Public Property CustomerPurchaseOrderNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
        Public Property Subtotal As Decimal
        Public Property TotalAmount As Decimal
        Public Property Terms As InvoiceTerms
        Public Property IsTaxInclusive As Boolean
        Public Property FreightTaxCode As TaxCodeLink
        Public Property TotalTax As Decimal
        Public Property Category As CategoryLink
        Public Property Salesperson As EmployeeLink
        Public Property Comment As String
        Public Property JournalMemo As String
        Public Property ReferralSource As String
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
        Public Property InvoiceType As InvoiceLayoutType?
        Public Property InvoiceDeliveryStatus As DocumentAction?
        Public Property Order As SaleOrderLink
        Public Property Lines As IEnumerable(Of ItemInvoiceLine)
    End Class

    Public Class ItemOrder
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Customer As CardLink
        Public Property CustomerPurchaseOrderNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
        Public Property Subtotal As Decimal
        Public Property TotalAmount As Decimal
        Public Property Terms As InvoiceTerms
        Public Property IsTaxInclusive As Boolean
        Public Property FreightTaxCode As TaxCodeLink
        Public Property TotalTax As Decimal
        Public Property Category As CategoryLink
        Public Property Salesperson As EmployeeLink
        Public Property Comment As String
        Public Property JournalMemo As String
        Public Property ReferralSource As String
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
        Public Property OrderType As OrderLayoutType?
        Public Property DeliveryStatus As DocumentAction?
        Public Property Lines As IEnumerable(Of ItemOrderLine)
    End Class

    Public Class ItemQuote
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Customer As CardLink
        Public Property CustomerPurchaseOrderNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
        Public Property Subtotal As Decimal
        Public Property TotalAmount As Decimal
        Public Property Terms As InvoiceTerms
        Public Property IsTaxInclusive As Boolean
        Public Property FreightTaxCode As TaxCodeLink
        Public Property TotalTax As Decimal
        Public Property Category As CategoryLink
        Public Property Salesperson As EmployeeLink
        Public Property Comment As String
        Public Property JournalMemo As String
        Public Property ReferralSource As String
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
        Public Property QuoteType As QuoteLayoutType?
        Public Property DeliveryStatus As DocumentAction?
        Public Property Lines As IEnumerable(Of ItemQuoteLine)
    End Class

    Public Class ItemInvoiceLine
        Public Property RowID As Integer?
        Public Property Type As InvoiceLineType?
        Public Property Description As String
        Public Property ShipQuantity As Decimal
        Public Property UnitPrice As Decimal
        Public Property DiscountPercent As Decimal
        Public Property Total As Decimal
        Public Property Item As ItemLink
        Public Property Job As JobLink
        Public Property Location As LocationLink
        Public Property TaxCode As TaxCodeLink
        Public Property RowVersion As String
    End Class

    Public Class ItemOrderLine
        Public Property RowID As Integer?
        Public Property Type As InvoiceLineType?
        Public Property Description As String
        Public Property ShipQuantity As Decimal
        Public Property UnitPrice As Decimal
        Public Property DiscountPercent As Decimal
        Public Property Total As Decimal
        Public Property Item As ItemLink
        Public Property Job As JobLink
        Public Property Location As LocationLink
        Public Property TaxCode As TaxCodeLink
        Public Property RowVersion As String
    End Class

    Public Class ItemQuoteLine
        Public Property RowID As Integer?
        Public Property Type As InvoiceLineType?
        Public Property Description As String
        Public Property ShipQuantity As Decimal
        Public Property UnitPrice As Decimal
        Public Property DiscountPercent As Decimal
        Public Property Total As Decimal
        Public Property Item As ItemLink
        Public Property Job As JobLink
        Public Property Location As LocationLink
        Public Property TaxCode As TaxCodeLink
        Public Property RowVersion As String
    End Class

    ''' <summary>
    ''' ServiceInvoice has no Lines in this stub, so its line items can be neither read nor sent.
    ''' The SDK's service invoice carries them, and so do the SDK's service order and service quote,
    ''' which also lack Lines below.
    ''' </summary>
    Public Class ServiceInvoice
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Customer As CardLink
        Public Property CustomerPurchaseOrderNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
        Public Property Subtotal As Decimal
        Public Property TotalAmount As Decimal
        Public Property Terms As InvoiceTerms
        Public Property IsTaxInclusive As Boolean
        Public Property FreightTaxCode As TaxCodeLink
        Public Property TotalTax As Decimal
        Public Property Category As CategoryLink
        Public Property Salesperson As EmployeeLink
        Public Property Comment As String
        Public Property JournalMemo As String
        Public Property ReferralSource As String
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
        Public Property InvoiceDeliveryStatus As DocumentAction?
        Public Property InvoiceType As InvoiceLayoutType?
    End Class

    Public Class ServiceOrder
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Customer As CardLink
        Public Property CustomerPurchaseOrderNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
        Public Property Subtotal As Decimal
        Public Property TotalAmount As Decimal
        Public Property Terms As InvoiceTerms
        Public Property IsTaxInclusive As Boolean
        Public Property FreightTaxCode As TaxCodeLink
        Public Property TotalTax As Decimal
        Public Property Category As CategoryLink
        Public Property Salesperson As EmployeeLink
        Public Property Comment As String
        Public Property JournalMemo As String
        Public Property ReferralSource As String
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
        Public Property DeliveryStatus As DocumentAction?
        Public Property OrderType As OrderLayoutType?
    End Class

    Public Class ServiceQuote
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Customer As CardLink
        Public Property CustomerPurchaseOrderNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
        Public Property Subtotal As Decimal
        Public Property TotalAmount As Decimal
        Public Property Terms As InvoiceTerms
        Public Property IsTaxInclusive As Boolean
        Public Property FreightTaxCode As TaxCodeLink
        Public Property TotalTax As Decimal
        Public Property Category As CategoryLink
        Public Property Salesperson As EmployeeLink
        Public Property Comment As String
        Public Property JournalMemo As String
        Public Property ReferralSource As String
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
        Public Property DeliveryStatus As DocumentAction?
        Public Property QuoteType As QuoteLayoutType?
    End Class

    ''' <summary>
    ''' The miscellaneous, professional and time billing invoices here likewise have no Lines,
    ''' unlike their SDK counterparts.
    ''' </summary>
    Public Class MiscellaneousInvoice
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Customer As CardLink
        Public Property CustomerPurchaseOrderNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
        Public Property Subtotal As Decimal
        Public Property TotalAmount As Decimal
        Public Property Terms As InvoiceTerms
        Public Property IsTaxInclusive As Boolean
        Public Property FreightTaxCode As TaxCodeLink
        Public Property TotalTax As Decimal
        Public Property Category As CategoryLink
        Public Property Salesperson As EmployeeLink
        Public Property Comment As String
        Public Property JournalMemo As String
        Public Property ReferralSource As String
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
        Public Property InvoiceDeliveryStatus As DocumentAction?
    End Class

    Public Class ProfessionalInvoice
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Customer As CardLink
        Public Property CustomerPurchaseOrderNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
        Public Property Subtotal As Decimal
        Public Property TotalAmount As Decimal
        Public Property Terms As InvoiceTerms
        Public Property IsTaxInclusive As Boolean
        Public Property FreightTaxCode As TaxCodeLink
        Public Property TotalTax As Decimal
        Public Property Category As CategoryLink
        Public Property Salesperson As EmployeeLink
        Public Property Comment As String
        Public Property JournalMemo As String
        Public Property ReferralSource As String
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
        Public Property InvoiceDeliveryStatus As DocumentAction?
    End Class

    Public Class TimeBillingInvoice
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Customer As CardLink
        Public Property CustomerPurchaseOrderNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
        Public Property Subtotal As Decimal
        Public Property TotalAmount As Decimal
        Public Property Terms As InvoiceTerms
        Public Property IsTaxInclusive As Boolean
        Public Property FreightTaxCode As TaxCodeLink
        Public Property TotalTax As Decimal
        Public Property Category As CategoryLink
        Public Property Salesperson As EmployeeLink
        Public Property Comment As String
        Public Property JournalMemo As String
        Public Property ReferralSource As String
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
        Public Property InvoiceDeliveryStatus As DocumentAction?
    End Class

    Public Class CustomerPayment
        Public Property UID As Guid
        Public Property ReceiptNumber As String
        Public Property [Date] As DateTime
        Public Property Customer As CardLink
        Public Property Account As AccountLink
        Public Property DepositTo As DepositTo?
        Public Property PaymentMethod As String
        Public Property AmountReceived As Decimal
        Public Property AmountReceivedForeign As Decimal?
        Public Property ForeignCurrency As Currency
        Public Property Memo As String
        Public Property Invoices As IEnumerable(Of CustomerPaymentLine)
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
    End Class

    Public Class CustomerPaymentLine
        Public Property UID As Guid
        Public Property Number As String
        Public Property Type As CustomerPaymentLineType?
        Public Property AmountApplied As Decimal
    End Class

    Public Class CreditSettlement
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Customer As CardLink
        Public Property CreditAmount As Decimal
        Public Property ForeignCurrency As Currency
        Public Property Memo As String
        Public Property Lines As IEnumerable(Of CreditSettlementLine)
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
    End Class

    Public Class CreditSettlementLine
        Public Property Sale As SaleLink
        Public Property AmountApplied As Decimal
    End Class

End Namespace
