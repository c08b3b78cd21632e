' Customer record that exposes a flat set of lower-case properties. Some are backed by its own
' protected fields and others are mapped onto fields inherited from CustomerCard, so the same data
' can be read under either naming. Several setters write more than one inherited field, and some
' getters compute their result, so setting a property and then reading it does not always give
' back the value just set. The constructor hands fixed names to the base class.
Namespace Tables.CYMELIA_RM
Public Class Customer
    Inherits RalleBex.Tables.CYMELIA.CustomerCard
    'Some of these have moved to the parent class "CustomerCard"
    Protected _barcode As String
    Protected _grade As String
    Protected _status As String
    Protected _inactive As String
    ''' <summary>
    ''' The DateTime fields start at DateTime.MinValue until assigned, and that is what
    ''' date_modified and date_created return for a record that was never filled.
    ''' </summary>
    Protected _date_modified As DateTime
    Protected _position As String
    Protected _company As String
    Protected _account As String
    Protected _opened_id As Integer
    Protected _owner_id As Integer
    Protected _abn As String
    Protected _overseas As String
    Protected _external As String
    Protected _date_created As DateTime
    Protected _is_barcode_printed As String
    Protected _document_delivery_type As String

    Protected _group_email_exclusion_id As Integer
    ''' <summary>
    ''' Stores the id as text in the inherited _RecordID: setting 42 stores "42". The getter
    ''' converts back with CInt, which throws if _RecordID is empty or non-numeric, and rounds
    ''' fractional text such as "2.5" to 2 using banker's rounding.
    ''' </summary>
    Public Property customer_id As Integer
        Get
            Return CInt(_RecordID)
        End Get
        Set(value As Integer)
            _RecordID = CStr(value)
        End Set
    End Property
    Public Property barcode As String
        Get
            Return _barcode
        End Get
        Set(value As String)
            _barcode = value
        End Set
    End Property
    Public Property grade As String
        Get
            Return _grade
        End Get
        Set(value As String)
            _grade = value
        End Set
    End Property
    'Revised to match the customer card in this case the invoice comments section.
    Public Property comments As String
        Get
            Return _SaleComment
        End Get
        Set(value As String)
            _SaleComment = value
        End Set
    End Property
    Public Property status As String
        Get
            Return _status
        End Get
        Set(value As String)
            _status = value
        End Set
    End Property
    ''' <summary>
    ''' custom1 and custom2 are aliases of the inherited _CustomField1 and _CustomField2.
    ''' </summary>
    Public Property custom1 As String
        Get
            Return _CustomField1
        End Get
        Set(value As String)
            _CustomField1 = value
        End Set
    End Property
    Public Property custom2 As String
        Get
            Return _CustomField2
        End Get
        Set(value As String)
            _CustomField2 = value
        End Set
    End Property
    Public Property inactive As String
        Get
            Return _inactive
        End Get
        Set(value As String)
            _inactive = value
        End Set
    End Property
    Public Property date_modified As DateTime
        Get
            Return _date_modified
        End Get
        Set(value As DateTime)
            _date_modified = value
        End Set
    End Property
    'CoLAstName
    Public Property surname As String
        Get
            If _company = "" Then
                Return _CoLastName
            Else
                Return _company
            End If
        End Get
        Set(value As String)
            _CoLastName = value
        End Set
    End Property
    'First Name
    Public Property given_names As String
        Get
            Return _FirstName
        End Get
        Set(value As String)
            _FirstName = value
            _Address1ContactName = value
        End Set
    End Property
    Public Property position As String
        Get
            Return _position
        End Get
        Set(value As String)
            _position = value
        End Set
    End Property
    Public Property company As String
        Get
            Return _company
        End Get
        Set(value As String)
            ' The setter calls Trim on value, so value must not be Nothing. A non-blank company
            ' also replaces _CoLastName: setting "Acme" makes _CoLastName "Acme". A blank or
            ' all-space value leaves _CoLastName as it was. An all-space value is still stored in
            ' _company, though, and because it is not equal to "" it is what surname returns.
            _company = value
            If value.Trim.Length > 0 Then
                _CoLastName = _company
            End If
        End Set
    End Property
    Public Property salutation As String
        Get
            Return _Address1Salutation
        End Get
        Set(value As String)
            _Address1Salutation = value
        End Set
    End Property
    Public Property account As String
        Get
            Return _account
        End Get
        Set(value As String)
            _account = value
        End Set
    End Property
    Public Property opened_id As Integer
        Get
            Return _opened_id
        End Get
        Set(value As Integer)
            _opened_id = value
        End Set
    End Property
    Public Property owner_id As Integer
        Get
            Return _owner_id
        End Get
        Set(value As Integer)
            _owner_id = value
        End Set
    End Property
    ''' <summary>
    ''' limit and days pass straight through to the inherited string fields _CreditLimit and
    ''' _BalanceDueDays without parsing, so any text is accepted.
    ''' </summary>
    Public Property limit As String
        Get
            Return _CreditLimit
        End Get
        Set(value As String)
            _CreditLimit = value
        End Set
    End Property
    Public Property days As String
        Get
            Return _BalanceDueDays
        End Get
        Set(value As String)
            _BalanceDueDays = value
        End Set
    End Property
    ''' <summary>
    ''' Derived from the inherited _PaymentIsDue code. The getter parses it with CDbl and returns
    ''' True for any value above 3, so "4" or "5" give True and "3" gives False; a non-numeric or
    ''' empty code makes CDbl throw. The setter writes only "4" for True or "3" for False.
    ''' </summary>
    Public Property fromEOM As Boolean
        Get
            Return CDbl(_PaymentIsDue) > 3
        End Get
        Set(value As Boolean)
            If value Then
                _PaymentIsDue = CStr(4)
            Else
                _PaymentIsDue = CStr(3)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The address and contact properties from here through email are aliases of the first
    ''' address's inherited fields. Note that suburb maps to _Address1AddressLine4 and mobile maps
    ''' to _Address1Phone3.
    ''' </summary>
    Public Property addr1 As String
        Get
            Return _Address1AddressLine1
        End Get
        Set(value As String)
            _Address1AddressLine1 = value
        End Set
    End Property
    Public Property addr2 As String
        Get
            Return _Address1AddressLine2
        End Get
        Set(value As String)
            _Address1AddressLine2 = value
        End Set
    End Property
    Public Property addr3 As String
        Get
            Return _Address1AddressLine3
        End Get
        Set(value As String)
            _Address1AddressLine3 = value
        End Set
    End Property
    Public Property suburb As String
        Get
            Return _Address1AddressLine4
        End Get
        Set(value As String)
            _Address1AddressLine4 = value
        End Set
    End Property
    Public Property state As String
        Get
            Return _Address1State
        End Get
        Set(value As String)
            _Address1State = value
        End Set
    End Property
    Public Property postcode As String
        Get
            Return _Address1PostCode
        End Get
        Set(value As String)
            _Address1PostCode = value
        End Set
    End Property
    Public Property country As String
        Get
            Return _Address1Country
        End Get
        Set(value As String)
            _Address1Country = value
        End Set
    End Property
    Public Property phone As String
        Get
            Return _Address1Phone1
        End Get
        Set(value As String)
            _Address1Phone1 = value
        End Set
    End Property
    Public Property fax As String
        Get
            Return _Address1Fax
        End Get
        Set(value As String)
            _Address1Fax = value
        End Set
    End Property
    Public Property mobile As String
        Get
            Return _Address1Phone3
        End Get
        Set(value As String)
            _Address1Phone3 = value
        End Set
    End Property
    Public Property email As String
        Get
            Return _Address1Email
        End Get
        Set(value As String)
            _Address1Email = value
        End Set
    End Property
    Public Property abn As String
        Get
            Return _abn
        End Get
        Set(value As String)
            _abn = value
        End Set
    End Property
    Public Property overseas As String
        Get
            Return _overseas
        End Get
        Set(value As String)
            _overseas = value
        End Set
    End Property
    Public Property external As String
        Get
            Return _external
        End Get
        Set(value As String)
            _external = value
        End Set
    End Property
    Public Property date_created As DateTime
        Get
            Return _date_created
        End Get
        Set(value As DateTime)
            _date_created = value
        End Set
    End Property
    Public Property is_barcode_printed As String
        Get
            Return _is_barcode_printed
        End Get
        Set(value As String)
            _is_barcode_printed = value
        End Set
    End Property
    Public Property document_delivery_type As String
        Get
            Return _document_delivery_type
        End Get
        Set(value As String)
            _document_delivery_type = value
        End Set
    End Property
    Public Property group_email_exclusion_id As Integer
        Get
            Return _group_email_exclusion_id
        End Get
        Set(value As Integer)
            _group_email_exclusion_id = value
        End Set
    End Property
    ''' <summary>
    ''' Passes fixed names to the base constructor; the middle argument "customer_id" matches the
    ''' name of the property that wraps _RecordID.
    ''' </summary>
    Sub New()
        MyBase.New("Customer", "customer_id", "Customer")
    End Sub

    Public Overrides Function GetGenericCustomers(oParams As GECustomerParams) As List(Of GenericEntites.GECustomerEntity)
        Throw New NotImplementedException()
    End Function
End Class

End Namespace
