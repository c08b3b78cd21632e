' Holds one pay-bills import row as fields behind read/write properties: the payee's name and
' address lines, the payment account and cheque details, the bill it pays and the amount applied.
' The constructor reads the same table as PayBill but keys rows by SupplierPaymentID instead of
' TransactionID, so a header and its lines use different record IDs on the same rows.
Namespace Tables.CYMELIA

Public Class PayBillLine
    Inherits MYOB_Table

    ''' <summary>
    ''' The fields are Private, unlike those of the other line classes here, so a subclass can reach
    ''' them only through the properties.
    ''' </summary>
    Private _CoLastName As String
    Private _FirstName As String
    ''' <summary>
    ''' The four payee lines are separate fields with no joining or length rule here; each is set
    ''' and read on its own.
    ''' </summary>
    Private _PayeeLine1 As String
    Private _PayeeLine2 As String
    Private _PayeeLine3 As String
    Private _PayeeLine4 As String
    Private _PaymentAccount As String
    Private _ChequeNumber As String
    ''' <summary>
    ''' PaymentDate and BillDate are Date values, so an unset date reads as the minimum Date, not as
    ''' Nothing, and shows up in output that way.
    ''' </summary>
    Private _PaymentDate As Date
    Private _StatementText As String
    Private _PurchaseNumber As String
    Private _SuppliersNumber As String
    Private _BillDate As Date
    ''' <summary>
    ''' AmountApplied is a String, so the amount passes through exactly as given, with no parse,
    ''' rounding or sign check here.
    ''' </summary>
    Private _AmountApplied As String
    Private _Memo As String
    ''' <summary>
    ''' AlreadyPrinted is kept as a String, not a Boolean, so whatever text the source holds is
    ''' carried as is.
    ''' </summary>
    Private _AlreadyPrinted As String
    Private _CurrencyCode As String
    ''' <summary>
    ''' ExchangeRate is a String, like AmountApplied, so CurrencyCode and ExchangeRate are not
    ''' checked against each other here.
    ''' </summary>
    Private _ExchangeRate As String
    Private _Particulars As String
    Private _Code As String
    ''' <summary>
    ''' Particulars, Code and Reference are three separate free-text fields, set and read on their
    ''' own with no checks here.
    ''' </summary>
    Private _Reference As String
    Private _CardID As String
    ''' <summary>
    ''' _RecordID is a String field of this class alone, separate from the key column name passed to
    ''' the base constructor.
    ''' </summary>
    Private _RecordID As String

    Public Property CoLastName() As String
        Get
            Return _CoLastName
        End Get
        Set(ByVal Value As String)
            _CoLastName = Value
        End Set
    End Property
    Public Property FirstName() As String
        Get
            Return _FirstName
        End Get
        Set(ByVal Value As String)
            _FirstName = Value
        End Set
    End Property
    Public Property PayeeLine1() As String
        Get
            Return _PayeeLine1
        End Get
        Set(ByVal Value As String)
            _PayeeLine1 = Value
        End Set
    End Property
    Public Property PayeeLine2() As String
        Get
            Return _PayeeLine2
        End Get
        Set(ByVal Value As String)
            _PayeeLine2 = Value
        End Set
    End Property
    Public Property PayeeLine3() As String
        Get
            Return _PayeeLine3
        End Get
        Set(ByVal Value As String)
            _PayeeLine3 = Value
        End Set
    End Property
    Public Property PayeeLine4() As String
        Get
            Return _PayeeLine4
        End Get
        Set(ByVal Value As String)
            _PayeeLine4 = Value
        End Set
    End Property
    Public Property PaymentAccount() As String
        Get
            Return _PaymentAccount
        End Get
        Set(ByVal Value As String)
            _PaymentAccount = Value
        End Set
    End Property
    Public Property ChequeNumber() As String
        Get
            Return _ChequeNumber
        End Get
        Set(ByVal Value As String)
            _ChequeNumber = Value
        End Set
    End Property
    Public Property PaymentDate() As Date
        Get
            Return _PaymentDate
        End Get
        Set(ByVal Value As Date)
            _PaymentDate = Value
        End Set
    End Property
    Public Property StatementText() As String
        Get
            Return _StatementText
        End Get
        Set(ByVal Value As String)
            _StatementText = Value
        End Set
    End Property
    Public Property PurchaseNumber() As String
        Get
            Return _PurchaseNumber
        End Get
        Set(ByVal Value As String)
            _PurchaseNumber = Value
        End Set
    End Property
    Public Property SuppliersNumber() As String
        Get
            Return _SuppliersNumber
        End Get
        Set(ByVal Value As String)
            _SuppliersNumber = Value
        End Set
    End Property
    Public Property BillDate() As Date
        Get
            Return _BillDate
        End Get
        Set(ByVal Value As Date)
            _BillDate = Value
        End Set
    End Property
    Public Property AmountApplied() As String
        Get
            Return _AmountApplied
        End Get
        Set(ByVal Value As String)
            _AmountApplied = Value
        End Set
    End Property
    Public Property Memo() As String
        Get
            Return _Memo
        End Get
        Set(ByVal Value As String)
            _Memo = Value
        End Set
    End Property
    Public Property AlreadyPrinted() As String
        Get
            Return _AlreadyPrinted
        End Get
        Set(ByVal Value As String)
            _AlreadyPrinted = Value
        End Set
    End Property
    Public Property CurrencyCode() As String
        Get
            Return _CurrencyCode
        End Get
        Set(ByVal Value As String)
            _CurrencyCode = Value
        End Set
    End Property
    Public Property ExchangeRate() As String
        Get
            Return _ExchangeRate
        End Get
        Set(ByVal Value As String)
            _ExchangeRate = Value
        End Set
    End Property
    Public Property Particulars() As String
        Get
            Return _Particulars
        End Get
        Set(ByVal Value As String)
            _Particulars = Value
        End Set
    End Property
    Public Property Code() As String
        Get
            Return _Code
        End Get
        Set(ByVal Value As String)
            _Code = Value
        End Set
    End Property
    Public Property Reference() As String
        Get
            Return _Reference
        End Get
        Set(ByVal Value As String)
            _Reference = Value
        End Set
    End Property
    Public Property CardID() As String
        Get
            Return _CardID
        End Get
        Set(ByVal Value As String)
            _CardID = Value
        End Set
    End Property
    ''' <summary>
    ''' RecordID only stores and returns this class's own text value; it does not change which
    ''' column the base uses as the key.
    ''' </summary>
    Public Property RecordID() As String
        Get
            Return _RecordID
        End Get
        Set(ByVal Value As String)
            _RecordID = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads from the same table as PayBill but with SupplierPaymentID as its record ID field.
    ''' </summary>
    Sub New()
        MyBase.New("MYOB.MoneySupplierPayments", "SupplierPaymentID", "Myob.Import_Pay_Bills")
    End Sub

End Class

End Namespace
