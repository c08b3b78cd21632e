' Holds one service purchase line as properties and pairs it with a ServicePurchase parent. Both
' classes read MYOB.ServicePurchaseLines keyed on ServicePurchaseLineID and name
' Myob.Import_Service_Purchases as output. The parent is built with a fresh line object, and a
' line's getParent builds a fresh parent. GetWriteFields returns a fixed list of property names
' for the base class, while most money properties strip dollar signs on the way in and out so the
' stored text holds bare numbers.
Imports RalleBex.Common
Imports RalleBex.Tables.CYMELIA


Namespace Tables.CYMELIA
Public Class ServicePurchaseLine
    Inherits MYOB_Table

    Public Sub New()
        ' The table, key and output names here match the ones ServicePurchase passes to its own
        ' base constructor.
        MyBase.New("MYOB.ServicePurchaseLines", "ServicePurchaseLineID", "Myob.Import_Service_Purchases")
    End Sub

    ''' <summary>
    ''' Each of the 39 names matches a property declared in this class. FreightAmount, Ordered,
    ''' Received, Billed and Location have properties but are left out, so a new property is listed
    ''' only once its name is added to this string.
    ''' </summary>
    Public Overrides Function GetWriteFields() As String()
        Dim values As String = "CoLastName|FirstName|AddressLine1|AddressLine2|AddressLine3|AddressLine4|Inclusive|" & _
                                "PurchaseNumber|PurchaseDate|SuppliersNumber|" & _
                                "ShipVia|DeliveryStatus|Description|AccountNumber|" & _
                                "ExTaxAmount|IncTaxAmount|" & _
                                "Job|Comment|Memo|ShippingDate|" & _
                                "TaxCode|GSTAmount|ImportDutyAmount|FreightExTaxAmount|FreightIncTaxAmount|FreightTaxCode|FreightGSTAmount|FreightImportDutyAmount|" & _
                                "PurchaseStatus|CurrencyCode|ExchangeRate|PaymentIsDue|" & _
                                "DiscountDays|BalanceDueDays|PercentDiscount|AmountPaid|" & _
                                "Category|CardID|RecordID"
        ' With no leading or trailing pipe, the split yields exactly the 39 names, none empty, in
        ' the order written.
        Return values.Split("|")
    End Function


    ''' <summary>
    ''' Card and address fields are stored and returned exactly as assigned, Nothing included.
    ''' </summary>
    Private _CoLastName As String
    Public Property CoLastName() As String
        Get
            Return _CoLastName
        End Get
        Set(ByVal Value As String)
            _CoLastName = Value
        End Set
    End Property
    Private _FirstName As String
    Public Property FirstName() As String
        Get
            Return _FirstName
        End Get
        Set(ByVal Value As String)
            _FirstName = Value
        End Set
    End Property
    Private _AddressLine1 As String
    Public Property AddressLine1() As String
        Get
            Return _AddressLine1
        End Get
        Set(ByVal Value As String)
            _AddressLine1 = Value
        End Set
    End Property

    Private _AddressLine2 As String
    Public Property AddressLine2() As String
        Get
            Return _AddressLine2
        End Get
        Set(ByVal Value As String)
            _AddressLine2 = Value
        End Set
    End Property
    Private _AddressLine3 As String
    Public Property AddressLine3() As String
        Get
            Return _AddressLine3
        End Get
        Set(ByVal Value As String)
            _AddressLine3 = Value
        End Set
    End Property
    Private _AddressLine4 As String
    Public Property AddressLine4() As String
        Get
            Return _AddressLine4
        End Get
        Set(ByVal Value As String)
            _AddressLine4 = Value
        End Set
    End Property

    Private _PurchaseNumber As String
    Public Property PurchaseNumber() As String
        Get
            Return _PurchaseNumber
        End Get
        Set(ByVal Value As String)
            _PurchaseNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' Dates are Date values, not strings, so an unset PurchaseDate or ShippingDate reads as the
    ''' Date default, midnight on 1 January of year 1.
    ''' </summary>
    Private _PurchaseDate As Date
    Public Property PurchaseDate() As Date
        Get
            Return _PurchaseDate
        End Get
        Set(ByVal Value As Date)
            _PurchaseDate = Value
        End Set
    End Property
    Private _SuppliersNumber As String
    Public Property SuppliersNumber() As String
        Get
            Return _SuppliersNumber
        End Get
        Set(ByVal Value As String)
            _SuppliersNumber = Value
        End Set
    End Property
    Private _ShipVia As String
    Public Property ShipVia() As String
        Get
            Return _ShipVia
        End Get
        Set(ByVal Value As String)
            _ShipVia = Value
        End Set
    End Property
    Private _DeliveryStatus As String
    Public Property DeliveryStatus() As String
        Get
            Return _DeliveryStatus
        End Get
        Set(ByVal Value As String)
            _DeliveryStatus = Value
        End Set
    End Property


    Private _AccountNumber As String
    Public Property AccountNumber() As String
        Get
            Return _AccountNumber
        End Get
        Set(ByVal Value As String)
            _AccountNumber = Value
        End Set
    End Property
    Private _Description As String
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal Value As String)
            _Description = Value
        End Set
    End Property
    ''' <summary>
    ''' This is the dollar-stripping pattern shared by most amount properties here: "$1,250.00" is
    ''' stored and returned as "1,250.00", with the comma kept.
    ''' </summary>
    Private _ExTaxAmount As String
    Public Property ExTaxAmount() As String
        Get
            Try
                ' When the field is Nothing, Replace throws and the catch returns "", so an unset
                ' amount reads as an empty string.
                Return _ExTaxAmount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                ' Assigning Nothing throws inside the Try and is swallowed, so the field keeps
                ' whatever it held before.
                _ExTaxAmount = Value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Same rules as ExTaxAmount: "$" is removed both ways, "" is returned when unset, and a
    ''' Nothing assignment is ignored.
    ''' </summary>
    Private _IncTaxAmount As String
    Public Property IncTaxAmount() As String
        Get
            Try
                Return _IncTaxAmount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                _IncTaxAmount = Value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property
    Private _Job As String
    Public Property Job() As String
        Get
            Return _Job
        End Get
        Set(ByVal Value As String)
            _Job = Value
        End Set
    End Property
    Private _Comment As String
    Public Property Comment() As String
        Get
            Return _Comment
        End Get
        Set(ByVal Value As String)
            _Comment = Value
        End Set
    End Property
    Private _Memo As String
    Public Property Memo() As String
        Get
            Return _Memo
        End Get
        Set(ByVal Value As String)
            _Memo = Value
        End Set
    End Property
    Private _ShippingDate As Date
    Public Property ShippingDate() As Date
        Get
            Return _ShippingDate
        End Get
        Set(ByVal Value As Date)
            _ShippingDate = Value
        End Set
    End Property
    ''' <summary>
    ''' TaxCode and FreightTaxCode are kept as given, with no lookup or check against other data.
    ''' </summary>
    Private _TaxCode As String
    Public Property TaxCode() As String
        Get
            Return _TaxCode
        End Get
        Set(ByVal Value As String)
            _TaxCode = Value
        End Set
    End Property
    ''' <summary>
    ''' GST follows the ExTaxAmount pattern, as does import duty below.
    ''' </summary>
    Private _GSTAmount As String
    Public Property GSTAmount() As String
        Get
            Try
                Return _GSTAmount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                _GSTAmount = Value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property
    Private _ImportDutyAmount As String
    Public Property ImportDutyAmount() As String
        Get
            Try
                Return _ImportDutyAmount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                _ImportDutyAmount = Value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property
    ''' <summary>
    ''' FreightAmount follows the same pattern but is not among the names GetWriteFields returns.
    ''' The listed freight values are FreightExTaxAmount and FreightIncTaxAmount.
    ''' </summary>
    Private _FreightAmount As String
    Public Property FreightAmount() As String
        Get
            Try
                Return _FreightAmount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                _FreightAmount = Value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property

    Private _FreightTaxCode As String
    Public Property FreightTaxCode() As String
        Get
            Return _FreightTaxCode
        End Get
        Set(ByVal Value As String)
            _FreightTaxCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Freight GST and freight import duty follow the ExTaxAmount pattern, and both appear in the
    ''' write list.
    ''' </summary>
    Private _FreightGSTAmount As String
    Public Property FreightGSTAmount() As String
        Get
            Try
                Return _FreightGSTAmount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                _FreightGSTAmount = Value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property

    Private _FreightImportDutyAmount As String
    Public Property FreightImportDutyAmount() As String
        Get
            Try
                Return _FreightImportDutyAmount.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                _FreightImportDutyAmount = Value.Replace("$", "")
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' PurchaseStatus, CurrencyCode and the other plain properties accept Nothing and return it
    ''' unchanged, unlike the amount properties.
    ''' </summary>
    Private _PurchaseStatus As String
    Public Property PurchaseStatus() As String
        Get
            Return _PurchaseStatus
        End Get
        Set(ByVal Value As String)
            _PurchaseStatus = Value
        End Set
    End Property
    Private _CurrencyCode As String
    Public Property CurrencyCode() As String
        Get
            Return _CurrencyCode
        End Get
        Set(ByVal Value As String)
            _CurrencyCode = Value
        End Set
    End Property
    ''' <summary>
    ''' ExchangeRate and the payment-term fields are plain strings with no symbol stripping.
    ''' PercentDiscount below is the one term that removes a "%".
    ''' </summary>
    Private _ExchangeRate As String
    Public Property ExchangeRate() As String
        Get
            Return _ExchangeRate
        End Get
        Set(ByVal Value As String)
            _ExchangeRate = Value
        End Set
    End Property
    Private _PaymentIsDue As String
    Public Property PaymentIsDue() As String
        Get
            Return _PaymentIsDue
        End Get
        Set(ByVal Value As String)
            _PaymentIsDue = Value
        End Set
    End Property
    Private _DiscountDays As String
    Public Property DiscountDays() As String
        Get
            Return _DiscountDays
        End Get
        Set(ByVal Value As String)
            _DiscountDays = Value
        End Set
    End Property
    Private _BalanceDueDays As String
    Public Property BalanceDueDays() As String
        Get
            Return _BalanceDueDays
        End Get
        Set(ByVal Value As String)
            _BalanceDueDays = Value
        End Set
    End Property
    ''' <summary>
    ''' Percent signs are stripped here. Reading an unset value returns ""; assigning Nothing
    ''' throws.
    ''' </summary>
    Private _PercentDiscount As String
    Public Property PercentDiscount() As String
        Get
            Return If(_PercentDiscount, "").Replace("%", "")
        End Get
        Set(ByVal Value As String)
            ' The value is stored already stripped, so "2.5%" is kept as "2.5". Since the field is
            ' Private and only this setter writes it, the getter's Replace finds nothing left to
            ' remove.
            _PercentDiscount = Value.Replace("%", "")
        End Set
    End Property
    ''' <summary>
    ''' Reading it before it is set returns ""; assigning Nothing throws.
    ''' </summary>
    Private _AmountPaid As String
    Public Property AmountPaid() As String
        Get
            Return If(_AmountPaid, "").Replace("$", "")
        End Get
        Set(ByVal Value As String)
            _AmountPaid = Value.Replace("$", "")
        End Set
    End Property
    Private _Inclusive As String
    Public Property Inclusive() As String
        Get
            Return _Inclusive
        End Get
        Set(ByVal Value As String)
            _Inclusive = Value
        End Set
    End Property
    Private _Category As String
    Public Property Category() As String
        Get
            Return _Category
        End Get
        Set(ByVal Value As String)
            _Category = Value
        End Set
    End Property
    ''' <summary>
    ''' Ordered, Received, Billed and Location hold their values as given and are absent from the
    ''' write list.
    ''' </summary>
    Private _Ordered As String
    Public Property Ordered() As String
        Get
            Return _Ordered
        End Get
        Set(ByVal Value As String)
            _Ordered = Value
        End Set
    End Property
    Private _Received As String
    Public Property Received() As String
        Get
            Return _Received
        End Get
        Set(ByVal Value As String)
            _Received = Value
        End Set
    End Property
    Private _Billed As String
    Public Property Billed() As String
        Get
            Return _Billed
        End Get
        Set(ByVal Value As String)
            _Billed = Value
        End Set
    End Property
    Private _Location As String
    Public Property Location() As String
        Get
            Return _Location
        End Get
        Set(ByVal Value As String)
            _Location = Value
        End Set
    End Property

    Private _CardID As String
    Public Property CardID() As String
        Get
            Return _CardID
        End Get
        Set(ByVal Value As String)
            _CardID = Value
        End Set
    End Property
    ''' <summary>
    ''' RecordID is the last name in the write list and is a separate string from the
    ''' ServicePurchaseLineID name given to the constructor.
    ''' </summary>
    Private _RecordID As String
    Public Property RecordID() As String
        Get
            Return _RecordID
        End Get
        Set(ByVal Value As String)
            _RecordID = Value
        End Set
    End Property

    ''' <summary>
    ''' Reading it before it is set returns ""; assigning Nothing throws.
    ''' </summary>
    Protected _FreightExTaxAmount As String
    Public Property FreightExTaxAmount() As String
        Get
            Return If(_FreightExTaxAmount, "").Replace("$", "")
        End Get
        Set(ByVal Value As String)
            _FreightExTaxAmount = Value.Replace("$", "")
        End Set
    End Property

    ''' <summary>
    ''' This field is Protected, like _FreightExTaxAmount, so subclasses can write it without going
    ''' through the setter's "$" removal.
    ''' </summary>
    Protected _FreightIncTaxAmount As String
    Public Property FreightIncTaxAmount() As String
        Get
            ' The getter returns the field as stored, so it reads Nothing rather than "" when
            ' unset. Values set through the property have already lost their "$".
            Return _FreightIncTaxAmount
        End Get
        Set(ByVal Value As String)
            ' Assigning Nothing throws here, since there is no Try around the Replace.
            _FreightIncTaxAmount = Value.Replace("$", "")
        End Set
    End Property

    ''' <summary>
    ''' Each call returns a new ServicePurchase, which is built with its own new ServicePurchaseLine
    ''' rather than this instance.
    ''' </summary>
    Public Overrides Function getParent() As ML_MYOB_Table
        Return New ServicePurchase
    End Function
End Class

''' <summary>
''' The multi-line counterpart of ServicePurchaseLine, adding nothing beyond the constructor.
''' </summary>
Public Class ServicePurchase
    Inherits ML_MYOB_Table

    Public Sub New()
        ' Passes a fresh ServicePurchaseLine as the line object, alongside the same three names
        ' the line class uses.
        MyBase.New("MYOB.ServicePurchaseLines", "ServicePurchaseLineID", "Myob.Import_Service_Purchases", New ServicePurchaseLine)
    End Sub
End Class
End Namespace
