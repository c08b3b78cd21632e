' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' Purchase documents and supplier payments.
Imports MYOB.AccountRight.SDK.Contracts.Version2.Contact
Imports MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports MYOB.AccountRight.SDK.Contracts.Version2.Sale

Namespace Contracts.Version2.Purchase

    ''' <summary>
    ''' Account is the only value in this stub. The SDK also has ElectronicPayments.
    ''' </summary>
    Public Enum PayFrom
        Account
    End Enum

    Public Enum SupplierPaymentLineType
        Bill
        Order
    End Enum

    Public Class PurchaseLink
        Public Property UID As Guid
        Public Property Number As String
    End Class

    ''' <summary>
    ''' Only UID is kept. The SDK's order link also has the order Number and its URI.
    ''' </summary>
    Public Class PurchaseOrderLink
        Public Property UID As Guid
    End Class

    Public Class ItemBill
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Supplier As CardLink
        Public Property SupplierInvoiceNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
        Public Property Terms As InvoiceTerms
        Public Property IsTaxInclusive As Boolean
        Public Property FreightTaxCode As TaxCodeLink
        Public Property TotalTax As Decimal
        Public Property TotalAmount As Decimal
        Public Property Category As CategoryLink
        Public Property Comment As String
        Public Property RowVersion As String
        Public Property BillDeliveryStatus As DocumentAction?
        Public Property Order As PurchaseOrderLink
        Public Property Lines As IEnumerable(Of ItemBillLine)
    End Class

    Public Class ItemPurchaseOrder
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Supplier As CardLink
        Public Property SupplierInvoiceNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
        Public Property Terms As InvoiceTerms
        Public Property IsTaxInclusive As Boolean
        Public Property FreightTaxCode As TaxCodeLink
        Public Property TotalTax As Decimal
        Public Property TotalAmount As Decimal
        Public Property Category As CategoryLink
        Public Property Comment As String
        Public Property RowVersion As String
        Public Property OrderDeliveryStatus As DocumentAction?
        Public Property Lines As IEnumerable(Of ItemPurchaseOrderLine)
    End Class

    Public Class ItemBillLine
        Public Property RowID As Integer?
        Public Property Description As String
        Public Property BillQuantity As Decimal
        Public Property UnitPrice As Decimal
        Public Property DiscountPercent As Decimal
        Public Property Total As Decimal
        Public Property Item As ItemLink
        Public Property Job As JobLink
        Public Property TaxCode As TaxCodeLink
        Public Property RowVersion As String
    End Class

    Public Class ItemPurchaseOrderLine
        Public Property RowID As Integer?
        Public Property Description As String
        Public Property BillQuantity As Decimal
        Public Property UnitPrice As Decimal
        Public Property DiscountPercent As Decimal
        Public Property Total As Decimal
        Public Property Item As ItemLink
        Public Property Job As JobLink
        Public Property TaxCode As TaxCodeLink
        Public Property RowVersion As String
    End Class

    ''' <summary>
    ''' Unlike the SDK's service bill, this one has no Terms, tax-inclusive flag, totals or
    ''' RowVersion.
    ''' </summary>
    Public Class ServiceBill
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Supplier As CardLink
        Public Property SupplierInvoiceNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
        Public Property Lines As IEnumerable(Of ServiceBillLine)
    End Class

    Public Class ServiceBillLine
        Public Property Description As String
        Public Property Total As Decimal
        Public Property Account As AccountLink
        Public Property Job As JobLink
        Public Property TaxCode As TaxCodeLink
    End Class

    ''' <summary>
    ''' ServicePurchaseOrder, MiscellaneousBill and ProfessionalBill here stop at the header, with
    ''' no Lines, terms or totals. The SDK's versions of these purchase documents carry all three.
    ''' </summary>
    Public Class ServicePurchaseOrder
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Supplier As CardLink
        Public Property SupplierInvoiceNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
    End Class

    Public Class MiscellaneousBill
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Supplier As CardLink
        Public Property SupplierInvoiceNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
    End Class

    Public Class ProfessionalBill
        Public Property UID As Guid
        Public Property Number As String
        Public Property [Date] As DateTime
        Public Property Supplier As CardLink
        Public Property SupplierInvoiceNumber As String
        Public Property ShipToAddress As String
        Public Property ShippingMethod As String
        Public Property Freight As Decimal
    End Class

    Public Class SupplierPayment
        Public Property UID As Guid
        Public Property [Date] As DateTime
        Public Property Supplier As CardLink
        Public Property PayFrom As PayFrom?
        Public Property Account As AccountLink
        Public Property AmountPaid As Decimal
        Public Property Lines As IEnumerable(Of SupplierPaymentLine)
    End Class

    Public Class SupplierPaymentLine
        Public Property Type As SupplierPaymentLineType?
        Public Property Purchase As PurchaseLink
        Public Property AmountApplied As Decimal
    End Class

End Namespace
