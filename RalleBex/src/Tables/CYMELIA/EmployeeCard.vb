Namespace Tables.CYMELIA
    ''' <summary>
    ''' One employee card with every field held as text, money and rate values included. The
    ''' constructor defaults bind the card to the MYOB.Employees input table, the CardRecordID key
    ''' and the Myob.Import_Employee_Cards output table.
    ''' </summary>
    Public Class EmployeeCard
        Inherits MYOB_Table

        ''' <summary>
        ''' CoLastName, FirstName and CardID are Protected, so derived classes can set these three
        ''' directly. Every other backing field is Private and can only be reached through its
        ''' property.
        ''' </summary>
        Protected _CoLastName As String
        ''' <summary>
        ''' CoLastName is the first name in the write list, so it leads every field sequence built
        ''' from GetWriteFields. Like every property here, the getter returns exactly what was last
        ''' assigned, or Nothing before any assignment. There is no trimming, case change or length
        ''' check on the way in or out.
        ''' </summary>
        Public Property CoLastName() As String
            Get
                Return _CoLastName
            End Get
            Set(ByVal Value As String)
                _CoLastName = Value
            End Set
        End Property
        Protected _FirstName As String
        ''' <summary>
        ''' FirstName is second in the write list, right after CoLastName. A subclass that writes
        ''' _FirstName directly stores the same value this property returns, and no setter logic is
        ''' skipped, because the setter only assigns.
        ''' </summary>
        Public Property FirstName() As String
            Get
                Return _FirstName
            End Get
            Set(ByVal Value As String)
                _FirstName = Value
            End Set
        End Property
        ''' <summary>
        ''' CardID is a separate field from RecordID. Setting one leaves the other unchanged.
        ''' </summary>
        Protected _CardID As String
        ''' <summary>
        ''' CardID is third in the write list and is written out as its own field, apart from
        ''' RecordID, which comes last. Changing CardID does not change the key used by
        ''' getEmailAddresses, because that method reads _RecordID through CardRecordID.
        ''' </summary>
        Public Property CardID() As String
            Get
                Return _CardID
            End Get
            Set(ByVal Value As String)
                _CardID = Value
            End Set
        End Property
        Private _CardStatus As String
        ''' <summary>
        ''' CardStatus accepts any text. Nothing here limits it to a set of allowed values, so an
        ''' unexpected status passes through unchanged to whatever reads the write fields.
        ''' </summary>
        Public Property CardStatus() As String
            Get
                Return _CardStatus
            End Get
            Set(ByVal Value As String)
                _CardStatus = Value
            End Set
        End Property
        Private _CurrencyCode As String
        ''' <summary>
        ''' CurrencyCode is the last of the five header fields in the write list, at index 4 of the
        ''' split array. The address slot fields start right after it, at index 5.
        ''' </summary>
        Public Property CurrencyCode() As String
            Get
                Return _CurrencyCode
            End Get
            Set(ByVal Value As String)
                _CurrencyCode = Value
            End Set
        End Property
        ''' <summary>
        ''' Address1 through Address5 hold the same sixteen fields each, from AddressLine1 to
        ''' Salutation, so a card carries five address slots side by side. Nothing here links a slot
        ''' number to a Location value in MYOB.Address.
        ''' </summary>
        Private _Address1AddressLine1 As String
        ''' <summary>
        ''' Slot 1 begins here. In the split write list, slot n starts at index 5 + 15 × (n − 1).
        ''' Slot 1 therefore starts at index 5 with Address1AddressLine1, and its Salutation sits at
        ''' index 19.
        ''' </summary>
        Public Property Address1AddressLine1() As String
            Get
                Return _Address1AddressLine1
            End Get
            Set(ByVal Value As String)
                _Address1AddressLine1 = Value
            End Set
        End Property
        Private _Address1AddressLine2 As String
        ''' <summary>
        ''' AddressLine2 through AddressLine4 follow AddressLine1 in a fixed order, both here and in
        ''' the write list. Nothing moves a later line up when an earlier one is empty, so an empty
        ''' AddressLine2 stays empty in its own position.
        ''' </summary>
        Public Property Address1AddressLine2() As String
            Get
                Return _Address1AddressLine2
            End Get
            Set(ByVal Value As String)
                _Address1AddressLine2 = Value
            End Set
        End Property
        Private _Address1AddressLine3 As String
        Public Property Address1AddressLine3() As String
            Get
                Return _Address1AddressLine3
            End Get
            Set(ByVal Value As String)
                _Address1AddressLine3 = Value
            End Set
        End Property
        Private _Address1AddressLine4 As String
        Public Property Address1AddressLine4() As String
            Get
                Return _Address1AddressLine4
            End Get
            Set(ByVal Value As String)
                _Address1AddressLine4 = Value
            End Set
        End Property
        Private _Address1City As String
        ''' <summary>
        ''' City, State, PostCode and Country are four separate text values at indexes 9 to 12 for
        ''' slot 1. PostCode stays text, so a code such as 0800 keeps its leading zero, which a
        ''' numeric type would drop.
        ''' </summary>
        Public Property Address1City() As String
            Get
                Return _Address1City
            End Get
            Set(ByVal Value As String)
                _Address1City = Value
            End Set
        End Property
        Private _Address1State As String
        Public Property Address1State() As String
            Get
                Return _Address1State
            End Get
            Set(ByVal Value As String)
                _Address1State = Value
            End Set
        End Property
        Private _Address1PostCode As String
        Public Property Address1PostCode() As String
            Get
                Return _Address1PostCode
            End Get
            Set(ByVal Value As String)
                _Address1PostCode = Value
            End Set
        End Property
        Private _Address1Country As String
        Public Property Address1Country() As String
            Get
                Return _Address1Country
            End Get
            Set(ByVal Value As String)
                _Address1Country = Value
            End Set
        End Property
        Private _Address1Phone1 As String
        ''' <summary>
        ''' Phone1, Phone2 and Phone3 are three independent text slots with no format rule. A number
        ''' entered with spaces, brackets or a leading plus sign is kept exactly as typed.
        ''' </summary>
        Public Property Address1Phone1() As String
            Get
                Return _Address1Phone1
            End Get
            Set(ByVal Value As String)
                _Address1Phone1 = Value
            End Set
        End Property
        Private _Address1Phone2 As String
        Public Property Address1Phone2() As String
            Get
                Return _Address1Phone2
            End Get
            Set(ByVal Value As String)
                _Address1Phone2 = Value
            End Set
        End Property
        Private _Address1Phone3 As String
        Public Property Address1Phone3() As String
            Get
                Return _Address1Phone3
            End Get
            Set(ByVal Value As String)
                _Address1Phone3 = Value
            End Set
        End Property
        Private _Address1Fax As String
        ''' <summary>
        ''' Fax is a plain text value at index 16 for slot 1, between Phone3 and Email, and nothing
        ''' here checks its format.
        ''' </summary>
        Public Property Address1Fax() As String
            Get
                Return _Address1Fax
            End Get
            Set(ByVal Value As String)
                _Address1Fax = Value
            End Set
        End Property
        Private _Address1Email As String
        ''' <summary>
        ''' Address1Email holds only what is assigned to this object. getEmailAddresses does not
        ''' read this property or the Email property of any other slot. It queries MYOB.Address
        ''' directly, using the card's key.
        ''' </summary>
        Public Property Address1Email() As String
            Get
                Return _Address1Email
            End Get
            Set(ByVal Value As String)
                _Address1Email = Value
            End Set
        End Property
        Private _Address1Website As String
        ''' <summary>
        ''' Website is kept as text, with no check that it forms a valid address. It sits at index
        ''' 18 for slot 1, just before Salutation.
        ''' </summary>
        Public Property Address1Website() As String
            Get
                Return _Address1Website
            End Get
            Set(ByVal Value As String)
                _Address1Website = Value
            End Set
        End Property
        ''' <summary>
        ''' The ContactName properties of all five slots are held but left out of GetWriteFields. A
        ''' value set here is kept on the object and is not among the listed write fields.
        ''' </summary>
        Private _Address1ContactName As String
        Public Property Address1ContactName() As String
            Get
                Return _Address1ContactName
            End Get
            Set(ByVal Value As String)
                _Address1ContactName = Value
            End Set
        End Property
        Private _Address1Salutation As String
        ''' <summary>
        ''' Salutation is the last field of each slot in the write list. Because ContactName is
        ''' skipped there, Salutation follows Website directly, so for slot 1 Website is at index 18
        ''' and Salutation at index 19.
        ''' </summary>
        Public Property Address1Salutation() As String
            Get
                Return _Address1Salutation
            End Get
            Set(ByVal Value As String)
                _Address1Salutation = Value
            End Set
        End Property
        Private _Address2AddressLine1 As String
        ''' <summary>
        ''' Slot 2 starts here, at index 20 of the split write list, by the rule 5 + 15 × (2 − 1).
        ''' Its sixteen properties mirror slot 1 in name and order and differ only in the Address2
        ''' prefix.
        ''' </summary>
        Public Property Address2AddressLine1() As String
            Get
                Return _Address2AddressLine1
            End Get
            Set(ByVal Value As String)
                _Address2AddressLine1 = Value
            End Set
        End Property
        Private _Address2AddressLine2 As String
        Public Property Address2AddressLine2() As String
            Get
                Return _Address2AddressLine2
            End Get
            Set(ByVal Value As String)
                _Address2AddressLine2 = Value
            End Set
        End Property
        Private _Address2AddressLine3 As String
        Public Property Address2AddressLine3() As String
            Get
                Return _Address2AddressLine3
            End Get
            Set(ByVal Value As String)
                _Address2AddressLine3 = Value
            End Set
        End Property
        Private _Address2AddressLine4 As String
        Public Property Address2AddressLine4() As String
            Get
                Return _Address2AddressLine4
            End Get
            Set(ByVal Value As String)
                _Address2AddressLine4 = Value
            End Set
        End Property
        Private _Address2City As String
        Public Property Address2City() As String
            Get
                Return _Address2City
            End Get
            Set(ByVal Value As String)
                _Address2City = Value
            End Set
        End Property
        Private _Address2State As String
        Public Property Address2State() As String
            Get
                Return _Address2State
            End Get
            Set(ByVal Value As String)
                _Address2State = Value
            End Set
        End Property
        Private _Address2PostCode As String
        Public Property Address2PostCode() As String
            Get
                Return _Address2PostCode
            End Get
            Set(ByVal Value As String)
                _Address2PostCode = Value
            End Set
        End Property
        Private _Address2Country As String
        Public Property Address2Country() As String
            Get
                Return _Address2Country
            End Get
            Set(ByVal Value As String)
                _Address2Country = Value
            End Set
        End Property
        Private _Address2Phone1 As String
        Public Property Address2Phone1() As String
            Get
                Return _Address2Phone1
            End Get
            Set(ByVal Value As String)
                _Address2Phone1 = Value
            End Set
        End Property
        Private _Address2Phone2 As String
        Public Property Address2Phone2() As String
            Get
                Return _Address2Phone2
            End Get
            Set(ByVal Value As String)
                _Address2Phone2 = Value
            End Set
        End Property
        Private _Address2Phone3 As String
        Public Property Address2Phone3() As String
            Get
                Return _Address2Phone3
            End Get
            Set(ByVal Value As String)
                _Address2Phone3 = Value
            End Set
        End Property
        Private _Address2Fax As String
        Public Property Address2Fax() As String
            Get
                Return _Address2Fax
            End Get
            Set(ByVal Value As String)
                _Address2Fax = Value
            End Set
        End Property
        Private _Address2Email As String
        Public Property Address2Email() As String
            Get
                Return _Address2Email
            End Get
            Set(ByVal Value As String)
                _Address2Email = Value
            End Set
        End Property
        Private _Address2Website As String
        Public Property Address2Website() As String
            Get
                Return _Address2Website
            End Get
            Set(ByVal Value As String)
                _Address2Website = Value
            End Set
        End Property
        Private _Address2ContactName As String
        Public Property Address2ContactName() As String
            Get
                Return _Address2ContactName
            End Get
            Set(ByVal Value As String)
                _Address2ContactName = Value
            End Set
        End Property
        Private _Address2Salutation As String
        ''' <summary>
        ''' Address2Salutation closes slot 2 in the write list, at index 34, so the next entry,
        ''' index 35, belongs to slot 3.
        ''' </summary>
        Public Property Address2Salutation() As String
            Get
                Return _Address2Salutation
            End Get
            Set(ByVal Value As String)
                _Address2Salutation = Value
            End Set
        End Property
        Private _Address3AddressLine1 As String
        ''' <summary>
        ''' Slot 3 starts here, at index 35 of the split write list, and ends with
        ''' Address3Salutation at index 49.
        ''' </summary>
        Public Property Address3AddressLine1() As String
            Get
                Return _Address3AddressLine1
            End Get
            Set(ByVal Value As String)
                _Address3AddressLine1 = Value
            End Set
        End Property
        Private _Address3AddressLine2 As String
        Public Property Address3AddressLine2() As String
            Get
                Return _Address3AddressLine2
            End Get
            Set(ByVal Value As String)
                _Address3AddressLine2 = Value
            End Set
        End Property
        Private _Address3AddressLine3 As String
        Public Property Address3AddressLine3() As String
            Get
                Return _Address3AddressLine3
            End Get
            Set(ByVal Value As String)
                _Address3AddressLine3 = Value
            End Set
        End Property
        Private _Address3AddressLine4 As String
        Public Property Address3AddressLine4() As String
            Get
                Return _Address3AddressLine4
            End Get
            Set(ByVal Value As String)
                _Address3AddressLine4 = Value
            End Set
        End Property
        Private _Address3City As String
        Public Property Address3City() As String
            Get
                Return _Address3City
            End Get
            Set(ByVal Value As String)
                _Address3City = Value
            End Set
        End Property
        Private _Address3State As String
        Public Property Address3State() As String
            Get
                Return _Address3State
            End Get
            Set(ByVal Value As String)
                _Address3State = Value
            End Set
        End Property
        Private _Address3PostCode As String
        Public Property Address3PostCode() As String
            Get
                Return _Address3PostCode
            End Get
            Set(ByVal Value As String)
                _Address3PostCode = Value
            End Set
        End Property
        Private _Address3Country As String
        Public Property Address3Country() As String
            Get
                Return _Address3Country
            End Get
            Set(ByVal Value As String)
                _Address3Country = Value
            End Set
        End Property
        Private _Address3Phone1 As String
        Public Property Address3Phone1() As String
            Get
                Return _Address3Phone1
            End Get
            Set(ByVal Value As String)
                _Address3Phone1 = Value
            End Set
        End Property
        Private _Address3Phone2 As String
        Public Property Address3Phone2() As String
            Get
                Return _Address3Phone2
            End Get
            Set(ByVal Value As String)
                _Address3Phone2 = Value
            End Set
        End Property
        Private _Address3Phone3 As String
        Public Property Address3Phone3() As String
            Get
                Return _Address3Phone3
            End Get
            Set(ByVal Value As String)
                _Address3Phone3 = Value
            End Set
        End Property
        Private _Address3Fax As String
        Public Property Address3Fax() As String
            Get
                Return _Address3Fax
            End Get
            Set(ByVal Value As String)
                _Address3Fax = Value
            End Set
        End Property
        Private _Address3Email As String
        Public Property Address3Email() As String
            Get
                Return _Address3Email
            End Get
            Set(ByVal Value As String)
                _Address3Email = Value
            End Set
        End Property
        Private _Address3Website As String
        Public Property Address3Website() As String
            Get
                Return _Address3Website
            End Get
            Set(ByVal Value As String)
                _Address3Website = Value
            End Set
        End Property
        Private _Address3ContactName As String
        Public Property Address3ContactName() As String
            Get
                Return _Address3ContactName
            End Get
            Set(ByVal Value As String)
                _Address3ContactName = Value
            End Set
        End Property
        Private _Address3Salutation As String
        Public Property Address3Salutation() As String
            Get
                Return _Address3Salutation
            End Get
            Set(ByVal Value As String)
                _Address3Salutation = Value
            End Set
        End Property
        Private _Address4AddressLine1 As String
        ''' <summary>
        ''' Slot 4 starts here, at index 50 of the split write list, and ends with
        ''' Address4Salutation at index 64.
        ''' </summary>
        Public Property Address4AddressLine1() As String
            Get
                Return _Address4AddressLine1
            End Get
            Set(ByVal Value As String)
                _Address4AddressLine1 = Value
            End Set
        End Property
        Private _Address4AddressLine2 As String
        Public Property Address4AddressLine2() As String
            Get
                Return _Address4AddressLine2
            End Get
            Set(ByVal Value As String)
                _Address4AddressLine2 = Value
            End Set
        End Property
        Private _Address4AddressLine3 As String
        Public Property Address4AddressLine3() As String
            Get
                Return _Address4AddressLine3
            End Get
            Set(ByVal Value As String)
                _Address4AddressLine3 = Value
            End Set
        End Property
        Private _Address4AddressLine4 As String
        Public Property Address4AddressLine4() As String
            Get
                Return _Address4AddressLine4
            End Get
            Set(ByVal Value As String)
                _Address4AddressLine4 = Value
            End Set
        End Property
        Private _Address4City As String
        Public Property Address4City() As String
            Get
                Return _Address4City
            End Get
            Set(ByVal Value As String)
                _Address4City = Value
            End Set
        End Property
        Private _Address4State As String
        Public Property Address4State() As String
            Get
                Return _Address4State
            End Get
            Set(ByVal Value As String)
                _Address4State = Value
            End Set
        End Property
        Private _Address4PostCode As String
        Public Property Address4PostCode() As String
            Get
                Return _Address4PostCode
            End Get
            Set(ByVal Value As String)
                _Address4PostCode = Value
            End Set
        End Property
        Private _Address4Country As String
        Public Property Address4Country() As String
            Get
                Return _Address4Country
            End Get
            Set(ByVal Value As String)
                _Address4Country = Value
            End Set
        End Property
        Private _Address4Phone1 As String
        Public Property Address4Phone1() As String
            Get
                Return _Address4Phone1
            End Get
            Set(ByVal Value As String)
                _Address4Phone1 = Value
            End Set
        End Property
        Private _Address4Phone2 As String
        Public Property Address4Phone2() As String
            Get
                Return _Address4Phone2
            End Get
            Set(ByVal Value As String)
                _Address4Phone2 = Value
            End Set
        End Property
        Private _Address4Phone3 As String
        Public Property Address4Phone3() As String
            Get
                Return _Address4Phone3
            End Get
            Set(ByVal Value As String)
                _Address4Phone3 = Value
            End Set
        End Property
        Private _Address4Fax As String
        Public Property Address4Fax() As String
            Get
                Return _Address4Fax
            End Get
            Set(ByVal Value As String)
                _Address4Fax = Value
            End Set
        End Property
        Private _Address4Email As String
        Public Property Address4Email() As String
            Get
                Return _Address4Email
            End Get
            Set(ByVal Value As String)
                _Address4Email = Value
            End Set
        End Property
        Private _Address4Website As String
        Public Property Address4Website() As String
            Get
                Return _Address4Website
            End Get
            Set(ByVal Value As String)
                _Address4Website = Value
            End Set
        End Property
        Private _Address4ContactName As String
        Public Property Address4ContactName() As String
            Get
                Return _Address4ContactName
            End Get
            Set(ByVal Value As String)
                _Address4ContactName = Value
            End Set
        End Property
        Private _Address4Salutation As String
        Public Property Address4Salutation() As String
            Get
                Return _Address4Salutation
            End Get
            Set(ByVal Value As String)
                _Address4Salutation = Value
            End Set
        End Property
        Private _Address5AddressLine1 As String
        ''' <summary>
        ''' Slot 5 is the last address slot. It starts at index 65 and ends with Address5Salutation
        ''' at index 79, after which the trailing fields begin with Picture at index 80.
        ''' </summary>
        Public Property Address5AddressLine1() As String
            Get
                Return _Address5AddressLine1
            End Get
            Set(ByVal Value As String)
                _Address5AddressLine1 = Value
            End Set
        End Property
        Private _Address5AddressLine2 As String
        Public Property Address5AddressLine2() As String
            Get
                Return _Address5AddressLine2
            End Get
            Set(ByVal Value As String)
                _Address5AddressLine2 = Value
            End Set
        End Property
        Private _Address5AddressLine3 As String
        Public Property Address5AddressLine3() As String
            Get
                Return _Address5AddressLine3
            End Get
            Set(ByVal Value As String)
                _Address5AddressLine3 = Value
            End Set
        End Property
        Private _Address5AddressLine4 As String
        Public Property Address5AddressLine4() As String
            Get
                Return _Address5AddressLine4
            End Get
            Set(ByVal Value As String)
                _Address5AddressLine4 = Value
            End Set
        End Property
        Private _Address5City As String
        Public Property Address5City() As String
            Get
                Return _Address5City
            End Get
            Set(ByVal Value As String)
                _Address5City = Value
            End Set
        End Property
        Private _Address5State As String
        Public Property Address5State() As String
            Get
                Return _Address5State
            End Get
            Set(ByVal Value As String)
                _Address5State = Value
            End Set
        End Property
        Private _Address5PostCode As String
        Public Property Address5PostCode() As String
            Get
                Return _Address5PostCode
            End Get
            Set(ByVal Value As String)
                _Address5PostCode = Value
            End Set
        End Property
        Private _Address5Country As String
        Public Property Address5Country() As String
            Get
                Return _Address5Country
            End Get
            Set(ByVal Value As String)
                _Address5Country = Value
            End Set
        End Property
        Private _Address5Phone1 As String
        Public Property Address5Phone1() As String
            Get
                Return _Address5Phone1
            End Get
            Set(ByVal Value As String)
                _Address5Phone1 = Value
            End Set
        End Property
        Private _Address5Phone2 As String
        Public Property Address5Phone2() As String
            Get
                Return _Address5Phone2
            End Get
            Set(ByVal Value As String)
                _Address5Phone2 = Value
            End Set
        End Property
        Private _Address5Phone3 As String
        Public Property Address5Phone3() As String
            Get
                Return _Address5Phone3
            End Get
            Set(ByVal Value As String)
                _Address5Phone3 = Value
            End Set
        End Property
        Private _Address5Fax As String
        Public Property Address5Fax() As String
            Get
                Return _Address5Fax
            End Get
            Set(ByVal Value As String)
                _Address5Fax = Value
            End Set
        End Property
        Private _Address5Email As String
        Public Property Address5Email() As String
            Get
                Return _Address5Email
            End Get
            Set(ByVal Value As String)
                _Address5Email = Value
            End Set
        End Property
        Private _Address5Website As String
        Public Property Address5Website() As String
            Get
                Return _Address5Website
            End Get
            Set(ByVal Value As String)
                _Address5Website = Value
            End Set
        End Property
        Private _Address5ContactName As String
        Public Property Address5ContactName() As String
            Get
                Return _Address5ContactName
            End Get
            Set(ByVal Value As String)
                _Address5ContactName = Value
            End Set
        End Property
        Private _Address5Salutation As String
        Public Property Address5Salutation() As String
            Get
                Return _Address5Salutation
            End Get
            Set(ByVal Value As String)
                _Address5Salutation = Value
            End Set
        End Property
        Private _Picture As String
        ''' <summary>
        ''' Picture is text like every other field here. The class does not load, check or convert
        ''' whatever it refers to, and it only stores and returns the string.
        ''' </summary>
        Public Property Picture() As String
            Get
                Return _Picture
            End Get
            Set(ByVal Value As String)
                _Picture = Value
            End Set
        End Property
        Private _Notes As String
        ''' <summary>
        ''' Notes accepts text of any length, line breaks included, because the setter stores the
        ''' value unchanged. It sits at index 81 of the write list.
        ''' </summary>
        Public Property Notes() As String
            Get
                Return _Notes
            End Get
            Set(ByVal Value As String)
                _Notes = Value
            End Set
        End Property
        Private _Identifiers As String
        ''' <summary>
        ''' Identifiers is a single text value at index 82 of the write list. No splitting or
        ''' parsing of its contents happens in this class.
        ''' </summary>
        Public Property Identifiers() As String
            Get
                Return _Identifiers
            End Get
            Set(ByVal Value As String)
                _Identifiers = Value
            End Set
        End Property
        Private _CustomList1 As String
        ''' <summary>
        ''' CustomList1 to CustomList3 take indexes 83 to 85 of the write list, and CustomField1 to
        ''' CustomField3 follow at 86 to 88. All six are free text, and none is checked against a
        ''' list of allowed values.
        ''' </summary>
        Public Property CustomList1() As String
            Get
                Return _CustomList1
            End Get
            Set(ByVal Value As String)
                _CustomList1 = Value
            End Set
        End Property
        Private _CustomList2 As String
        Public Property CustomList2() As String
            Get
                Return _CustomList2
            End Get
            Set(ByVal Value As String)
                _CustomList2 = Value
            End Set
        End Property
        Private _CustomList3 As String
        Public Property CustomList3() As String
            Get
                Return _CustomList3
            End Get
            Set(ByVal Value As String)
                _CustomList3 = Value
            End Set
        End Property
        Private _CustomField1 As String
        Public Property CustomField1() As String
            Get
                Return _CustomField1
            End Get
            Set(ByVal Value As String)
                _CustomField1 = Value
            End Set
        End Property
        Private _CustomField2 As String
        Public Property CustomField2() As String
            Get
                Return _CustomField2
            End Get
            Set(ByVal Value As String)
                _CustomField2 = Value
            End Set
        End Property
        Private _CustomField3 As String
        Public Property CustomField3() As String
            Get
                Return _CustomField3
            End Get
            Set(ByVal Value As String)
                _CustomField3 = Value
            End Set
        End Property
        ''' <summary>
        ''' The rate is stored as text with no parsing or range check. A value such as "45.50" is
        ''' kept exactly as given, and an empty or non-numeric value is accepted too.
        ''' </summary>
        Private _BillingRate As String
        ''' <summary>
        ''' BillingRate sits at index 89, directly before CostPerHour at index 90. Because it is
        ''' text, "45.5", "45.50" and "$45.50" are kept as three different values.
        ''' </summary>
        Public Property BillingRate() As String
            Get
                Return _BillingRate
            End Get
            Set(ByVal Value As String)
                _BillingRate = Value
            End Set
        End Property
        ''' <summary>
        ''' The cost is text as well, with no conversion, so any comparison against BillingRate
        ''' would be between strings.
        ''' </summary>
        Private _CostPerHour As String
        ''' <summary>
        ''' Compared as text, "9.00" is greater than "45.50", because the first characters '9' and
        ''' '4' decide the result. A caller that needs numeric order must convert both values first.
        ''' </summary>
        Public Property CostPerHour() As String
            Get
                Return _CostPerHour
            End Get
            Set(ByVal Value As String)
                _CostPerHour = Value
            End Set
        End Property
        ''' <summary>
        ''' The bank fields from BankAndBranch through PaymentMethod are plain text with no format
        ''' or length rule enforced here.
        ''' </summary>
        Private _BankAndBranch As String
        ''' <summary>
        ''' BankAndBranch is the first of the seven bank fields. They fill indexes 91 to 97 of the
        ''' write list, just before RecordID.
        ''' </summary>
        Public Property BankAndBranch() As String
            Get
                Return _BankAndBranch
            End Get
            Set(ByVal Value As String)
                _BankAndBranch = Value
            End Set
        End Property
        Private _AccountNumber As String
        ''' <summary>
        ''' AccountNumber is text, so an account number such as 00123456 keeps its leading zeros,
        ''' and any dashes or spaces stay exactly as given.
        ''' </summary>
        Public Property AccountNumber() As String
            Get
                Return _AccountNumber
            End Get
            Set(ByVal Value As String)
                _AccountNumber = Value
            End Set
        End Property
        Private _AccountName As String
        ''' <summary>
        ''' AccountName is stored apart from CoLastName and FirstName. Setting the employee's name
        ''' does not fill it in, and setting it does not change the name fields.
        ''' </summary>
        Public Property AccountName() As String
            Get
                Return _AccountName
            End Get
            Set(ByVal Value As String)
                _AccountName = Value
            End Set
        End Property
        Private _Particulars As String
        ''' <summary>
        ''' Particulars, Code and Reference are three separate free-text values, written in that
        ''' order at indexes 94, 95 and 96 of the write list.
        ''' </summary>
        Public Property Particulars() As String
            Get
                Return _Particulars
            End Get
            Set(ByVal Value As String)
                _Particulars = Value
            End Set
        End Property
        Private _Code As String
        Public Property Code() As String
            Get
                Return _Code
            End Get
            Set(ByVal Value As String)
                _Code = Value
            End Set
        End Property
        Private _Reference As String
        Public Property Reference() As String
            Get
                Return _Reference
            End Get
            Set(ByVal Value As String)
                _Reference = Value
            End Set
        End Property
        Private _PaymentMethod As String
        ''' <summary>
        ''' PaymentMethod is the last bank field, at index 97. It accepts any text and is not
        ''' matched against a list of methods.
        ''' </summary>
        Public Property PaymentMethod() As String
            Get
                Return _PaymentMethod
            End Get
            Set(ByVal Value As String)
                _PaymentMethod = Value
            End Set
        End Property
        ''' <summary>
        ''' RecordID shares its backing field with CardRecordID. Writing either property changes
        ''' what both return.
        ''' </summary>
        Private _RecordID As String
        ''' <summary>
        ''' RecordID is the final write field, at index 98. Because it shares its backing field with
        ''' CardRecordID, a value set through either property is the value written out here. It is
        ''' also the key that getEmailAddresses falls back to.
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
        ''' This property has no As clause, so it is typed Object. It reads and writes the same
        ''' _RecordID as RecordID, and getEmailAddresses converts it with CStr before building its
        ''' query.
        ''' </summary>
        Public Property CardRecordID
            Get
                ' The String in _RecordID is returned as Object, so callers that need text must
                ' convert it, as getEmailAddresses does with CStr.
                Return _RecordID
            End Get
            Set(value)
                ' A property without an As clause only compiles with Option Strict Off, so this
                ' assignment converts the incoming Object to String implicitly. For example, an
                ' Integer 42 assigned here is stored as the text "42", and assigning Nothing
                ' leaves _RecordID as Nothing.
                _RecordID = value
            End Set
        End Property
        ''' <summary>
        ''' The write list names 99 fields. That is 5 header fields, plus 15 per address slot for 5
        ''' slots (75), plus 19 trailing fields. Every entry is spelled exactly as a property on
        ''' this class, so renaming a property means renaming its entry here too.
        ''' </summary>
        Public Overrides Function GetWriteFields() As String()
            ' Split on the pipe character builds a new array on every call, so a caller may change
            ' or reorder the returned array without affecting the next call. Array indexes follow
            ' the order of names in the literal, from 0 for CoLastName to 98 for RecordID.
            Try
                ' The order of the split result is the order below: header fields, then slots 1 to
                ' 5, then the trailing fields ending with RecordID. CardRecordID is not listed
                ' because RecordID already carries the same value.
                Return "CoLastName|FirstName|CardID|CardStatus|CurrencyCode|Address1AddressLine1|Address1AddressLine2|Address1AddressLine3|Address1AddressLine4|Address1City|Address1State|Address1PostCode|Address1Country|Address1Phone1|Address1Phone2|Address1Phone3|Address1Fax|Address1Email|Address1Website|Address1Salutation|Address2AddressLine1|Address2AddressLine2|Address2AddressLine3|Address2AddressLine4|Address2City|Address2State|Address2PostCode|Address2Country|Address2Phone1|Address2Phone2|Address2Phone3|Address2Fax|Address2Email|Address2Website|Address2Salutation|Address3AddressLine1|Address3AddressLine2|Address3AddressLine3|Address3AddressLine4|Address3City|Address3State|Address3PostCode|Address3Country|Address3Phone1|Address3Phone2|Address3Phone3|Address3Fax|Address3Email|Address3Website|Address3Salutation|Address4AddressLine1|Address4AddressLine2|Address4AddressLine3|Address4AddressLine4|Address4City|Address4State|Address4PostCode|Address4Country|Address4Phone1|Address4Phone2|Address4Phone3|Address4Fax|Address4Email|Address4Website|Address4Salutation|Address5AddressLine1|Address5AddressLine2|Address5AddressLine3|Address5AddressLine4|Address5City|Address5State|Address5PostCode|Address5Country|Address5Phone1|Address5Phone2|Address5Phone3|Address5Fax|Address5Email|Address5Website|Address5Salutation|Picture|Notes|Identifiers|CustomList1|CustomList2|CustomList3|CustomField1|CustomField2|CustomField3|BillingRate|CostPerHour|BankAndBranch|AccountNumber|AccountName|Particulars|Code|Reference|PaymentMethod|RecordID".Split("|"c)
            Catch ex As Exception
                ' On any exception the caller receives Nothing, not an empty array. Code that
                ' loops over the result has to check for Nothing first.
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' All three arguments are optional, so New() with no arguments gives the employee table
        ''' setup. A subclass or caller can pass other table names or a different key field name to
        ''' reuse the same field layout.
        ''' </summary>
        Public Sub New(Optional sInputTable As String = "MYOB.Employees", Optional sRecordID As String = "CardRecordID", Optional sOutputTable As String = "Myob.Import_Employee_Cards")
            ' The base constructor receives the three arguments in the order input table, key
            ' field, output table. Swapping sRecordID and sOutputTable in a call would pass a
            ' table name as the key field.
            MyBase.New(sInputTable, sRecordID, sOutputTable)
        End Sub
        ''' <summary>
        ''' This returns the Email column of MYOB.Address for one card, with one row per address
        ''' row, sorted by Location. An empty argument means this card's own CardRecordID is used.
        ''' Any exception is swallowed and Nothing is returned, so a failed query and a failed build
        ''' look the same to the caller.
        ''' </summary>
        Public Overridable Function getEmailAddresses(Optional sCardRecordID As String = "") As ADODB.Recordset
            ' VB string equality treats Nothing as equal to "", so passing Nothing also falls back
            ' to the card's own key. For example, with no argument and CardRecordID holding 17,
            ' the query looks for '17'. The Try covers the fallback and the string building as
            ' well as the query, so an exception in any of these steps ends in Nothing.
            Try
                ' The empty-string check runs before the query is built. Passing "" therefore
                ' never searches for an empty key unless the card's own CardRecordID is also
                ' empty.
                If sCardRecordID = "" Then sCardRecordID = CStr(CardRecordID)

                ' The ID is compared as a quoted string literal, and each single quote inside it
                ' is doubled first. For example a'b becomes 'a''b' in the WHERE clause. Removing
                ' the Replace would let a quote in the ID end the literal early.
                Dim sSQL = "SELECT Email FROM MYOB.Address WHERE CardRecordID = '" & Replace(sCardRecordID, "'", "''") & "' ORDER BY Location;"
                ' The query runs through the inherited GetRecordset helper, while GetRecords calls
                ' Common.DatabaseFunctions.GetMYOBRecordset directly, so the two methods send
                ' their SQL through different calls. The result holds only the Email column. Rows
                ' that share a Location value have no set order among themselves.
                Return GetRecordset(sSQL, "")
            Catch ex As Exception
                ' Callers must test the result for Nothing before reading any field from it.
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' strCriteria is inserted between the FROM clause and the fixed ORDER BY. It must
        ''' therefore be a complete clause such as "WHERE Name LIKE 'A%'", not a bare condition. An
        ''' empty strCriteria returns every employee row.
        ''' </summary>
        Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
            ' A non-empty Ordering replaces the whole default clause, so it must include the ORDER
            ' BY keywords itself. Passing "Name DESC" alone would leave them out. strCriteria is
            ' inserted exactly as given, so any quotes inside it must already be doubled by the
            ' caller, unlike the key in getEmailAddresses. The table name is written into the
            ' query text, so the sInputTable passed to New does not change which table this method
            ' reads.
            If Ordering = "" Then Ordering = "ORDER BY Name, " & SafeName(_INDEX_FIELD)
            ' By default rows come back sorted by Name, and the key field breaks ties. Two employees
            ' with the same name therefore appear in a repeatable order across calls.
            Return Common.DatabaseFunctions.GetMYOBRecordset("SELECT MYOB.Employees.* FROM MYOB.Employees " & strCriteria & " " & Ordering & ";", 0)
        End Function
        ''' <summary>
        ''' The return type is a paged collection of AccountRight SDK Employee contracts. As
        ''' written, this returns Nothing for any arguments, and neither sCriteria nor sOrdering
        ''' affects the result. Because it is Overridable, a subclass can supply its own version,
        ''' and callers must check for Nothing.
        ''' </summary>
        Public Overridable Function GetDataObjects(Optional sCriteria As String = "", Optional sOrdering As String = "") As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Contact.Employee)
            Return Nothing
        End Function
    End Class
End Namespace
