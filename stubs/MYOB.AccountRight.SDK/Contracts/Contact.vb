' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' Cards: customers, suppliers, employees and the links to them.
Imports MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger
Imports MYOB.AccountRight.SDK.Contracts.Version2.Sale

Namespace Contracts.Version2.Contact

    Public Class Address
        Public Property Location As Integer?
        Public Property Street As String
        Public Property City As String
        Public Property State As String
        Public Property PostCode As String
        Public Property Country As String
        Public Property Phone1 As String
        Public Property Phone2 As String
        Public Property Phone3 As String
        Public Property Fax As String
        Public Property Email As String
        Public Property Website As String
        Public Property ContactName As String
        Public Property Salutation As String
    End Class

    ''' <summary>A reference to any card.</summary>
    Public Class CardLink
        ''' <summary>
        ''' The card link keeps only UID, Name and DisplayID here. The SDK's CardLink also carries
        ''' the card's URI, which this stub has no property for.
        ''' </summary>
        Public Property UID As Guid
        Public Property Name As String
        Public Property DisplayID As String
    End Class

    Public Class CustomerLink
        Inherits CardLink
    End Class

    Public Class SupplierLink
        Inherits CardLink
    End Class

    Public Class EmployeeLink
        Inherits CardLink
    End Class

    ''' <summary>
    ''' NoDefault is the only value in this stub. The SDK's purchase layout enum also names the
    ''' Item, Service, Professional and Miscellaneous layouts.
    ''' </summary>
    Public Enum PurchaseLayoutType
        NoDefault
    End Enum

    Public Class CustomerSellingDetails
        Public Property SaleLayout As InvoiceLayoutType?
        Public Property InvoiceDelivery As DocumentAction?
        Public Property ItemPriceLevel As String
        Public Property SalesPerson As EmployeeLink
        Public Property ShippingMethod As String
        Public Property TaxIdNumber As String
        Public Property HourlyBillingRate As Decimal?
        Public Property TaxCode As TaxCodeLink
        Public Property FreightTaxCode As TaxCodeLink
        Public Property Terms As CustomerTerms
        Public Property Credit As CustomerCredit
    End Class

    Public Class SupplierBuyingDetails
        Public Property PurchaseLayout As PurchaseLayoutType?
        Public Property PurchaseOrderDelivery As DocumentAction?
        Public Property ShippingMethod As String
        Public Property SupplierBillingRate As Decimal?
        Public Property TaxCode As TaxCodeLink
        Public Property FreightTaxCode As TaxCodeLink
        Public Property Terms As CustomerTerms
    End Class

    Public Class Customer
        Public Property UID As Guid
        Public Property DisplayID As String
        Public Property CompanyName As String
        Public Property FirstName As String
        Public Property LastName As String
        Public Property IsIndividual As Boolean
        Public Property IsActive As Boolean
        Public Property Addresses As IEnumerable(Of Address)
        Public Property Notes As String
        Public Property Identifiers As IEnumerable(Of Identifier)
        Public Property CustomList1 As Identifier
        Public Property CustomList2 As Identifier
        Public Property CustomList3 As Identifier
        Public Property CustomField1 As Identifier
        Public Property CustomField2 As Identifier
        Public Property CustomField3 As Identifier
        Public Property CurrentBalance As Decimal?
        Public Property SellingDetails As CustomerSellingDetails
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
    End Class

    ''' <summary>
    ''' Unlike the SDK's supplier card, this stub has no IsActive and no CurrentBalance.
    ''' </summary>
    Public Class Supplier
        Public Property UID As Guid
        Public Property DisplayID As String
        Public Property CompanyName As String
        Public Property FirstName As String
        Public Property LastName As String
        Public Property IsIndividual As Boolean
        Public Property Addresses As IEnumerable(Of Address)
        Public Property Notes As String
        Public Property Identifiers As IEnumerable(Of Identifier)
        Public Property CustomList1 As Identifier
        Public Property CustomList2 As Identifier
        Public Property CustomList3 As Identifier
        Public Property CustomField1 As Identifier
        Public Property CustomField2 As Identifier
        Public Property CustomField3 As Identifier
        Public Property BuyingDetails As SupplierBuyingDetails
        Public Property RowVersion As String
    End Class

    ''' <summary>
    ''' There is no IsActive here, though the SDK's employee card has one.
    ''' </summary>
    Public Class Employee
        Public Property UID As Guid
        Public Property DisplayID As String
        Public Property CompanyName As String
        Public Property FirstName As String
        Public Property LastName As String
        Public Property IsIndividual As Boolean
        Public Property Addresses As IEnumerable(Of Address)
        Public Property Notes As String
        Public Property Identifiers As IEnumerable(Of Identifier)
        Public Property CustomList1 As Identifier
        Public Property CustomList2 As Identifier
        Public Property CustomList3 As Identifier
        Public Property CustomField1 As Identifier
        Public Property CustomField2 As Identifier
        Public Property CustomField3 As Identifier
        Public Property RowVersion As String
    End Class

End Namespace
