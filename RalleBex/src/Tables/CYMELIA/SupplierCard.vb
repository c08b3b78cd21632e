' Represents one supplier card as a flat set of string fields, including five numbered address
' blocks, and moves data into and out of it. The constructor tells the base class which source
' table, record-ID column and output table to use. It also sets column aliases so that source
' columns come back under this class's property names. Load and GetRecords read cards, with each
' address as its own joined row, and three lookups map a card ID pattern, a supplier ID or an
' e-mail address to a record ID, each with its own caching rule. LoadFromGESupplier copies an
' incoming supplier entity into the fields, and LoadAddress fills one numbered address block by
' building property names at run time.
Option Explicit On
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Common

Namespace Tables.CYMELIA
Public Class SupplierCard
    Inherits MYOB_Table

#Region "Variable Declarations"
    ''' <summary>
    ''' Holds either a company name or a person's last name. LoadFromGESupplier prefers the company
    ''' name, and the constructor's aliases map the source LastName column here.
    ''' </summary>
    Protected _CoLastName As String
    Protected _FirstName As String
    Protected _CardID As String
    ''' <summary>
    ''' Filled from the source IsInactive column through the constructor's alias, so it carries that
    ''' flag's value as a string rather than a status word.
    ''' </summary>
    Protected _CardStatus As String
    Protected _CurrencyCode As String
    ''' <summary>
    ''' The five address blocks share one naming scheme, Address{n}{Part} with n from 1 to 5.
    ''' LoadAddress depends on that scheme, because it builds the matching property names as
    ''' strings.
    ''' </summary>
    Protected _Address1AddressLine1 As String
    Protected _Address1AddressLine2 As String
    Protected _Address1AddressLine3 As String
    Protected _Address1AddressLine4 As String
    Protected _Address1City As String
    Protected _Address1State As String
    Protected _Address1PostCode As String
    Protected _Address1Country As String
    Protected _Address1Phone1 As String
    Protected _Address1Phone2 As String
    Protected _Address1Phone3 As String
    Protected _Address1Fax As String
    Protected _Address1Email As String
    Protected _Address1Website As String
    Protected _Address1ContactName As String
    Protected _Address1Salutation As String
    Protected _Address2AddressLine1 As String
    Protected _Address2AddressLine2 As String
    Protected _Address2AddressLine3 As String
    Protected _Address2AddressLine4 As String
    Protected _Address2City As String
    Protected _Address2State As String
    Protected _Address2PostCode As String
    Protected _Address2Country As String
    Protected _Address2Phone1 As String
    Protected _Address2Phone2 As String
    Protected _Address2Phone3 As String
    Protected _Address2Fax As String
    Protected _Address2Email As String
    Protected _Address2Website As String
    Protected _Address2ContactName As String
    Protected _Address2Salutation As String
    Protected _Address3AddressLine1 As String
    Protected _Address3AddressLine2 As String
    Protected _Address3AddressLine3 As String
    Protected _Address3AddressLine4 As String
    Protected _Address3City As String
    Protected _Address3State As String
    Protected _Address3PostCode As String
    Protected _Address3Country As String
    Protected _Address3Phone1 As String
    Protected _Address3Phone2 As String
    Protected _Address3Phone3 As String
    Protected _Address3Fax As String
    Protected _Address3Email As String
    Protected _Address3Website As String
    Protected _Address3ContactName As String
    Protected _Address3Salutation As String
    Protected _Address4AddressLine1 As String
    Protected _Address4AddressLine2 As String
    Protected _Address4AddressLine3 As String
    Protected _Address4AddressLine4 As String
    Protected _Address4City As String
    Protected _Address4State As String
    Protected _Address4PostCode As String
    Protected _Address4Country As String
    Protected _Address4Phone1 As String
    Protected _Address4Phone2 As String
    Protected _Address4Phone3 As String
    Protected _Address4Fax As String
    Protected _Address4Email As String
    Protected _Address4Website As String
    Protected _Address4ContactName As String
    Protected _Address4Salutation As String
    Protected _Address5AddressLine1 As String
    Protected _Address5AddressLine2 As String
    Protected _Address5AddressLine3 As String
    Protected _Address5AddressLine4 As String
    Protected _Address5City As String
    Protected _Address5State As String
    Protected _Address5PostCode As String
    Protected _Address5Country As String
    Protected _Address5Phone1 As String
    Protected _Address5Phone2 As String
    Protected _Address5Phone3 As String
    Protected _Address5Fax As String
    Protected _Address5Email As String
    Protected _Address5Website As String
    Protected _Address5ContactName As String
    Protected _Address5Salutation As String
    Protected _Picture As String
    Protected _Notes As String
    Protected _Identifiers As String
    Protected _CustomList1 As String
    Protected _CustomList2 As String
    Protected _CustomList3 As String
    Protected _CustomField1 As String
    Protected _CustomField2 As String
    Protected _CustomField3 As String
    Protected _BillingRate As String
    Protected _CostPerHour As String
    ''' <summary>
    ''' Filled from TermsID through the alias, or from terms_of_payment by LoadFromGESupplier.
    ''' </summary>
    Protected _PaymentIsDue As String
    ''' <summary>
    ''' The day counts and the discount below are numbers kept as strings. LoadFromGESupplier
    ''' converts them through Integer or Double before storing their text form.
    ''' </summary>
    Protected _DiscountDays As String
    Protected _BalanceDueDays As String
    Protected _PercentDiscount As String
    Protected _TaxCode As String
    Protected _CreditLimit As String
    Protected _TaxIDNumber As String
    Protected _PaymentMethod As String
    Protected _PaymentNotes As String
    Protected _NameOnCard As String
    Protected _CardNumber As String
    Protected _ExpiryDate As String
    Protected _BankAndBranch As String
    Protected _AccountNumber As String
    Protected _AccountName As String
    Protected _PayElectronically As String
    Protected _Particulars As String
    Protected _Code As String
    Protected _Reference As String
    Protected _VolumeDiscount As String
    Protected _PurchaseLayout As String
    Protected _ExpenseAccount As String
    Protected _PurchaseComment As String
    Protected _ShippingMethod As String
    Protected _PrintedForm As String
    Protected _FreightTaxCode As String
    Protected _UseSuppliersTaxCode As String
    Protected _PaymentMemo As String
    Protected _PurchaseDelivery As String
    ''' <summary>
    ''' Filled from CardRecordID through the alias, or from the incoming entity's external_id when
    ''' that is present.
    ''' </summary>
    Protected _RecordID As String
    Protected _SupplierIDValues As Dictionary(Of String, String)
    ''' <summary>
    ''' Cache used by GetRecordIDFromEmail. Each key is "E:" plus a lower-cased, trimmed address,
    ''' and each value is a CardRecordID. It stays Nothing until the first lookup.
    ''' </summary>
    Protected _SupplierEmailValues As Dictionary(Of String, String)
#End Region

#Region "Properties"
    Public Property CoLastName() As String
        Get
            Return _CoLastName
        End Get
        Set(ByVal value As String)
            _CoLastName = value
        End Set
    End Property

    Public Property FirstName() As String
        Get
            Return _FirstName
        End Get
        Set(ByVal value As String)
            _FirstName = value
        End Set
    End Property

    Public Property CardID() As String
        Get
            Return _CardID
        End Get
        Set(ByVal value As String)
            _CardID = value
        End Set
    End Property

    Public Property CardStatus() As String
        Get
            Return _CardStatus
        End Get
        Set(ByVal value As String)
            _CardStatus = value
        End Set
    End Property

    Public Property CurrencyCode() As String
        Get
            Return _CurrencyCode
        End Get
        Set(ByVal value As String)
            _CurrencyCode = value
        End Set
    End Property

    ''' <summary>
    ''' Renaming any Address{n} property fails only at run time, inside LoadAddress's CallByName
    ''' calls, and not when the code is compiled.
    ''' </summary>
    Public Property Address1AddressLine1() As String
        Get
            Return _Address1AddressLine1
        End Get
        Set(ByVal value As String)
            _Address1AddressLine1 = value
        End Set
    End Property

    Public Property Address1AddressLine2() As String
        Get
            Return _Address1AddressLine2
        End Get
        Set(ByVal value As String)
            _Address1AddressLine2 = value
        End Set
    End Property

    Public Property Address1AddressLine3() As String
        Get
            Return _Address1AddressLine3
        End Get
        Set(ByVal value As String)
            _Address1AddressLine3 = value
        End Set
    End Property

    Public Property Address1AddressLine4() As String
        Get
            Return _Address1AddressLine4
        End Get
        Set(ByVal value As String)
            _Address1AddressLine4 = value
        End Set
    End Property

    Public Property Address1City() As String
        Get
            Return _Address1City
        End Get
        Set(ByVal value As String)
            _Address1City = value
        End Set
    End Property

    Public Property Address1State() As String
        Get
            Return _Address1State
        End Get
        Set(ByVal value As String)
            _Address1State = value
        End Set
    End Property

    Public Property Address1PostCode() As String
        Get
            Return _Address1PostCode
        End Get
        Set(ByVal value As String)
            _Address1PostCode = value
        End Set
    End Property

    Public Property Address1Country() As String
        Get
            Return _Address1Country
        End Get
        Set(ByVal value As String)
            _Address1Country = value
        End Set
    End Property

    Public Property Address1Phone1() As String
        Get
            Return _Address1Phone1
        End Get
        Set(ByVal value As String)
            _Address1Phone1 = value
        End Set
    End Property

    Public Property Address1Phone2() As String
        Get
            Return _Address1Phone2
        End Get
        Set(ByVal value As String)
            _Address1Phone2 = value
        End Set
    End Property

    Public Property Address1Phone3() As String
        Get
            Return _Address1Phone3
        End Get
        Set(ByVal value As String)
            _Address1Phone3 = value
        End Set
    End Property

    Public Property Address1Fax() As String
        Get
            Return _Address1Fax
        End Get
        Set(ByVal value As String)
            _Address1Fax = value
        End Set
    End Property

    ''' <summary>
    ''' Serves two roles. GetRecordIDFromEmail falls back to it when given an empty address, and
    ''' LoadFromGESupplier fills it from the billing e-mail, or from the supplier e-mail when there
    ''' is no billing e-mail.
    ''' </summary>
    Public Property Address1Email() As String
        Get
            Return _Address1Email
        End Get
        Set(ByVal value As String)
            _Address1Email = value
        End Set
    End Property

    Public Property Address1Website() As String
        Get
            Return _Address1Website
        End Get
        Set(ByVal value As String)
            _Address1Website = value
        End Set
    End Property

    ''' <summary>
    ''' LoadFromGESupplier may write this twice: first from first_name, then again from the billing
    ''' address's attn_name. The second write wins.
    ''' </summary>
    Public Property Address1ContactName() As String
        Get
            Return _Address1ContactName
        End Get
        Set(ByVal value As String)
            _Address1ContactName = value
        End Set
    End Property

    Public Property Address1Salutation() As String
        Get
            Return _Address1Salutation
        End Get
        Set(ByVal value As String)
            _Address1Salutation = value
        End Set
    End Property

    Public Property Address2AddressLine1() As String
        Get
            Return _Address2AddressLine1
        End Get
        Set(ByVal value As String)
            _Address2AddressLine1 = value
        End Set
    End Property

    Public Property Address2AddressLine2() As String
        Get
            Return _Address2AddressLine2
        End Get
        Set(ByVal value As String)
            _Address2AddressLine2 = value
        End Set
    End Property

    Public Property Address2AddressLine3() As String
        Get
            Return _Address2AddressLine3
        End Get
        Set(ByVal value As String)
            _Address2AddressLine3 = value
        End Set
    End Property

    Public Property Address2AddressLine4() As String
        Get
            Return _Address2AddressLine4
        End Get
        Set(ByVal value As String)
            _Address2AddressLine4 = value
        End Set
    End Property

    Public Property Address2City() As String
        Get
            Return _Address2City
        End Get
        Set(ByVal value As String)
            _Address2City = value
        End Set
    End Property

    Public Property Address2State() As String
        Get
            Return _Address2State
        End Get
        Set(ByVal value As String)
            _Address2State = value
        End Set
    End Property

    Public Property Address2PostCode() As String
        Get
            Return _Address2PostCode
        End Get
        Set(ByVal value As String)
            _Address2PostCode = value
        End Set
    End Property

    Public Property Address2Country() As String
        Get
            Return _Address2Country
        End Get
        Set(ByVal value As String)
            _Address2Country = value
        End Set
    End Property

    Public Property Address2Phone1() As String
        Get
            Return _Address2Phone1
        End Get
        Set(ByVal value As String)
            _Address2Phone1 = value
        End Set
    End Property

    Public Property Address2Phone2() As String
        Get
            Return _Address2Phone2
        End Get
        Set(ByVal value As String)
            _Address2Phone2 = value
        End Set
    End Property

    Public Property Address2Phone3() As String
        Get
            Return _Address2Phone3
        End Get
        Set(ByVal value As String)
            _Address2Phone3 = value
        End Set
    End Property

    Public Property Address2Fax() As String
        Get
            Return _Address2Fax
        End Get
        Set(ByVal value As String)
            _Address2Fax = value
        End Set
    End Property

    ''' <summary>
    ''' LoadFromGESupplier fills this only when both a billing e-mail and a non-blank supplier
    ''' e-mail exist, so the supplier e-mail lands here instead of in block 1.
    ''' </summary>
    Public Property Address2Email() As String
        Get
            Return _Address2Email
        End Get
        Set(ByVal value As String)
            _Address2Email = value
        End Set
    End Property

    Public Property Address2Website() As String
        Get
            Return _Address2Website
        End Get
        Set(ByVal value As String)
            _Address2Website = value
        End Set
    End Property

    Public Property Address2ContactName() As String
        Get
            Return _Address2ContactName
        End Get
        Set(ByVal value As String)
            _Address2ContactName = value
        End Set
    End Property

    Public Property Address2Salutation() As String
        Get
            Return _Address2Salutation
        End Get
        Set(ByVal value As String)
            _Address2Salutation = value
        End Set
    End Property

    Public Property Address3AddressLine1() As String
        Get
            Return _Address3AddressLine1
        End Get
        Set(ByVal value As String)
            _Address3AddressLine1 = value
        End Set
    End Property

    Public Property Address3AddressLine2() As String
        Get
            Return _Address3AddressLine2
        End Get
        Set(ByVal value As String)
            _Address3AddressLine2 = value
        End Set
    End Property

    Public Property Address3AddressLine3() As String
        Get
            Return _Address3AddressLine3
        End Get
        Set(ByVal value As String)
            _Address3AddressLine3 = value
        End Set
    End Property

    Public Property Address3AddressLine4() As String
        Get
            Return _Address3AddressLine4
        End Get
        Set(ByVal value As String)
            _Address3AddressLine4 = value
        End Set
    End Property

    Public Property Address3City() As String
        Get
            Return _Address3City
        End Get
        Set(ByVal value As String)
            _Address3City = value
        End Set
    End Property

    Public Property Address3State() As String
        Get
            Return _Address3State
        End Get
        Set(ByVal value As String)
            _Address3State = value
        End Set
    End Property

    Public Property Address3PostCode() As String
        Get
            Return _Address3PostCode
        End Get
        Set(ByVal value As String)
            _Address3PostCode = value
        End Set
    End Property

    Public Property Address3Country() As String
        Get
            Return _Address3Country
        End Get
        Set(ByVal value As String)
            _Address3Country = value
        End Set
    End Property

    Public Property Address3Phone1() As String
        Get
            Return _Address3Phone1
        End Get
        Set(ByVal value As String)
            _Address3Phone1 = value
        End Set
    End Property

    Public Property Address3Phone2() As String
        Get
            Return _Address3Phone2
        End Get
        Set(ByVal value As String)
            _Address3Phone2 = value
        End Set
    End Property

    Public Property Address3Phone3() As String
        Get
            Return _Address3Phone3
        End Get
        Set(ByVal value As String)
            _Address3Phone3 = value
        End Set
    End Property

    Public Property Address3Fax() As String
        Get
            Return _Address3Fax
        End Get
        Set(ByVal value As String)
            _Address3Fax = value
        End Set
    End Property

    Public Property Address3Email() As String
        Get
            Return _Address3Email
        End Get
        Set(ByVal value As String)
            _Address3Email = value
        End Set
    End Property

    Public Property Address3Website() As String
        Get
            Return _Address3Website
        End Get
        Set(ByVal value As String)
            _Address3Website = value
        End Set
    End Property

    Public Property Address3ContactName() As String
        Get
            Return _Address3ContactName
        End Get
        Set(ByVal value As String)
            _Address3ContactName = value
        End Set
    End Property

    Public Property Address3Salutation() As String
        Get
            Return _Address3Salutation
        End Get
        Set(ByVal value As String)
            _Address3Salutation = value
        End Set
    End Property

    Public Property Address4AddressLine1() As String
        Get
            Return _Address4AddressLine1
        End Get
        Set(ByVal value As String)
            _Address4AddressLine1 = value
        End Set
    End Property

    Public Property Address4AddressLine2() As String
        Get
            Return _Address4AddressLine2
        End Get
        Set(ByVal value As String)
            _Address4AddressLine2 = value
        End Set
    End Property

    Public Property Address4AddressLine3() As String
        Get
            Return _Address4AddressLine3
        End Get
        Set(ByVal value As String)
            _Address4AddressLine3 = value
        End Set
    End Property

    Public Property Address4AddressLine4() As String
        Get
            Return _Address4AddressLine4
        End Get
        Set(ByVal value As String)
            _Address4AddressLine4 = value
        End Set
    End Property

    Public Property Address4City() As String
        Get
            Return _Address4City
        End Get
        Set(ByVal value As String)
            _Address4City = value
        End Set
    End Property

    Public Property Address4State() As String
        Get
            Return _Address4State
        End Get
        Set(ByVal value As String)
            _Address4State = value
        End Set
    End Property

    Public Property Address4PostCode() As String
        Get
            Return _Address4PostCode
        End Get
        Set(ByVal value As String)
            _Address4PostCode = value
        End Set
    End Property

    Public Property Address4Country() As String
        Get
            Return _Address4Country
        End Get
        Set(ByVal value As String)
            _Address4Country = value
        End Set
    End Property

    Public Property Address4Phone1() As String
        Get
            Return _Address4Phone1
        End Get
        Set(ByVal value As String)
            _Address4Phone1 = value
        End Set
    End Property

    Public Property Address4Phone2() As String
        Get
            Return _Address4Phone2
        End Get
        Set(ByVal value As String)
            _Address4Phone2 = value
        End Set
    End Property

    Public Property Address4Phone3() As String
        Get
            Return _Address4Phone3
        End Get
        Set(ByVal value As String)
            _Address4Phone3 = value
        End Set
    End Property

    Public Property Address4Fax() As String
        Get
            Return _Address4Fax
        End Get
        Set(ByVal value As String)
            _Address4Fax = value
        End Set
    End Property

    Public Property Address4Email() As String
        Get
            Return _Address4Email
        End Get
        Set(ByVal value As String)
            _Address4Email = value
        End Set
    End Property

    Public Property Address4Website() As String
        Get
            Return _Address4Website
        End Get
        Set(ByVal value As String)
            _Address4Website = value
        End Set
    End Property

    Public Property Address4ContactName() As String
        Get
            Return _Address4ContactName
        End Get
        Set(ByVal value As String)
            _Address4ContactName = value
        End Set
    End Property

    Public Property Address4Salutation() As String
        Get
            Return _Address4Salutation
        End Get
        Set(ByVal value As String)
            _Address4Salutation = value
        End Set
    End Property

    Public Property Address5AddressLine1() As String
        Get
            Return _Address5AddressLine1
        End Get
        Set(ByVal value As String)
            _Address5AddressLine1 = value
        End Set
    End Property

    Public Property Address5AddressLine2() As String
        Get
            Return _Address5AddressLine2
        End Get
        Set(ByVal value As String)
            _Address5AddressLine2 = value
        End Set
    End Property

    Public Property Address5AddressLine3() As String
        Get
            Return _Address5AddressLine3
        End Get
        Set(ByVal value As String)
            _Address5AddressLine3 = value
        End Set
    End Property

    Public Property Address5AddressLine4() As String
        Get
            Return _Address5AddressLine4
        End Get
        Set(ByVal value As String)
            _Address5AddressLine4 = value
        End Set
    End Property

    Public Property Address5City() As String
        Get
            Return _Address5City
        End Get
        Set(ByVal value As String)
            _Address5City = value
        End Set
    End Property

    Public Property Address5State() As String
        Get
            Return _Address5State
        End Get
        Set(ByVal value As String)
            _Address5State = value
        End Set
    End Property

    Public Property Address5PostCode() As String
        Get
            Return _Address5PostCode
        End Get
        Set(ByVal value As String)
            _Address5PostCode = value
        End Set
    End Property

    Public Property Address5Country() As String
        Get
            Return _Address5Country
        End Get
        Set(ByVal value As String)
            _Address5Country = value
        End Set
    End Property

    Public Property Address5Phone1() As String
        Get
            Return _Address5Phone1
        End Get
        Set(ByVal value As String)
            _Address5Phone1 = value
        End Set
    End Property

    Public Property Address5Phone2() As String
        Get
            Return _Address5Phone2
        End Get
        Set(ByVal value As String)
            _Address5Phone2 = value
        End Set
    End Property

    Public Property Address5Phone3() As String
        Get
            Return _Address5Phone3
        End Get
        Set(ByVal value As String)
            _Address5Phone3 = value
        End Set
    End Property

    Public Property Address5Fax() As String
        Get
            Return _Address5Fax
        End Get
        Set(ByVal value As String)
            _Address5Fax = value
        End Set
    End Property

    Public Property Address5Email() As String
        Get
            Return _Address5Email
        End Get
        Set(ByVal value As String)
            _Address5Email = value
        End Set
    End Property

    Public Property Address5Website() As String
        Get
            Return _Address5Website
        End Get
        Set(ByVal value As String)
            _Address5Website = value
        End Set
    End Property

    Public Property Address5ContactName() As String
        Get
            Return _Address5ContactName
        End Get
        Set(ByVal value As String)
            _Address5ContactName = value
        End Set
    End Property

    Public Property Address5Salutation() As String
        Get
            Return _Address5Salutation
        End Get
        Set(ByVal value As String)
            _Address5Salutation = value
        End Set
    End Property

    Public Property Picture() As String
        Get
            Return _Picture
        End Get
        Set(ByVal value As String)
            _Picture = value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return _Notes
        End Get
        Set(ByVal value As String)
            _Notes = value
        End Set
    End Property

    Public Property Identifiers() As String
        Get
            Return _Identifiers
        End Get
        Set(ByVal value As String)
            _Identifiers = value
        End Set
    End Property

    Public Property CustomList1() As String
        Get
            Return _CustomList1
        End Get
        Set(ByVal value As String)
            _CustomList1 = value
        End Set
    End Property

    Public Property CustomList2() As String
        Get
            Return _CustomList2
        End Get
        Set(ByVal value As String)
            _CustomList2 = value
        End Set
    End Property

    Public Property CustomList3() As String
        Get
            Return _CustomList3
        End Get
        Set(ByVal value As String)
            _CustomList3 = value
        End Set
    End Property

    Public Property CustomField1() As String
        Get
            Return _CustomField1
        End Get
        Set(ByVal value As String)
            _CustomField1 = value
        End Set
    End Property

    Public Property CustomField2() As String
        Get
            Return _CustomField2
        End Get
        Set(ByVal value As String)
            _CustomField2 = value
        End Set
    End Property

    Public Property CustomField3() As String
        Get
            Return _CustomField3
        End Get
        Set(ByVal value As String)
            _CustomField3 = value
        End Set
    End Property

    Public Property BillingRate() As String
        Get
            Return _BillingRate
        End Get
        Set(ByVal value As String)
            _BillingRate = value
        End Set
    End Property

    Public Property CostPerHour() As String
        Get
            Return _CostPerHour
        End Get
        Set(ByVal value As String)
            _CostPerHour = value
        End Set
    End Property

    Public Property PaymentIsDue() As String
        Get
            Return _PaymentIsDue
        End Get
        Set(ByVal value As String)
            _PaymentIsDue = value
        End Set
    End Property

    Public Property DiscountDays() As String
        Get
            Return _DiscountDays
        End Get
        Set(ByVal value As String)
            _DiscountDays = value
        End Set
    End Property

    Public Property BalanceDueDays() As String
        Get
            Return _BalanceDueDays
        End Get
        Set(ByVal value As String)
            _BalanceDueDays = value
        End Set
    End Property

    Public Property PercentDiscount() As String
        Get
            Return _PercentDiscount
        End Get
        Set(ByVal value As String)
            _PercentDiscount = value
        End Set
    End Property

    Public Property TaxCode() As String
        Get
            Return _TaxCode
        End Get
        Set(ByVal value As String)
            _TaxCode = value
        End Set
    End Property

    Public Property CreditLimit() As String
        Get
            Return _CreditLimit
        End Get
        Set(ByVal value As String)
            _CreditLimit = value
        End Set
    End Property

    Public Property TaxIDNumber() As String
        Get
            Return _TaxIDNumber
        End Get
        Set(ByVal value As String)
            _TaxIDNumber = value
        End Set
    End Property

    Public Property PaymentMethod() As String
        Get
            Return _PaymentMethod
        End Get
        Set(ByVal value As String)
            _PaymentMethod = value
        End Set
    End Property

    Public Property PaymentNotes() As String
        Get
            Return _PaymentNotes
        End Get
        Set(ByVal value As String)
            _PaymentNotes = value
        End Set
    End Property

    Public Property NameOnCard() As String
        Get
            Return _NameOnCard
        End Get
        Set(ByVal value As String)
            _NameOnCard = value
        End Set
    End Property

    Public Property CardNumber() As String
        Get
            Return _CardNumber
        End Get
        Set(ByVal value As String)
            _CardNumber = value
        End Set
    End Property

    Public Property ExpiryDate() As String
        Get
            Return _ExpiryDate
        End Get
        Set(ByVal value As String)
            _ExpiryDate = value
        End Set
    End Property

    Public Property BankAndBranch() As String
        Get
            Return _BankAndBranch
        End Get
        Set(ByVal value As String)
            _BankAndBranch = value
        End Set
    End Property

    Public Property AccountNumber() As String
        Get
            Return _AccountNumber
        End Get
        Set(ByVal value As String)
            _AccountNumber = value
        End Set
    End Property

    Public Property AccountName() As String
        Get
            Return _AccountName
        End Get
        Set(ByVal value As String)
            _AccountName = value
        End Set
    End Property

    Public Property PayElectronically() As String
        Get
            Return _PayElectronically
        End Get
        Set(ByVal value As String)
            _PayElectronically = value
        End Set
    End Property

    Public Property Particulars() As String
        Get
            Return _Particulars
        End Get
        Set(ByVal value As String)
            _Particulars = value
        End Set
    End Property

    Public Property Code() As String
        Get
            Return _Code
        End Get
        Set(ByVal value As String)
            _Code = value
        End Set
    End Property

    Public Property Reference() As String
        Get
            Return _Reference
        End Get
        Set(ByVal value As String)
            _Reference = value
        End Set
    End Property

    Public Property VolumeDiscount() As String
        Get
            Return _VolumeDiscount
        End Get
        Set(ByVal value As String)
            _VolumeDiscount = value
        End Set
    End Property

    Public Property PurchaseLayout() As String
        Get
            Return _PurchaseLayout
        End Get
        Set(ByVal value As String)
            _PurchaseLayout = value
        End Set
    End Property

    Public Property ExpenseAccount() As String
        Get
            Return _ExpenseAccount
        End Get
        Set(ByVal value As String)
            _ExpenseAccount = value
        End Set
    End Property

    Public Property PurchaseComment() As String
        Get
            Return _PurchaseComment
        End Get
        Set(ByVal value As String)
            _PurchaseComment = value
        End Set
    End Property

    Public Property ShippingMethod() As String
        Get
            Return _ShippingMethod
        End Get
        Set(ByVal value As String)
            _ShippingMethod = value
        End Set
    End Property

    Public Property PrintedForm() As String
        Get
            Return _PrintedForm
        End Get
        Set(ByVal value As String)
            _PrintedForm = value
        End Set
    End Property

    Public Property FreightTaxCode() As String
        Get
            Return _FreightTaxCode
        End Get
        Set(ByVal value As String)
            _FreightTaxCode = value
        End Set
    End Property

    Public Property UseSuppliersTaxCode() As String
        Get
            Return _UseSuppliersTaxCode
        End Get
        Set(ByVal value As String)
            _UseSuppliersTaxCode = value
        End Set
    End Property

    Public Property PaymentMemo() As String
        Get
            Return _PaymentMemo
        End Get
        Set(ByVal value As String)
            _PaymentMemo = value
        End Set
    End Property

    Public Property PurchaseDelivery() As String
        Get
            Return _PurchaseDelivery
        End Get
        Set(ByVal value As String)
            _PurchaseDelivery = value
        End Set
    End Property
    ''' <summary>
    ''' Load passes this value's text form to the base class, and the lookups below return values of
    ''' the same column.
    ''' </summary>
    Public Property RecordID() As String
        Get
            Return _RecordID
        End Get
        Set(ByVal value As String)
            _RecordID = value
        End Set
    End Property
    Public Overridable Property SupplierIDValues() As Dictionary(Of String, String)
        Get
            Return _SupplierIDValues
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            _SupplierIDValues = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this to Nothing makes the next GetRecordIDFromEmail reload from the database. A
    ''' dictionary set here must use the same "E:" and lower-case key form, or lookups miss.
    ''' GetRecordIDFromEmail reads the backing field directly, so an override of this property is
    ''' not consulted there.
    ''' </summary>
    Public Overridable Property SupplierEmailValues() As Dictionary(Of String, String)
        Get
            Return _SupplierEmailValues
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            _SupplierEmailValues = value
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' The defaults name the supplier source table, its record-ID column and the import table.
    ''' Subclasses or callers can point the same field layout at other tables.
    ''' </summary>
    Public Sub New(Optional ByVal sInputTable As String = "MYOB.Suppliers", Optional ByVal sRecordID As String = "CardRecordID", Optional ByVal sOutputTable As String = "Myob.Import_Supplier_Cards")
        MyBase.New(sInputTable, sRecordID, sOutputTable, Nothing)
        ' Each alias renames a source column to a property name here, for example TermsID becomes
        ' PaymentIsDue and InvoiceDeliveryID becomes PurchaseDelivery. The string starts with a
        ' comma because it is added after other columns in a select list. A new alias must use the
        ' exact property name.
        _TRANSLATION_FIELDS = ", LastName AS CoLastName, CardIdentification As CardID, IsInactive AS CardStatus, CurrencyID As CurrencyCode, CustomList1ID As CustomList1, CustomList2ID As CustomList2, CustomList3ID As CustomList3, TermsID As PaymentIsDue, TaxCodeID as TaxCode, PurchaseLayoutID as PurchaseLayout, PaymentNameOnCard AS NameOnCard, PaymentCardNumber AS CardNumber, PaymentexpirationDate AS ExpiryDate, freightTaxCodeID As FreightTaxCode, ExpenseAccountID AS ExpenseAccount, shippingMethodID AS ShippingMethod, UseSupplierTaxCode As UseSuppliersTaxCode, InvoiceDeliveryID As PurchaseDelivery, CardRecordID As RecordID"
    End Sub

    ''' <summary>
    ''' Callers pass either a numeric record ID or, with RecordID left at 0, a card ID to resolve
    ''' first. Load(42) goes straight to the base class with "42", while Load(0, "S001") first looks
    ''' up the record ID whose CardIdentification is "S001".
    ''' </summary>
    Public Overridable Function Load(Optional ByVal RecordID As Double = 0, Optional ByVal CardID As String = "") As Boolean
        If RecordID = 0 Then
            ' The helper's result is forced to Double so that the same CStr conversion below
            ' serves both paths.
            RecordID = CType(DatabaseFunctions.GetMyobFieldValue("MYOB.Suppliers", "CardIdentification", "CardRecordID", CardID), Double)
        End If
        ' CStr of a whole Double has no decimal part, so 42.0 is passed as "42".
        Return MyBase.Load(CStr(RecordID))
    End Function

    ''' <summary>
    ''' Returns one row per supplier and address pair. Because of the LEFT JOIN, a supplier with no
    ''' address still gives one row, with address columns null, and a supplier with three addresses
    ''' gives three rows.
    ''' </summary>
    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        ' The default order keeps all address rows of one card together and in Location order. A
        ' caller that supplies its own Ordering must include the ORDER BY keyword itself.
        If Ordering = "" Then
            Ordering = "ORDER BY MYOB.Suppliers.CardRecordID, Location"
        End If
        ' strCriteria is placed after the join as it is, so it must be a complete clause starting
        ' with WHERE, or be empty. The MakeSafe flag is not applied here.
        Return DatabaseFunctions.GetMYOBRecordset("SELECT * FROM MYOB.Suppliers LEFT JOIN MYOB.Address ON MYOB.Suppliers.CardRecordID = MYOB.Address.CardRecordID " & strCriteria & " " & Ordering & ";", 0)
    End Function

    ''' <summary>
    ''' Finds the first supplier whose CardIdentification ends with the header followed by the ID
    ''' zero-padded to seven digits. It returns the record ID as the raw field value, or "" when
    ''' nothing matches.
    ''' </summary>
    Public Overridable Function GetRecordID(ByVal supplierid As Integer, Optional ByVal SupplierHeader As String = "", Optional ByVal sCardID As String = "") As Object
        ' Worked example: supplierid 42 with header "S" gives "0000000" & "42" = "000000042",
        ' whose right seven characters are "0000042". The pattern becomes '%S0000042', which
        ' matches any ID ending that way. An ID longer than seven digits loses its leading digits,
        ' so 12345678 searches for "2345678". Quotes in the header are doubled so they stay inside
        ' the SQL literal.
        Dim rstData As ADODB.Recordset = DatabaseFunctions.GetMYOBRecordset("SELECT CardRecordID FROM MYOB.Suppliers WHERE CardIdentification LIKE '%" & Replace(SupplierHeader, "'", "''") & Right("0000000" & supplierid, 7) & "';", 0)
        If rstData.EOF = False Then
            ' With several matches, the first row in the database's own order is taken, since the
            ' query has no ORDER BY.
            GetRecordID = rstData.Fields("CardRecordID").Value
        Else
            GetRecordID = ""
        End If
    End Function

    ''' <summary>
    ''' Maps a CardIdentification to its CardRecordID through a lookup table that the caller owns.
    ''' The table is passed ByRef so it is built once on the first call, handed back, and reused
    ''' when the caller passes it in again. Any failure returns "", so a miss and an error look the
    ''' same here.
    ''' </summary>
    Public Overridable Function GetRecordIDFromSupplierID(ByVal supplierid As String, ByRef nvmSupplierValues As System.Collections.Specialized.NameValueCollection, Optional ByVal sCashCardID As String = "") As String
        Try
            ' The load runs only when the caller has no table yet and the inherited connection is
            ' set. Otherwise an existing table is used as it is, without being refreshed.
            If nvmSupplierValues Is Nothing AndAlso IsNothing(_ConnectedDatabase._Connection) = False Then
                ' Cards whose ID is '*None' are left out, so that ID never resolves.
                Dim rstData As ADODB.Recordset = DatabaseFunctions.GetMYOBRecordset("SELECT CardRecordID, CardIdentification FROM MYOB.Suppliers WHERE CardIdentification <> '*None' ORDER BY CardIdentification;", 0)
                If rstData.EOF = False Then
                    ' The collection is created only when at least one row exists. With an empty
                    ' result it stays Nothing, and the next call queries again. It is handed to
                    ' the caller before the loop runs, so a failure part-way leaves the caller
                    ' holding a partly filled table.
                    nvmSupplierValues = New System.Collections.Specialized.NameValueCollection
                    While rstData.EOF = False
                        ' NameValueCollection keys ignore case by default, so "s001" finds "S001".
                        ' A repeated CardIdentification does not replace the first entry. The
                        ' indexer then returns both record IDs joined by a comma, such as "12,34".
                        nvmSupplierValues.Add(rstData.Fields("CardIdentification").Value.ToString, rstData.Fields("CardRecordID").Value.ToString)
                        ' Processes pending window messages between rows, so the interface keeps
                        ' responding while a large supplier list loads.
                        Application.DoEvents()
                        rstData.MoveNext()
                        Application.DoEvents()
                    End While
                End If
            End If
            ' The result is "" when no table could be built, or when the ID is absent, since the
            ' indexer gives Nothing for a missing key.
            If nvmSupplierValues Is Nothing Then
                Return ""
            ElseIf IsNothing(nvmSupplierValues(supplierid)) = False Then
                Return nvmSupplierValues(supplierid)
            End If
            Return ""
        Catch ex As Exception

            ' Errors from the query or the loop end here and return "", which is the same result
            ' as a plain miss.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Resolves an e-mail address to a supplier's CardRecordID by looking it up case-insensitively
    ''' in a per-instance cache of every non-empty address e-mail.
    ''' </summary>
    Public Overridable Function GetRecordIDFromEmail(ByVal sEmailAddress As String) As String
        Try
            ' The dictionary is filled once per instance and reused for every lookup after that.
            ' It is never refreshed. It is kept only once fully loaded, so a load that throws
            ' part-way is tried again on the next call.
            ' An empty address falls back to this card's first e-mail. A Nothing argument also
            ' counts as empty here, because VB compares Nothing as equal to "".
            If sEmailAddress = "" Then
                sEmailAddress = _Address1Email
            End If
            If _SupplierEmailValues Is Nothing Then
                Dim oEmailValues As New Dictionary(Of String, String)
                ' Rows come sorted by CardRecordID and then Location. That order decides which
                ' card owns an address that appears more than once.
                Dim sSql As String = "SELECT CardRecordID, Email FROM MYOB.Address WHERE Email <> '' ORDER BY CardRecordID, Location;"
                Dim sqlData As ADODB.Recordset = GetRecordset(sSql)
                While sqlData.EOF = False
                    Try
                        oEmailValues.Add("E:" & sqlData.Fields("Email").Value.ToString.ToLower.Trim, sqlData.Fields("CardRecordID").Value.ToString)
                    Catch ex As Exception

                    End Try
                    sqlData.MoveNext()
                End While
                sqlData.Close()
                _SupplierEmailValues = oEmailValues
            End If
            ' The incoming address goes through the same lower-case and trim steps as the keys, so
            ' case and surrounding spaces do not affect a match.
            If _SupplierEmailValues.ContainsKey("E:" & sEmailAddress.ToLower.Trim) Then
                Return _SupplierEmailValues("E:" & sEmailAddress.ToLower.Trim)
            End If
            Return ""
        Catch ex As Exception

            ' A failure returns Nothing, while a miss returns "", so callers can tell the two
            ' apart. A Nothing address on a card with no e-mail throws at ToLower and ends up
            ' here.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies a supplier entity into this card and returns True only if every step ran without an
    ''' exception and no shipping address block failed. A failure does not undo anything: fields set
    ''' before it keep their new values.
    ''' </summary>
    Public Overridable Function LoadFromGESupplier(ByVal clGESupplier As GESupplierEntity) As Boolean
        Try
            Dim blnReturn As Boolean = True
            With clGESupplier
                ' VB's Trim function returns "" for Nothing, so a missing company name counts as
                ' blank here rather than throwing. The person's names are used only in that case.
                If Trim(.company_name).Length > 0 Then
                    CoLastName = .company_name
                Else
                    If Not IsNothing(.last_name) Then
                        CoLastName = .last_name
                    End If
                    If Not IsNothing(.first_name) Then
                        FirstName = .first_name
                    End If
                End If
                ' RecordID changes only when the entity carries an external ID, so an existing
                ' record ID survives an entity that lacks one.
                If Not IsNothing(.external_id) Then
                    RecordID = .external_id
                End If
                ' The next fields are copied unconditionally, so a Nothing in the entity clears
                ' the matching field.
                CardID = .entity_number
                TaxCode = .tax_code
                ShippingMethod = .shipping_method_name
                FreightTaxCode = .shipping_tax_code
                Address1Phone1 = .phone1
                Address1Phone2 = .phone2
                Address1Phone3 = .phone3
                Address1Fax = .fax
                Address1Website = .website
                PurchaseDelivery = .printing_status
                ' Runs whether or not a company name was used, so a company card can still get its
                ' first name as the contact. The billing address below may overwrite that contact.
                If Trim(.first_name).Length > 0 Then
                    Address1ContactName = .first_name
                End If
                ' The check is for Nothing only, so an empty billing e-mail still takes slot 1 and
                ' moves a supplier e-mail into slot 2. Example: billing "a@x", supplier "b@x"
                ' gives Address1 "a@x" and Address2 "b@x". No billing e-mail with supplier "b@x"
                ' gives Address1 "b@x".
                If Not IsNothing(.billing_email) Then
                    Address1Email = .billing_email
                    If Trim(.supplier_email).Length > 0 Then
                        Address2Email = .supplier_email
                    End If
                ElseIf Trim(.supplier_email).Length > 0 Then
                    Address1Email = .supplier_email
                End If

                ' The billing address always fills block 1. Its LoadAddress result is not checked,
                ' so only shipping blocks affect the return value.
                If Not IsNothing(.billing_address) Then
                    LoadAddress(1, .billing_address)
                End If
                ' The counter is raised before each use, so shipping addresses fill blocks 2 to 5
                ' whether or not a billing address exists. A Nothing shipping list makes the For
                ' Each throw, and the method returns False.
                Dim iCount As Integer = 1
                For Each clAddress As GEAddress In clGESupplier.shipping_addresses
                    iCount += 1
                    ' Only four shipping addresses fit. With six, blocks 2 to 5 take the first
                    ' four, and the last two are skipped without affecting the result.
                    If iCount < 6 Then
                        If LoadAddress(iCount, clAddress) = False Then
                            blnReturn = False
                        End If
                    End If
                Next
                ' Each terms value is copied only when present, so absent terms leave the existing
                ' values in place.
                If Not IsNothing(.supplier_terms) Then
                    With .supplier_terms
                        If Not IsNothing(.terms_of_payment) Then
                            PaymentIsDue = .terms_of_payment
                        End If
                        If Not IsNothing(.balance_due_days) Then
                            ' The value is forced through Integer and then stored as text, so 30
                            ' becomes "30". A value that cannot convert throws, ending the method
                            ' with False.
                            BalanceDueDays = CType(.balance_due_days, Integer)
                        End If
                        If Not IsNothing(.discount_days) Then
                            DiscountDays = CType(.discount_days, Integer)
                        End If
                        If Not IsNothing(.discount_percentage) Then
                            ' Converted through Double, so 2.5 is stored as "2.5" using the
                            ' current culture's decimal separator.
                            PercentDiscount = CType(.discount_percentage, Double)
                        End If
                    End With
                End If
            End With
            Return blnReturn
        Catch ex As Exception
            ' Any exception, including the conversions above and a Nothing shipping list, ends
            ' here.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills address block n from an address entity by setting Address{n} properties by name.
    ''' Phone, fax, e-mail, website and salutation in the block are left untouched.
    ''' </summary>
    Protected Overridable Function LoadAddress(ByVal iAddressNumber As Integer, ByVal clAddress As GEAddress) As Boolean
        Try
            ' The property name is built from the block number, so 3 sets "Address3AddressLine1"
            ' and so on. A number outside 1 to 5 names no property, so CallByName throws on this
            ' first call and nothing is set.
            CallByName(Me, "Address" & iAddressNumber & "AddressLine1", CallType.Set, clAddress.address_line_1)
            CallByName(Me, "Address" & iAddressNumber & "AddressLine2", CallType.Set, clAddress.address_line_2)
            CallByName(Me, "Address" & iAddressNumber & "AddressLine3", CallType.Set, clAddress.address_line_3)
            CallByName(Me, "Address" & iAddressNumber & "AddressLine4", CallType.Set, clAddress.address_line_4)
            CallByName(Me, "Address" & iAddressNumber & "City", CallType.Set, clAddress.city_name)
            CallByName(Me, "Address" & iAddressNumber & "PostCode", CallType.Set, clAddress.post_code)
            CallByName(Me, "Address" & iAddressNumber & "Country", CallType.Set, clAddress.country_name)
            CallByName(Me, "Address" & iAddressNumber & "State", CallType.Set, clAddress.state_name)
            CallByName(Me, "Address" & iAddressNumber & "ContactName", CallType.Set, clAddress.attn_name)
            Return True
        Catch ex As Exception
            ' A failure part-way keeps the properties already set, so a block can end up partly
            ' filled.
            Return False
        End Try
    End Function

#End Region

End Class
End Namespace
