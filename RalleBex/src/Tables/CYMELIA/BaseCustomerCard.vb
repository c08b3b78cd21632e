' Holds one customer card as a flat set of string properties and moves it between three shapes:
' rows from the customers source table (read through the inherited loader and the alias list set
' in the constructor), a GECustomerEntity copied in by LoadFromGECustomer, and recordsets returned
' by the query helpers. LoadFromGECustomer fills the name, contact and terms fields and hands the
' billing address and up to four shipping addresses to LoadAddress. LoadAddress writes the five
' numbered address slots by building property names at run time, so the Address{n}{Part} naming is
' part of how the code works. GetRecordIDFromCustID builds a card-identification-to-record-ID
' dictionary on first use and keeps it in a field that two properties and a getter/setter pair
' also reach. Apart from GetRecords, the query methods catch exceptions and return Nothing, "0",
' "" or False instead of raising.
Imports MyTables
Imports RalleBex.Common
Imports RalleBex.Tables.GenericEntites


Namespace Tables.CYMELIA

    ''' <summary>
    ''' The constructor passes the source table, key column and output table to the inherited table
    ''' class. Load and the query helpers then call inherited members such as GetMYOBRecordset,
    ''' GetMyobFieldValue, SafeName and _ConnectedDatabase.
    ''' </summary>
    Public Class BaseCustomerCard
        Inherits MYOB_Table

        ''' <summary>
        ''' Every field here is a String except the two dictionaries further down, so counts,
        ''' percentages and limits are kept as text. LoadFromGECustomer assigns Nullable values such
        ''' as a balance_due_days of 30, and these are stored as "30". _CoLastName holds either a
        ''' company name or a person's surname, depending on which one LoadFromGECustomer found.
        ''' </summary>
        Protected _CoLastName As String
        Protected _FirstName As String
        ''' <summary>
        ''' _CardID is the card identification text that is matched against the CardIdentification
        ''' column. It is separate from _RecordID, the key that Load passes to the inherited loader.
        ''' </summary>
        Protected _CardID As String
        ''' <summary>
        ''' The constructor's alias list maps the IsInactive column onto CardStatus, so this field
        ''' carries that flag's value as text.
        ''' </summary>
        Protected _CardStatus As String


        ''' <summary>
        ''' Filled from the CurrencyID column through the constructor's alias list. Nothing in
        ''' LoadFromGECustomer sets it.
        ''' </summary>
        Protected _CurrencyCode As String

        ''' <summary>
        ''' The fields for address slot 1 start here. Slots 2 to 5 repeat the same sixteen parts in
        ''' the same order. LoadFromGECustomer fills slot 1 from the billing address and slots 2 to
        ''' 5 from the shipping addresses, in list order.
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

        ''' <summary>
        ''' Slot 2 takes the first shipping address. It can also take the customer email, but only
        ''' when a billing email is present.
        ''' </summary>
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

        ''' <summary>
        ''' Slot 3 takes the second shipping address, if there is one.
        ''' </summary>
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

        ''' <summary>
        ''' Slot 4 takes the third shipping address, if there is one.
        ''' </summary>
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

        ''' <summary>
        ''' Slot 5 is the last slot and takes the fourth shipping address. Any fifth or later
        ''' shipping address is counted by the loop in LoadFromGECustomer but never stored.
        ''' </summary>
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

        ''' <summary>
        ''' The alias list fills CustomList1 to 3 from the CustomList1ID to CustomList3ID columns.
        ''' GetRecords, by contrast, returns the matching CustomListText under these same three
        ''' names. The value therefore depends on which path produced the data.
        ''' </summary>
        Protected _CustomList1 As String

        Protected _CustomList2 As String

        Protected _CustomList3 As String

        Protected _CustomField1 As String

        Protected _CustomField2 As String

        Protected _CustomField3 As String

        Protected _BillingRate As String

        ''' <summary>
        ''' Filled from the TermsID column through the alias list, or from
        ''' customer_terms.terms_of_payment in LoadFromGECustomer when that is not Nothing.
        ''' </summary>
        Protected _PaymentIsDue As String

        ''' <summary>
        ''' _DiscountDays, _BalanceDueDays and _PercentDiscount are set only from the matching
        ''' customer_terms members, and only when each one has a value. A missing member leaves the
        ''' previous text in place.
        ''' </summary>
        Protected _DiscountDays As String

        Protected _BalanceDueDays As String

        Protected _PercentDiscount As String

        Protected _PercentMonthlyCharge As String

        ''' <summary>
        ''' Filled from TaxCodeID through the alias list, or copied from tax_code, which may be
        ''' Nothing.
        ''' </summary>
        Protected _TaxCode As String

        Protected _CreditLimit As String

        Protected _TaxIDNumber As String

        Protected _VolumeDiscount As String

        Protected _SaleLayout As String

        ''' <summary>
        ''' Holds digits copied from a numeric price_level, an index from "1" to "6" mapped from PLA
        ''' to PLF, or Nothing for any other text.
        ''' </summary>
        Protected _ItemPriceLevel As String

        Protected _PaymentMethod As String

        Protected _PaymentNotes As String

        ''' <summary>
        ''' _NameOnCard through _AccountName are aliased from the Payment* columns in the
        ''' constructor. LoadFromGECustomer never assigns them.
        ''' </summary>
        Protected _NameOnCard As String

        Protected _CardNumber As String

        Protected _ExpiryDate As String

        Protected _BankAndBranch As String

        Protected _AccountNumber As String

        Protected _AccountName As String

        ''' <summary>
        ''' Aliased from incomeAccountID. No code in this class writes it directly.
        ''' </summary>
        Protected _IncomeAccount As String

        Protected _Salesperson As String

        Protected _SalespersonCardID As String

        Protected _SaleComment As String

        ''' <summary>
        ''' Aliased from shippingMethodID when loaded from the table, but LoadFromGECustomer writes
        ''' shipping_method_name into it.
        ''' </summary>
        Protected _ShippingMethod As String

        Protected _PrintedForm As String

        ''' <summary>
        ''' Aliased from freightTaxCodeID, or copied from the entity's shipping_tax_code.
        ''' </summary>
        Protected _FreightTaxCode As String

        ''' <summary>
        ''' Filled from the UseCustomerTaxCode column through the alias list; that column name has
        ''' no "s".
        ''' </summary>
        Protected _UseCustomersTaxCode As String

        Protected _ReceiptMemo As String

        ''' <summary>
        ''' Aliased from InvoiceDeliveryID, or copied from the entity's printing_status.
        ''' </summary>
        Protected _InvoiceDelivery As String

        ''' <summary>
        ''' The record key, exposed through the CardRecordID property; this class has no property
        ''' named RecordID. The alias list maps the CardRecordID column to the name RecordID.
        ''' </summary>
        Protected _RecordID As String

        ''' <summary>
        ''' Lazily built map from card identification to record ID, read by GetRecordIDFromCustID.
        ''' Nothing means it has not been loaded yet. It can be replaced from outside through
        ''' _CustIDValues, CustIDValues or setCustIDValues.
        ''' </summary>
        Protected __CustIDValues As Dictionary(Of String, String)
        ''' <summary>
        ''' Has the same access pattern as __CustIDValues: an underscore-named property, an
        ''' overridable property and a getter/setter pair all reach this one field.
        ''' </summary>
        Protected __CustEmailValues As Dictionary(Of String, String)

        ''' <summary>
        ''' Works on the same field as CustIDValues and the getCustIDValues/setCustIDValues pair.
        ''' Assigning Nothing makes the next GetRecordIDFromCustID call reload the map when a
        ''' connection exists. Assigning a dictionary makes that call use it without querying.
        ''' </summary>
        Public Property _CustIDValues As Dictionary(Of String, String)
            Get
                Return __CustIDValues
            End Get
            Set(value As Dictionary(Of String, String))
                __CustIDValues = value
            End Set
        End Property

        ''' <summary>
        ''' Works on the same field as CustEmailValues and getCustEmailValues/setCustEmailValues. A
        ''' change made through one of them is seen by the others at once.
        ''' </summary>
        Public Property _CustEmailValues As Dictionary(Of String, String)
            Get
                Return __CustEmailValues
            End Get
            Set(value As Dictionary(Of String, String))
                __CustEmailValues = value
            End Set
        End Property

        ''' <summary>
        ''' The card properties are plain pass-throughs, but they are Overridable.
        ''' LoadFromGECustomer and LoadAddress write through these properties rather than the
        ''' fields, so a derived class that overrides a setter sees every value those loaders
        ''' assign.
        ''' </summary>
        Public Overridable Property CoLastName As String
            Get
                Return _CoLastName
            End Get
            Set(value As String)
                _CoLastName = value
            End Set
        End Property

        Public Overridable Property FirstName As String
            Get
                Return _FirstName
            End Get
            Set(value As String)
                _FirstName = value
            End Set
        End Property

        ''' <summary>
        ''' LoadFromGECustomer sets this from entity_number, even when that is Nothing. Inside Load,
        ''' the parameter named CardID hides this property.
        ''' </summary>
        Public Overridable Property CardID As String
            Get
                Return _CardID
            End Get
            Set(value As String)
                _CardID = value
            End Set
        End Property

        Public Overridable Property CardStatus As String
            Get
                Return _CardStatus
            End Get
            Set(value As String)
                _CardStatus = value
            End Set
        End Property
        ''' <summary>
        ''' This is the public face of _RecordID. LoadFromGECustomer sets it from external_id, and
        ''' GetAddresses falls back to it when called with 0.
        ''' </summary>
        Public Overridable Property CardRecordID As String
            Get
                Return _RecordID
            End Get
            Set(value As String)
                _RecordID = value
            End Set
        End Property
        Public Overridable Property CurrencyCode As String
            Get
                Return _CurrencyCode
            End Get
            Set(value As String)
                _CurrencyCode = value
            End Set
        End Property

        ''' <summary>
        ''' LoadAddress reaches this property and its counterparts by building the name "Address"
        ''' &amp; n &amp; part at run time. Renaming any Address{n} property therefore breaks those
        ''' writes without a compile error, and LoadAddress's catch turns the failure into a False
        ''' result.
        ''' </summary>
        Public Overridable Property Address1AddressLine1 As String
            Get
                Return _Address1AddressLine1
            End Get
            Set(value As String)
                _Address1AddressLine1 = value
            End Set
        End Property

        Public Overridable Property Address1AddressLine2 As String
            Get
                Return _Address1AddressLine2
            End Get
            Set(value As String)
                _Address1AddressLine2 = value
            End Set
        End Property

        Public Overridable Property Address1AddressLine3 As String
            Get
                Return _Address1AddressLine3
            End Get
            Set(value As String)
                _Address1AddressLine3 = value
            End Set
        End Property

        Public Overridable Property Address1AddressLine4 As String
            Get
                Return _Address1AddressLine4
            End Get
            Set(value As String)
                _Address1AddressLine4 = value
            End Set
        End Property

        Public Overridable Property Address1City As String
            Get
                Return _Address1City
            End Get
            Set(value As String)
                _Address1City = value
            End Set
        End Property

        Public Overridable Property Address1State As String
            Get
                Return _Address1State
            End Get
            Set(value As String)
                _Address1State = value
            End Set
        End Property

        Public Overridable Property Address1PostCode As String
            Get
                Return _Address1PostCode
            End Get
            Set(value As String)
                _Address1PostCode = value
            End Set
        End Property

        Public Overridable Property Address1Country As String
            Get
                Return _Address1Country
            End Get
            Set(value As String)
                _Address1Country = value
            End Set
        End Property

        Public Overridable Property Address1Phone1 As String
            Get
                Return _Address1Phone1
            End Get
            Set(value As String)
                _Address1Phone1 = value
            End Set
        End Property

        Public Overridable Property Address1Phone2 As String
            Get
                Return _Address1Phone2
            End Get
            Set(value As String)
                _Address1Phone2 = value
            End Set
        End Property

        Public Overridable Property Address1Phone3 As String
            Get
                Return _Address1Phone3
            End Get
            Set(value As String)
                _Address1Phone3 = value
            End Set
        End Property

        Public Overridable Property Address1Fax As String
            Get
                Return _Address1Fax
            End Get
            Set(value As String)
                _Address1Fax = value
            End Set
        End Property

        ''' <summary>
        ''' Takes billing_email when that is not Nothing, even if it is blank. Otherwise it takes a
        ''' non-blank customer_email. LoadAddress never touches the email, phone, fax, website or
        ''' salutation parts, so these values survive address loading.
        ''' </summary>
        Public Overridable Property Address1Email As String
            Get
                Return _Address1Email
            End Get
            Set(value As String)
                _Address1Email = value
            End Set
        End Property

        Public Overridable Property Address1Website As String
            Get
                Return _Address1Website
            End Get
            Set(value As String)
                _Address1Website = value
            End Set
        End Property

        ''' <summary>
        ''' LoadFromGECustomer first sets this to first_name. It is then overwritten by the billing
        ''' address's attn_name, because LoadAddress(1, ...) runs later in the same method.
        ''' </summary>
        Public Overridable Property Address1ContactName As String
            Get
                Return _Address1ContactName
            End Get
            Set(value As String)
                _Address1ContactName = value
            End Set
        End Property

        Public Overridable Property Address1Salutation As String
            Get
                Return _Address1Salutation
            End Get
            Set(value As String)
                _Address1Salutation = value
            End Set
        End Property

        Public Overridable Property Address2AddressLine1 As String
            Get
                Return _Address2AddressLine1
            End Get
            Set(value As String)
                _Address2AddressLine1 = value
            End Set
        End Property

        Public Overridable Property Address2AddressLine2 As String
            Get
                Return _Address2AddressLine2
            End Get
            Set(value As String)
                _Address2AddressLine2 = value
            End Set
        End Property

        Public Overridable Property Address2AddressLine3 As String
            Get
                Return _Address2AddressLine3
            End Get
            Set(value As String)
                _Address2AddressLine3 = value
            End Set
        End Property

        Public Overridable Property Address2AddressLine4 As String
            Get
                Return _Address2AddressLine4
            End Get
            Set(value As String)
                _Address2AddressLine4 = value
            End Set
        End Property

        Public Overridable Property Address2City As String
            Get
                Return _Address2City
            End Get
            Set(value As String)
                _Address2City = value
            End Set
        End Property

        Public Overridable Property Address2State As String
            Get
                Return _Address2State
            End Get
            Set(value As String)
                _Address2State = value
            End Set
        End Property

        Public Overridable Property Address2PostCode As String
            Get
                Return _Address2PostCode
            End Get
            Set(value As String)
                _Address2PostCode = value
            End Set
        End Property

        Public Overridable Property Address2Country As String
            Get
                Return _Address2Country
            End Get
            Set(value As String)
                _Address2Country = value
            End Set
        End Property

        Public Overridable Property Address2Phone1 As String
            Get
                Return _Address2Phone1
            End Get
            Set(value As String)
                _Address2Phone1 = value
            End Set
        End Property

        Public Overridable Property Address2Phone2 As String
            Get
                Return _Address2Phone2
            End Get
            Set(value As String)
                _Address2Phone2 = value
            End Set
        End Property

        Public Overridable Property Address2Phone3 As String
            Get
                Return _Address2Phone3
            End Get
            Set(value As String)
                _Address2Phone3 = value
            End Set
        End Property

        Public Overridable Property Address2Fax As String
            Get
                Return _Address2Fax
            End Get
            Set(value As String)
                _Address2Fax = value
            End Set
        End Property

        ''' <summary>
        ''' Set only when the entity has both a billing email and a non-blank customer email. The
        ''' customer email then moves here instead of into slot 1.
        ''' </summary>
        Public Overridable Property Address2Email As String
            Get
                Return _Address2Email
            End Get
            Set(value As String)
                _Address2Email = value
            End Set
        End Property

        Public Overridable Property Address2Website As String
            Get
                Return _Address2Website
            End Get
            Set(value As String)
                _Address2Website = value
            End Set
        End Property

        Public Overridable Property Address2ContactName As String
            Get
                Return _Address2ContactName
            End Get
            Set(value As String)
                _Address2ContactName = value
            End Set
        End Property

        Public Overridable Property Address2Salutation As String
            Get
                Return _Address2Salutation
            End Get
            Set(value As String)
                _Address2Salutation = value
            End Set
        End Property

        Public Overridable Property Address3AddressLine1 As String
            Get
                Return _Address3AddressLine1
            End Get
            Set(value As String)
                _Address3AddressLine1 = value
            End Set
        End Property

        Public Overridable Property Address3AddressLine2 As String
            Get
                Return _Address3AddressLine2
            End Get
            Set(value As String)
                _Address3AddressLine2 = value
            End Set
        End Property

        Public Overridable Property Address3AddressLine3 As String
            Get
                Return _Address3AddressLine3
            End Get
            Set(value As String)
                _Address3AddressLine3 = value
            End Set
        End Property

        Public Overridable Property Address3AddressLine4 As String
            Get
                Return _Address3AddressLine4
            End Get
            Set(value As String)
                _Address3AddressLine4 = value
            End Set
        End Property

        Public Overridable Property Address3City As String
            Get
                Return _Address3City
            End Get
            Set(value As String)
                _Address3City = value
            End Set
        End Property

        Public Overridable Property Address3State As String
            Get
                Return _Address3State
            End Get
            Set(value As String)
                _Address3State = value
            End Set
        End Property

        Public Overridable Property Address3PostCode As String
            Get
                Return _Address3PostCode
            End Get
            Set(value As String)
                _Address3PostCode = value
            End Set
        End Property

        Public Overridable Property Address3Country As String
            Get
                Return _Address3Country
            End Get
            Set(value As String)
                _Address3Country = value
            End Set
        End Property

        Public Overridable Property Address3Phone1 As String
            Get
                Return _Address3Phone1
            End Get
            Set(value As String)
                _Address3Phone1 = value
            End Set
        End Property

        Public Overridable Property Address3Phone2 As String
            Get
                Return _Address3Phone2
            End Get
            Set(value As String)
                _Address3Phone2 = value
            End Set
        End Property

        Public Overridable Property Address3Phone3 As String
            Get
                Return _Address3Phone3
            End Get
            Set(value As String)
                _Address3Phone3 = value
            End Set
        End Property

        Public Overridable Property Address3Fax As String
            Get
                Return _Address3Fax
            End Get
            Set(value As String)
                _Address3Fax = value
            End Set
        End Property

        Public Overridable Property Address3Email As String
            Get
                Return _Address3Email
            End Get
            Set(value As String)
                _Address3Email = value
            End Set
        End Property

        Public Overridable Property Address3Website As String
            Get
                Return _Address3Website
            End Get
            Set(value As String)
                _Address3Website = value
            End Set
        End Property

        Public Overridable Property Address3ContactName As String
            Get
                Return _Address3ContactName
            End Get
            Set(value As String)
                _Address3ContactName = value
            End Set
        End Property

        Public Overridable Property Address3Salutation As String
            Get
                Return _Address3Salutation
            End Get
            Set(value As String)
                _Address3Salutation = value
            End Set
        End Property

        Public Overridable Property Address4AddressLine1 As String
            Get
                Return _Address4AddressLine1
            End Get
            Set(value As String)
                _Address4AddressLine1 = value
            End Set
        End Property

        Public Overridable Property Address4AddressLine2 As String
            Get
                Return _Address4AddressLine2
            End Get
            Set(value As String)
                _Address4AddressLine2 = value
            End Set
        End Property

        Public Overridable Property Address4AddressLine3 As String
            Get
                Return _Address4AddressLine3
            End Get
            Set(value As String)
                _Address4AddressLine3 = value
            End Set
        End Property

        Public Overridable Property Address4AddressLine4 As String
            Get
                Return _Address4AddressLine4
            End Get
            Set(value As String)
                _Address4AddressLine4 = value
            End Set
        End Property

        Public Overridable Property Address4City As String
            Get
                Return _Address4City
            End Get
            Set(value As String)
                _Address4City = value
            End Set
        End Property

        Public Overridable Property Address4State As String
            Get
                Return _Address4State
            End Get
            Set(value As String)
                _Address4State = value
            End Set
        End Property

        Public Overridable Property Address4PostCode As String
            Get
                Return _Address4PostCode
            End Get
            Set(value As String)
                _Address4PostCode = value
            End Set
        End Property

        Public Overridable Property Address4Country As String
            Get
                Return _Address4Country
            End Get
            Set(value As String)
                _Address4Country = value
            End Set
        End Property

        Public Overridable Property Address4Phone1 As String
            Get
                Return _Address4Phone1
            End Get
            Set(value As String)
                _Address4Phone1 = value
            End Set
        End Property

        Public Overridable Property Address4Phone2 As String
            Get
                Return _Address4Phone2
            End Get
            Set(value As String)
                _Address4Phone2 = value
            End Set
        End Property

        Public Overridable Property Address4Phone3 As String
            Get
                Return _Address4Phone3
            End Get
            Set(value As String)
                _Address4Phone3 = value
            End Set
        End Property

        Public Overridable Property Address4Fax As String
            Get
                Return _Address4Fax
            End Get
            Set(value As String)
                _Address4Fax = value
            End Set
        End Property

        Public Overridable Property Address4Email As String
            Get
                Return _Address4Email
            End Get
            Set(value As String)
                _Address4Email = value
            End Set
        End Property

        Public Overridable Property Address4Website As String
            Get
                Return _Address4Website
            End Get
            Set(value As String)
                _Address4Website = value
            End Set
        End Property

        Public Overridable Property Address4ContactName As String
            Get
                Return _Address4ContactName
            End Get
            Set(value As String)
                _Address4ContactName = value
            End Set
        End Property

        Public Overridable Property Address4Salutation As String
            Get
                Return _Address4Salutation
            End Get
            Set(value As String)
                _Address4Salutation = value
            End Set
        End Property

        Public Overridable Property Address5AddressLine1 As String
            Get
                Return _Address5AddressLine1
            End Get
            Set(value As String)
                _Address5AddressLine1 = value
            End Set
        End Property

        Public Overridable Property Address5AddressLine2 As String
            Get
                Return _Address5AddressLine2
            End Get
            Set(value As String)
                _Address5AddressLine2 = value
            End Set
        End Property

        Public Overridable Property Address5AddressLine3 As String
            Get
                Return _Address5AddressLine3
            End Get
            Set(value As String)
                _Address5AddressLine3 = value
            End Set
        End Property

        Public Overridable Property Address5AddressLine4 As String
            Get
                Return _Address5AddressLine4
            End Get
            Set(value As String)
                _Address5AddressLine4 = value
            End Set
        End Property

        Public Overridable Property Address5City As String
            Get
                Return _Address5City
            End Get
            Set(value As String)
                _Address5City = value
            End Set
        End Property

        Public Overridable Property Address5State As String
            Get
                Return _Address5State
            End Get
            Set(value As String)
                _Address5State = value
            End Set
        End Property

        Public Overridable Property Address5PostCode As String
            Get
                Return _Address5PostCode
            End Get
            Set(value As String)
                _Address5PostCode = value
            End Set
        End Property

        Public Overridable Property Address5Country As String
            Get
                Return _Address5Country
            End Get
            Set(value As String)
                _Address5Country = value
            End Set
        End Property

        Public Overridable Property Address5Phone1 As String
            Get
                Return _Address5Phone1
            End Get
            Set(value As String)
                _Address5Phone1 = value
            End Set
        End Property

        Public Overridable Property Address5Phone2 As String
            Get
                Return _Address5Phone2
            End Get
            Set(value As String)
                _Address5Phone2 = value
            End Set
        End Property

        Public Overridable Property Address5Phone3 As String
            Get
                Return _Address5Phone3
            End Get
            Set(value As String)
                _Address5Phone3 = value
            End Set
        End Property

        Public Overridable Property Address5Fax As String
            Get
                Return _Address5Fax
            End Get
            Set(value As String)
                _Address5Fax = value
            End Set
        End Property

        Public Overridable Property Address5Email As String
            Get
                Return _Address5Email
            End Get
            Set(value As String)
                _Address5Email = value
            End Set
        End Property

        Public Overridable Property Address5Website As String
            Get
                Return _Address5Website
            End Get
            Set(value As String)
                _Address5Website = value
            End Set
        End Property

        Public Overridable Property Address5ContactName As String
            Get
                Return _Address5ContactName
            End Get
            Set(value As String)
                _Address5ContactName = value
            End Set
        End Property

        Public Overridable Property Address5Salutation As String
            Get
                Return _Address5Salutation
            End Get
            Set(value As String)
                _Address5Salutation = value
            End Set
        End Property

        Public Overridable Property Picture As String
            Get
                Return _Picture
            End Get
            Set(value As String)
                _Picture = value
            End Set
        End Property

        Public Overridable Property Notes As String
            Get
                Return _Notes
            End Get
            Set(value As String)
                _Notes = value
            End Set
        End Property

        Public Overridable Property Identifiers As String
            Get
                Return _Identifiers
            End Get
            Set(value As String)
                _Identifiers = value
            End Set
        End Property

        Public Overridable Property CustomList1 As String
            Get
                Return _CustomList1
            End Get
            Set(value As String)
                _CustomList1 = value
            End Set
        End Property

        Public Overridable Property CustomList2 As String
            Get
                Return _CustomList2
            End Get
            Set(value As String)
                _CustomList2 = value
            End Set
        End Property

        Public Overridable Property CustomList3 As String
            Get
                Return _CustomList3
            End Get
            Set(value As String)
                _CustomList3 = value
            End Set
        End Property

        Public Overridable Property CustomField1 As String
            Get
                Return _CustomField1
            End Get
            Set(value As String)
                _CustomField1 = value
            End Set
        End Property

        Public Overridable Property CustomField2 As String
            Get
                Return _CustomField2
            End Get
            Set(value As String)
                _CustomField2 = value
            End Set
        End Property

        Public Overridable Property CustomField3 As String
            Get
                Return _CustomField3
            End Get
            Set(value As String)
                _CustomField3 = value
            End Set
        End Property

        Public Overridable Property BillingRate As String
            Get
                Return _BillingRate
            End Get
            Set(value As String)
                _BillingRate = value
            End Set
        End Property

        Public Overridable Property PaymentIsDue As String
            Get
                Return _PaymentIsDue
            End Get
            Set(value As String)
                _PaymentIsDue = value
            End Set
        End Property

        Public Overridable Property DiscountDays As String
            Get
                Return _DiscountDays
            End Get
            Set(value As String)
                _DiscountDays = value
            End Set
        End Property

        Public Overridable Property BalanceDueDays As String
            Get
                Return _BalanceDueDays
            End Get
            Set(value As String)
                _BalanceDueDays = value
            End Set
        End Property

        Public Overridable Property PercentDiscount As String
            Get
                Return _PercentDiscount
            End Get
            Set(value As String)
                _PercentDiscount = value
            End Set
        End Property

        Public Overridable Property PercentMonthlyCharge As String
            Get
                Return _PercentMonthlyCharge
            End Get
            Set(value As String)
                _PercentMonthlyCharge = value
            End Set
        End Property

        Public Overridable Property TaxCode As String
            Get
                Return _TaxCode
            End Get
            Set(value As String)
                _TaxCode = value
            End Set
        End Property

        Public Overridable Property CreditLimit As String
            Get
                Return _CreditLimit
            End Get
            Set(value As String)
                _CreditLimit = value
            End Set
        End Property

        Public Overridable Property TaxIDNumber As String
            Get
                Return _TaxIDNumber
            End Get
            Set(value As String)
                _TaxIDNumber = value
            End Set
        End Property

        Public Overridable Property VolumeDiscount As String
            Get
                Return _VolumeDiscount
            End Get
            Set(value As String)
                _VolumeDiscount = value
            End Set
        End Property

        Public Overridable Property SaleLayout As String
            Get
                Return _SaleLayout
            End Get
            Set(value As String)
                _SaleLayout = value
            End Set
        End Property

        Public Overridable Property ItemPriceLevel As String
            Get
                Return _ItemPriceLevel
            End Get
            Set(value As String)
                _ItemPriceLevel = value
            End Set
        End Property

        Public Overridable Property PaymentMethod As String
            Get
                Return _PaymentMethod
            End Get
            Set(value As String)
                _PaymentMethod = value
            End Set
        End Property

        Public Overridable Property PaymentNotes As String
            Get
                Return _PaymentNotes
            End Get
            Set(value As String)
                _PaymentNotes = value
            End Set
        End Property

        Public Overridable Property NameOnCard As String
            Get
                Return _NameOnCard
            End Get
            Set(value As String)
                _NameOnCard = value
            End Set
        End Property

        Public Overridable Property CardNumber As String
            Get
                Return _CardNumber
            End Get
            Set(value As String)
                _CardNumber = value
            End Set
        End Property

        Public Overridable Property ExpiryDate As String
            Get
                Return _ExpiryDate
            End Get
            Set(value As String)
                _ExpiryDate = value
            End Set
        End Property

        Public Overridable Property BankAndBranch As String
            Get
                Return _BankAndBranch
            End Get
            Set(value As String)
                _BankAndBranch = value
            End Set
        End Property

        Public Overridable Property AccountNumber As String
            Get
                Return _AccountNumber
            End Get
            Set(value As String)
                _AccountNumber = value
            End Set
        End Property

        Public Overridable Property AccountName As String
            Get
                Return _AccountName
            End Get
            Set(value As String)
                _AccountName = value
            End Set
        End Property

        Public Overridable Property IncomeAccount As String
            Get
                Return _IncomeAccount
            End Get
            Set(value As String)
                _IncomeAccount = value
            End Set
        End Property

        Public Overridable Property Salesperson As String
            Get
                Return _Salesperson
            End Get
            Set(value As String)
                _Salesperson = value
            End Set
        End Property

        Public Overridable Property SalespersonCardID As String
            Get
                Return _SalespersonCardID
            End Get
            Set(value As String)
                _SalespersonCardID = value
            End Set
        End Property
        Public Overridable Property SaleComment As String
            Get
                Return _SaleComment
            End Get
            Set(value As String)
                _SaleComment = value
            End Set
        End Property

        Public Overridable Property ShippingMethod As String
            Get
                Return _ShippingMethod
            End Get
            Set(value As String)
                _ShippingMethod = value
            End Set
        End Property

        Public Overridable Property PrintedForm As String
            Get
                Return _PrintedForm
            End Get
            Set(value As String)
                _PrintedForm = value
            End Set
        End Property

        Public Overridable Property FreightTaxCode As String
            Get
                Return _FreightTaxCode
            End Get
            Set(value As String)
                _FreightTaxCode = value
            End Set
        End Property

        Public Overridable Property UseCustomersTaxCode As String
            Get
                Return _UseCustomersTaxCode
            End Get
            Set(value As String)
                _UseCustomersTaxCode = value
            End Set
        End Property

        Public Overridable Property ReceiptMemo As String
            Get
                Return _ReceiptMemo
            End Get
            Set(value As String)
                _ReceiptMemo = value
            End Set
        End Property

        Public Overridable Property InvoiceDelivery As String
            Get
                Return _InvoiceDelivery
            End Get
            Set(value As String)
                _InvoiceDelivery = value
            End Set
        End Property

        ''' <summary>
        ''' An overridable view of the same field as _CustIDValues. Overriding it does not change
        ''' what GetRecordIDFromCustID reads, because that method uses the field directly.
        ''' </summary>
        Public Overridable Property CustIDValues As Dictionary(Of String, String)
            Get
                Return __CustIDValues
            End Get
            Set(value As Dictionary(Of String, String))
                __CustIDValues = value
            End Set
        End Property

        ''' <summary>
        ''' An overridable view of the field behind _CustEmailValues. The same override caveat
        ''' applies as for CustIDValues.
        ''' </summary>
        Public Overridable Property CustEmailValues As Dictionary(Of String, String)
            Get
                Return __CustEmailValues
            End Get
            Set(value As Dictionary(Of String, String))
                __CustEmailValues = value
            End Set
        End Property

        ''' <summary>
        ''' The defaults name the source table, its key column and the output table. A derived class
        ''' can point the same card logic at other tables by passing its own names.
        ''' </summary>
        Public Sub New(Optional ByVal sInputTable As String = "MYOB.Customers", Optional ByVal sRecordID As String = "CardRecordID", Optional ByVal sOutputTable As String = "Myob.Import_Customer_Cards")
            MyBase.New(sInputTable, sRecordID, sOutputTable)
            ' Assigned after the base constructor has run, so this alias list is in place for any
            ' later load. Each "column AS name" pair renames a source column to one of this
            ' class's property names, for example TermsID to PaymentIsDue. The leading comma lets
            ' the list follow another column list directly.
            _TRANSLATION_FIELDS = ", LastName AS CoLastName, CardIdentification As CardID, IsInactive AS CardStatus, CurrencyID As CurrencyCode, CustomList1ID As CustomList1, CustomList2ID As CustomList2, CustomList3ID As CustomList3, TermsID As PaymentIsDue, TaxCodeID as TaxCode, SaleLayoutID as SaleLayout, priceLevelID as ItemPriceLevel, PaymentNameOnCard AS NameOnCard, PaymentCardNumber AS CardNumber, PaymentexpirationDate AS ExpiryDate, PaymentBankBranch AS BankAndBranch, PaymentBankAccountNumber AS AccountNumber, PaymentBankAccountName AS AccountName, freightTaxCodeID As FreightTaxCode, incomeAccountID AS IncomeAccount, shippingMethodID AS ShippingMethod, UseCustomerTaxCode As UseCustomersTaxCode, InvoiceDeliveryID As InvoiceDelivery, CardRecordID As RecordID"
        End Sub

        ''' <summary>
        ''' Loads one card either by record key or, when the key is 0, by looking up the card
        ''' identification first.
        ''' </summary>
        Public Overridable Overloads Function Load(Optional ByVal RecordID As Double = 0, Optional ByVal CardID As String = "") As Boolean
            Try
                ' A RecordID of 0 means "not given", so the lookup by CardID decides which record
                ' is loaded.
                If RecordID = 0 Then
                    ' Val reads only leading digits from the looked-up text: "123" gives 123, and
                    ' text with no leading digits gives 0. A result of 0 is passed on to the
                    ' inherited loader unchanged.
                    RecordID = Val(GetMyobFieldValue("MYOB.Customers", "CardIdentification", "CardRecordID", CardID))
                End If
                MyBase.Load(RecordID)
                ' True means only that no exception was thrown; the inherited Load's own outcome
                ' is not checked. Any exception, from the lookup or from the load, gives False.
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Overridable Function setCardID(ByVal sInternalID As String, ByVal sExternalID As String) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Returns the shared ID map typed as Object, so callers must cast it to use it as a
        ''' dictionary.
        ''' </summary>
        Function getCustIDValues() As Object
            Return __CustIDValues
        End Function
        ''' <summary>
        ''' Replaces the map reference. Passing Nothing makes GetRecordIDFromCustID rebuild the map
        ''' from the table on its next call.
        ''' </summary>
        Sub setCustIDValues(ByVal sNewValues As Dictionary(Of String, String))
            __CustIDValues = sNewValues
        End Sub
        ''' <summary>
        ''' Returns the email map typed as Object, over the same field as CustEmailValues.
        ''' </summary>
        Function getCustEmailValues() As Object
            Return __CustEmailValues
        End Function
        Sub setCustEmailValues(ByVal sNewValues As Dictionary(Of String, String))
            __CustEmailValues = sNewValues
        End Sub

        ''' <summary>
        ''' Copies a GECustomerEntity into this card in a fixed order: names, keys and simple
        ''' fields, the price level, contact and emails, the billing address, the shipping
        ''' addresses, and then the terms. Fields the entity does not cover keep their earlier
        ''' values. The method returns False if any shipping address fails to load or if an
        ''' exception is thrown. Values assigned before a failure stay in place.
        ''' </summary>
        Public Overridable Function LoadFromGECustomer(ByVal clGECustomer As GECustomerEntity) As Boolean
            Try
                ' Cleared only when a shipping-address load fails. The loop keeps going after a
                ' failure, so later addresses are still written.
                Dim sSuccess As Boolean = True
                With clGECustomer
                    ' Trim$ of Nothing gives "", so a missing company name falls into the person
                    ' branch. When a company name is used, FirstName is left as it was.
                    If Trim$(.company_name).Length > 0 Then
                        CoLastName = .company_name
                    Else
                        ' Each name part is copied only when it is not Nothing. A missing surname
                        ' or first name therefore keeps whatever the card held before.
                        If Not IsNothing(.last_name) Then
                            CoLastName = .last_name
                        End If
                        If Not IsNothing(.first_name) Then
                            FirstName = .first_name
                        End If
                    End If
                    ' The external ID becomes the record key only when present. Without it,
                    ' CardRecordID keeps its previous value.
                    If Not IsNothing(.external_id) Then
                        CardRecordID = .external_id
                    End If
                    ' These straight copies run whether or not the entity values are Nothing, so a
                    ' missing value clears the card field.
                    CardID = .entity_number
                    TaxCode = .tax_code
                    ShippingMethod = .shipping_method_name
                    FreightTaxCode = .shipping_tax_code
                    Address1Phone1 = .phone1
                    Address1Phone2 = .phone2
                    Address1Phone3 = .phone3
                    Address1Fax = .fax
                    Address1Website = .website
                    InvoiceDelivery = .printing_status
                    ' Numeric text such as "4" is stored exactly as given. Only non-numeric text
                    ' goes on to the named-level mapping.
                    If IsNumeric(.price_level) Then
                        ItemPriceLevel = .price_level
                    Else
                        ' Upper-casing makes the match case-insensitive, so "plc" is treated as
                        ' "PLC".
                        Select Case .price_level.ToUpper
                            Case "PLA", "PLB", "PLC", "PLD", "PLE", "PLF"
                                ' The position in this array is the stored level. For example,
                                ' "PLC" matches at index 3, so ItemPriceLevel becomes "3". Index 0
                                ' is never matched, because the Case admits only PLA to PLF, so
                                ' this branch always yields "1" to "6".
                                Dim sLevels() As String = New String() {"Base Selling Price", "PLA", "PLB", "PLC", "PLD", "PLE", "PLF"}
                                For i As Integer = 0 To sLevels.Count - 1
                                    If sLevels(i) = .price_level.ToUpper Then
                                        ItemPriceLevel = i
                                        Exit For
                                    End If
                                Next
                            Case Else
                                ' Any other text, such as "Retail", clears the price level to
                                ' Nothing.
                                ItemPriceLevel = Nothing
                        End Select
                    End If
                    ' A blank or missing first name leaves the slot 1 contact unchanged. A billing
                    ' address loaded below can still replace it with attn_name.
                    If Trim$(.first_name).Length > 0 Then
                        Address1ContactName = .first_name
                    End If
                    ' With a billing email of "a@x" and a customer email of "b@x", slot 1 gets
                    ' "a@x" and slot 2 gets "b@x". With no billing email, slot 1 gets "b@x" and
                    ' slot 2 is left alone.
                    If Not IsNothing(.billing_email) Then
                        Address1Email = .billing_email
                        If Trim$(.customer_email).Length > 0 Then
                            Address2Email = .customer_email
                        End If
                    ElseIf Trim$(.customer_email).Length > 0 Then
                        Address1Email = .customer_email
                    End If
                    ' When there is no billing address, slot 1's address lines are left untouched,
                    ' and the shipping addresses still start at slot 2.
                    If Not IsNothing(.billing_address) Then
                        LoadAddress(1, .billing_address)
                    End If
                    ' The counter starts at 1 and is increased before each use, so the first
                    ' shipping address goes to slot 2. Slot 1 stays reserved for billing.
                    Dim iAddress As Integer = 1
                    For Each clAddress As GEAddress In clGECustomer.shipping_addresses
                        iAddress += 1
                        ' Only slots 2 to 5 exist. A sixth address would give iAddress 6 and is
                        ' skipped, while the loop carries on through the rest of the list.
                        If iAddress < 6 Then
                            ' A failed slot marks the whole result as False, but addresses already
                            ' written in earlier slots stay set.
                            If Not LoadAddress(iAddress, clAddress) Then sSuccess = False
                        End If
                    Next
                    ' Terms are applied member by member, so a terms object with only
                    ' balance_due_days set changes BalanceDueDays and nothing else.
                    If Not IsNothing(.customer_terms) Then
                        With .customer_terms
                            If Not IsNothing(.terms_of_payment) Then PaymentIsDue = .terms_of_payment
                            ' .Value is read only after the Nothing check, and the number is
                            ' stored as text; for example, 30 becomes "30".
                            If Not IsNothing(.balance_due_days) Then BalanceDueDays = .balance_due_days.Value
                            If Not IsNothing(.discount_days) Then DiscountDays = .discount_days.Value
                            If Not IsNothing(.discount_percentage) Then PercentDiscount = .discount_percentage.Value
                        End With
                    End If
                End With
                Return sSuccess
            Catch ex As Exception
                ' An exception here loses sSuccess and returns False. Fields assigned before the
                ' exception are not rolled back.
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Writes nine parts of a GEAddress into the numbered address slot through late-bound
        ''' property setters. Phone, fax, email, website and salutation for the slot are not
        ''' touched.
        ''' </summary>
        Protected Overridable Function LoadAddress(ByVal iAddressNumber As Integer, ByVal clAddress As GEAddress) As Boolean
            Try
                ' For slot 3 the name built is "Address3AddressLine1". Numbers 1 to 5 match real
                ' properties, and any other number raises a missing-member error that the catch
                ' turns into False.
                CallByName(Me, "Address" & iAddressNumber & "AddressLine1", CallType.Set, clAddress.address_line_1)
                CallByName(Me, "Address" & iAddressNumber & "AddressLine2", CallType.Set, clAddress.address_line_2)
                CallByName(Me, "Address" & iAddressNumber & "AddressLine3", CallType.Set, clAddress.address_line_3)
                CallByName(Me, "Address" & iAddressNumber & "AddressLine4", CallType.Set, clAddress.address_line_4)
                CallByName(Me, "Address" & iAddressNumber & "City", CallType.Set, clAddress.city_name)
                CallByName(Me, "Address" & iAddressNumber & "PostCode", CallType.Set, clAddress.post_code)
                CallByName(Me, "Address" & iAddressNumber & "Country", CallType.Set, clAddress.country_name)
                CallByName(Me, "Address" & iAddressNumber & "State", CallType.Set, clAddress.state_name)
                ' This overwrites any contact name set earlier, such as the first name that
                ' LoadFromGECustomer puts into slot 1.
                CallByName(Me, "Address" & iAddressNumber & "ContactName", CallType.Set, clAddress.attn_name)
                ' True means all nine setters ran. If one of them fails, the parts already written
                ' stay in the slot and the method returns False.
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Returns customer rows joined to their addresses and to the text of the three custom
        ''' lists. A customer with several addresses appears once per address, and a customer with
        ''' none appears once with empty address columns.
        ''' </summary>
        Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            ' strCriteria is placed between the joins and the ORDER BY, so it must be empty or a
            ' complete WHERE clause. Rows are sorted by record key and then Location, so all rows
            ' for one card come out next to each other. The customer's ChangeControl column is
            ' also returned as CustomerChangeControl.
            Return GetMYOBRecordset("SELECT MYOB.Customers.*, MYOB.Address.*, List1.CustomListText as CustomList1, List2.CustomListText as CustomList2 , List3.CustomListText as CustomList3, MYOB.Customers.ChangeControl AS CustomerChangeControl FROM MYOB.Customers " &
                      "LEFT JOIN MYOB.Address ON MYOB.Customers.CardRecordID = MYOB.Address.CardRecordID " &
                      "LEFT JOIN MYOB.CustomLists AS List1 ON MYOB.Customers.CustomList1ID = List1.CustomListID " &
                      "LEFT JOIN MYOB.CustomLists AS List2 ON MYOB.Customers.CustomList2ID = List2.CustomListID " &
                      "LEFT JOIN MYOB.CustomLists AS List3 ON MYOB.Customers.CustomList3ID = List3.CustomListID " &
                      strCriteria & " ORDER BY MYOB.Customers.CardRecordID, Location;", 0)
        End Function

        ''' <summary>
        ''' Returns one row per sale for each matching customer, with the sale's terms. Because the
        ''' joins are left joins, a customer with no sales still gives one row with empty sale
        ''' columns.
        ''' </summary>
        Public Overridable Function GetSalesSummary(Optional ByVal strCriteria As String = "", Optional ByVal sOrdering As String = "") As ADODB.Recordset

            Try
                ' A caller-supplied sOrdering must include the ORDER BY keyword itself, because it
                ' is appended as given.
                If sOrdering = "" Then sOrdering = "ORDER BY " & "CardRecordID, InvoiceNumber "
                ' strCriteria goes directly after the last join, so it must be empty or start with
                ' WHERE. The statement is built by string concatenation, so quotes inside the
                ' criteria are not escaped here.
                Return GetMYOBRecordset("SELECT Customers.Name, Customers.CardRecordID, Customers.CardIdentification, Sales.SaleID, " &
                      "Terms.BalanceDueDays, Terms.TermsOfPaymentID, Terms.BalanceDueDate, InvoiceNumber, CustomerPONumber, InvoiceDate, " &
                      "OutstandingBalance, TotalPaid, TotalDeposits, SalesPersonID, TotalLines, TaxExclusiveFreight, TotalTax " &
                      "FROM MYOB.Customers AS Customers " &
                      "LEFT JOIN MYOB.Sales AS Sales ON Customers.CardRecordID = Sales.CardRecordID " &
                      "LEFT JOIN MYOB.Terms AS Terms ON Sales.TermsID = Terms.TermsID " &
                      strCriteria & " " & sOrdering & ";", 0)
            Catch ex As Exception
                ' Any error building or running the query gives Nothing, so callers must check for
                ' Nothing before reading the recordset.
                Return Nothing
            End Try

        End Function
        ''' <summary>
        ''' Finds a card's record key by card identification. The identification is either given
        ''' directly as sCardID or built from a header and a zero-padded customer number.
        ''' </summary>
        Public Overridable Function GetRecordID(ByVal customerid As Integer, Optional ByVal CustomerHeader As String = "", Optional ByVal sCardID As String = "") As String
            Try
                ' For customer 42 with header "C", the pattern is "%C0000042". Right keeps only
                ' the last seven characters, so 123456789 becomes "3456789". The leading % lets
                ' any prefix come before the header.
                If sCardID = "" Then sCardID = "%" & CustomerHeader & Right("0000000" & customerid, 7)
                ' Single quotes in the pattern are doubled so they stay inside the SQL string
                ' literal. LIKE allows more than one card to match.
                Dim rs As ADODB.Recordset = GetMYOBRecordset("SELECT CardRecordID FROM MYOB.Customers WHERE CardIdentification LIKE '" & Replace(sCardID, "'", "''") & "';", 0)
                Try
                    ' When more than one card matches, the first row returned is used; the query
                    ' has no ORDER BY. The Finally closes the recordset even when this Return
                    ' leaves the method.
                    If Not rs.EOF Then Return rs("CardRecordID").Value
                Finally
                    rs.Close()
                End Try
                ' "0" means no match, and the catch below also returns "0" on any error, so
                ' callers cannot tell the two cases apart.
                Return "0"
            Catch ex As Exception
                'June 28, 2017 - error trap to prevent the need for a developer to be called
                Return "0"
            End Try
        End Function
        ''' <summary>
        ''' Looks up a record key by exact card identification, using a dictionary that is filled
        ''' from the table on first use and reused after that. Cards added to the table later are
        ''' not seen until the map is reset to Nothing through one of its setters.
        ''' </summary>
        Public Overridable Function GetRecordIDFromCustID(ByVal customerid As String, ByVal sCashCardID As String) As String
            Try
                ' The map is loaded only when no map is held and the inherited connection object
                ' exists. Otherwise any map already held is used as it is.
                If __CustIDValues Is Nothing AndAlso Not IsNothing(_ConnectedDatabase._Connection) Then
                    ' Cards with the identification '*None' are left out, and the rest are sorted
                    ' by identification before they are added to the map.
                    Dim rs As ADODB.Recordset = GetMYOBRecordset("SELECT CardRecordID, CardIdentification FROM MYOB.Customers WHERE CardIdentification <> '*None' ORDER BY CardIdentification;", 0)
                    If Not rs.EOF Then
                        ' The dictionary is kept only once it is filled, so a load that throws
                        ' part-way leaves no partial map behind.
                        Dim oIDValues As New Dictionary(Of String, String)
                        While Not rs.EOF
                            ' When two cards share an identification, the first one read in sorted
                            ' order keeps the key, and later duplicates are ignored instead of
                            ' raising.
                            If Not oIDValues.ContainsKey(rs("CardIdentification").Value.ToString) Then oIDValues.Add(rs("CardIdentification").Value.ToString, rs("CardRecordID").Value.ToString)
                            ' DoEvents is called on each row so the user interface can keep
                            ' processing messages while a large customer list loads.
                            Application.DoEvents()
                            rs.MoveNext()
                            Application.DoEvents()
                        End While
                        __CustIDValues = oIDValues
                    End If
                    rs.Close()
                End If
                ' If the query returned no rows, the map stays Nothing. Every later call then
                ' queries the table again and returns "".
                If __CustIDValues Is Nothing Then
                    Return ""
                ElseIf __CustIDValues.ContainsKey(customerid) Then
                    Return __CustIDValues(customerid)
                End If
                Return ""
            Catch ex As Exception
                'June 28, 2017 - error trap to prevent the need for a developer to be called
                Return ""
            End Try
        End Function
        ''' <summary>
        ''' Returns each card's identification with its price level ID. The criteria and ordering
        ''' strings are appended as given, so each must carry its own WHERE or ORDER BY keyword.
        ''' </summary>
        Public Overridable Function GetPricingLevels(ByVal criteria As String, Optional ByVal Ordering As String = "") As ADODB.Recordset
            Try
                Return GetMYOBRecordset("SELECT CardIdentification, PriceLevelID FROM MYOB.Customers " & criteria & " " & Ordering & ";", 0)
            Catch ex As Exception
                ' Any error gives Nothing instead of an exception.
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns every address row for one card, sorted by Location. There is no declared return
        ''' type, so the result is typed as Object.
        ''' </summary>
        Public Overridable Function GetAddresses(Optional ByVal iRecordID As Integer = 0)
            Try
                ' A 0 argument means "this card": CardRecordID is converted to an Integer. If it
                ' is empty or not numeric, the conversion throws and the method returns Nothing.
                If iRecordID = 0 Then iRecordID = CardRecordID
                ' The numeric key is wrapped in quotes in the WHERE clause, so the comparison is
                ' made against a text literal.
                Return GetMYOBRecordset("SELECT * FROM MYOB.Address WHERE CardRecordID = '" & iRecordID & "' ORDER BY Location;", 0)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

    End Class

End Namespace
