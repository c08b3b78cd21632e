Namespace Tables.CYMELIA

    ''' <summary>
    ''' Holds the data file's company-wide settings row: company and bank details, customer and
    ''' supplier defaults, e-mail texts and feature switches. The same name is used for source table
    ''' and import table, and CompanyName is the key field.
    ''' </summary>
    Public Class DataFileInformation
        Inherits MYOB_Table

        ''' <summary>
        ''' Fields are Protected rather than Private so derived classes can fill them directly. The
        ''' properties add no checks either, so a value set either way is stored exactly as given.
        ''' </summary>
        Protected _CompanyName As String
        ''' <summary>
        ''' The whole address is one string, so any line breaks or separators inside the source
        ''' value stay embedded in it. Nothing here splits it into street, city or postcode parts.
        ''' </summary>
        Protected _Address As String
        Protected _Phone As String
        ''' <summary>
        ''' Phone and fax are text, which keeps spaces, brackets and a leading zero such as "02"
        ''' that a numeric type would drop.
        ''' </summary>
        Protected _FaxNumber As String
        ''' <summary>
        ''' No format test runs on the e-mail address, so a value without an "@" is stored just as
        ''' readily as a usable one.
        ''' </summary>
        Protected _Email As String
        ''' <summary>
        ''' ABN, ABNBranch and ACN are three separate strings with no check-digit or length test. A
        ''' branch value such as "001" keeps its leading zeros, where an Integer would turn it into
        ''' 1.
        ''' </summary>
        Protected _ABN As String
        Protected _ABNBranch As String
        Protected _ACN As String
        ''' <summary>
        ''' GST registration and sales tax numbers are held side by side. Both may be filled at
        ''' once, and this class never chooses between them.
        ''' </summary>
        Protected _GSTRegistrationNumber As String
        Protected _SalesTaxNumber As String
        ''' <summary>
        ''' The company registration number is another identifier, independent of the ABN and ACN
        ''' fields and just as unchecked.
        ''' </summary>
        Protected _CompanyRegistrationNumber As String
        Protected _CurrentFinancialYear As String
        ''' <summary>
        ''' Year, month and period values are held as text, so no numeric range check happens here,
        ''' and a non-numeric value passes through unchanged.
        ''' </summary>
        Protected _LastMonthInFinancialYear As String
        ''' <summary>
        ''' Date is a value type, so an unset date field holds Date.MinValue (1 Jan 0001), not
        ''' Nothing. A missing date and 1 Jan 0001 therefore look the same to any code reading these
        ''' fields.
        ''' </summary>
        Protected _ConversionDate As Date
        ''' <summary>
        ''' Because the period count is text, code that does arithmetic with it must convert it
        ''' first. A non-numeric value makes that conversion fail outside this class, not here.
        ''' </summary>
        Protected _PeriodsPerYear As String
        Protected _PayeeNumber As String
        Protected _BankCode As String
        ''' <summary>
        ''' Integer IDs read 0 until set, so an ID of 0 cannot be told apart from one that was never
        ''' filled.
        ''' </summary>
        Protected _BankID As Integer
        ''' <summary>
        ''' The BSB code keeps its exact text, so "012-345" is stored with its leading zero and
        ''' hyphen instead of becoming the number 12345.
        ''' </summary>
        Protected _BSBCode As String
        ''' <summary>
        ''' Account number and account name are independent strings. No length, digit or checksum
        ''' test ties the number to the BSB or bank fields above.
        ''' </summary>
        Protected _BankAccountNumber As String
        Protected _BankAccountName As String
        ''' <summary>
        ''' Yes/no switches like this one and the Use*, Include* and Lock* fields are kept as
        ''' strings. Any test on them is a text comparison, so the exact spelling and case of the
        ''' source value matter.
        ''' </summary>
        Protected _IsSelfBalancing As String
        ''' <summary>
        ''' Statement particulars, code and reference are three unrelated text values. None is
        ''' derived from another or from the bank details.
        ''' </summary>
        Protected _StatementParticulars As String
        Protected _StatementCode As String
        Protected _StatementReference As String
        ''' <summary>
        ''' The purge, backup, tax system, concession and lock dates follow the same Date.MinValue
        ''' rule as _ConversionDate.
        ''' </summary>
        Protected _LastPurgeDate As Date
        Protected _LastBackupDate As Date
        ''' <summary>
        ''' Version, country, build and serial values are carried as text exactly as read. Nothing
        ''' in this class compares or parses them.
        ''' </summary>
        Protected _DatabaseVersion As String
        Protected _DataFileCountry As String
        Protected _DriverBuildNumber As String
        Protected _SerialNumber As String
        Protected _UseRetailManagerLink As String
        Protected _UseMultipleCurrencies As String
        Protected _UseCostCentres As String
        ''' <summary>
        ''' CostCentresRequired is stored apart from UseCostCentres, so the two switches may
        ''' disagree. Nothing here stops cost centres being marked required while their use is
        ''' switched off.
        ''' </summary>
        Protected _CostCentresRequired As String
        Protected _UseSimplifiedTaxSystem As String
        ''' <summary>
        ''' This date and the concession date below are kept whatever their matching Use* switch
        ''' holds, so a date can be present while its switch is off.
        ''' </summary>
        Protected _SimplifiedTaxSystemDate As Date
        Protected _UseSmallBusinessEntityConcession As String
        Protected _SmallBusinessEntityConcessionDate As Date
        ''' <summary>
        ''' The daily ageing switch is not checked against the three ageing periods that follow, and
        ''' setting it leaves them unchanged.
        ''' </summary>
        Protected _UseDailyAgeing As String
        ''' <summary>
        ''' Ageing periods are text, and nothing here checks that the first, second and third
        ''' periods are in increasing order.
        ''' </summary>
        Protected _FirstAgeingPeriod As String
        Protected _SecondAgeingPeriod As String
        Protected _ThirdAgeingPeriod As String
        ''' <summary>
        ''' IdentifyAgeByName is one more text switch, with no link in code to the ageing periods
        ''' above it.
        ''' </summary>
        Protected _IdentifyAgeByName As String
        Protected _LockPeriodIsActive As String
        Protected _LockPeriodDate As Date
        ''' <summary>
        ''' The thirteenth-period lock is stored apart from LockPeriodIsActive and _LockPeriodDate.
        ''' Turning the main lock off does not clear it.
        ''' </summary>
        Protected _LockThirteenthPeriod As String
        ''' <summary>
        ''' The customer defaults are the terms, price level, tax code and freight tax code IDs,
        ''' each an Int32, so a source value above 2,147,483,647 cannot be stored in them.
        ''' </summary>
        Protected _DefaultCustomerTermsID As Integer
        Protected _DefaultCustomerPriceLevelID As Integer
        Protected _DefaultCustomerTaxCodeID As Integer
        Protected _DefaultUseCustomerTaxCode As String
        Protected _DefaultCustomerFreightTaxCodeID As Integer
        ''' <summary>
        ''' The supplier defaults mirror the customer ones, except that there is no supplier price
        ''' level field.
        ''' </summary>
        Protected _DefaultSupplierTaxCodeID As Integer
        Protected _DefaultUseSupplierTaxCode As String
        Protected _DefaultSupplierFreightTaxCodeID As Integer
        ''' <summary>
        ''' Credit limits are strings, so no rounding, currency formatting or numeric check is
        ''' applied on the way through.
        ''' </summary>
        Protected _DefaultCustomerCreditLimit As String
        Protected _DefaultSupplierTermsID As Integer
        ''' <summary>
        ''' Comparing two credit limits as text gives string order, not numeric order. "900" sorts
        ''' after "1000" because "9" comes after "1".
        ''' </summary>
        Protected _DefaultSupplierCreditLimit As String
        ''' <summary>
        ''' Subject, message and Include*Number values are stored as given. No length limit,
        ''' trimming or placeholder handling happens in this class.
        ''' </summary>
        Protected _InvoiceSubject As String
        Protected _InvoiceMessage As String
        ''' <summary>
        ''' Invoice, invoice quote, invoice order, purchase, purchase quote and purchase order each
        ''' get a subject, a message and an Include*Number value. That makes six sets of three, and
        ''' every member of each set is assigned independently.
        ''' </summary>
        Protected _IncludeInvoiceNumber As String
        Protected _InvoiceQuoteSubject As String
        Protected _InvoiceQuoteMessage As String
        Protected _IncludeInvoiceQuoteNumber As String
        Protected _InvoiceOrderSubject As String
        Protected _InvoiceOrderMessage As String
        Protected _IncludeInvoiceOrderNumber As String
        Protected _PurchaseSubject As String
        Protected _PurchaseMessage As String
        Protected _IncludePurchaseNumber As String
        Protected _PurchaseQuoteSubject As String
        Protected _PurchaseQuoteMessage As String
        Protected _IncludePurchaseQuoteNumber As String
        Protected _PurchaseOrderSubject As String
        Protected _PurchaseOrderMessage As String
        Protected _IncludePurchaseOrderNumber As String
        ''' <summary>
        ''' The statement texts have a subject and a message but no Include*Number value, unlike the
        ''' six document sets above.
        ''' </summary>
        Protected _StatementSubject As String
        Protected _StatementMessage As String
        Protected _UseAuditTracking As String
        Protected _UseCreditLimitWarning As String
        ''' <summary>
        ''' The limit type is an Int32 like the Default*ID fields, so it reads 0 until it is set.
        ''' </summary>
        Protected _LimitTypeID As Integer
        Protected _UseStandardCost As String
        ''' <summary>
        ''' Receivables has four switches: freight, deposits, discounts and late fees. Payables
        ''' below has the same four plus inventory, five in all.
        ''' </summary>
        Protected _UseReceivablesFreight As String
        Protected _UseReceivablesDeposits As String
        Protected _UseReceivablesDiscounts As String
        Protected _UseReceivablesLateFees As String
        Protected _UsePayablesInventory As String
        Protected _UsePayablesFreight As String
        Protected _UsePayablesDeposits As String
        Protected _UsePayablesDiscounts As String
        Protected _UsePayablesLateFees As String
        ''' <summary>
        ''' Payment texts, like statement texts, are a subject and message pair with no
        ''' Include*Number value.
        ''' </summary>
        Protected _PaymentSubject As String
        Protected _PaymentMessage As String
        ''' <summary>
        ''' ChangeControl is plain text. No setter in this class touches it when another field
        ''' changes, so it changes only when assigned directly.
        ''' </summary>
        Protected _ChangeControl As String

        ''' <summary>
        ''' Every property below is a plain pass-through to its field, with no validation, trimming
        ''' or conversion. A setter accepts Nothing for the String properties.
        ''' </summary>
        Public Property CompanyName() As String
            Get
                ' On a new object this returns Nothing rather than a string instance. A caller
                ' that reads its Length without a check gets a NullReferenceException.
                Return _CompanyName
            End Get
            Set(ByVal Value As String)
                _CompanyName = Value
            End Set
        End Property

        Public Property Address() As String
            Get
                Return _Address
            End Get
            Set(ByVal Value As String)
                _Address = Value
            End Set
        End Property

        Public Property Phone() As String
            Get
                Return _Phone
            End Get
            Set(ByVal Value As String)
                _Phone = Value
            End Set
        End Property

        Public Property FaxNumber() As String
            Get
                Return _FaxNumber
            End Get
            Set(ByVal Value As String)
                _FaxNumber = Value
            End Set
        End Property

        Public Property Email() As String
            Get
                Return _Email
            End Get
            Set(ByVal Value As String)
                _Email = Value
            End Set
        End Property

        Public Property ABN() As String
            Get
                Return _ABN
            End Get
            Set(ByVal Value As String)
                _ABN = Value
            End Set
        End Property

        Public Property ABNBranch() As String
            Get
                Return _ABNBranch
            End Get
            Set(ByVal Value As String)
                _ABNBranch = Value
            End Set
        End Property

        Public Property ACN() As String
            Get
                Return _ACN
            End Get
            Set(ByVal Value As String)
                _ACN = Value
            End Set
        End Property

        Public Property GSTRegistrationNumber() As String
            Get
                Return _GSTRegistrationNumber
            End Get
            Set(ByVal Value As String)
                _GSTRegistrationNumber = Value
            End Set
        End Property

        Public Property SalesTaxNumber() As String
            Get
                Return _SalesTaxNumber
            End Get
            Set(ByVal Value As String)
                _SalesTaxNumber = Value
            End Set
        End Property

        Public Property CompanyRegistrationNumber() As String
            Get
                Return _CompanyRegistrationNumber
            End Get
            Set(ByVal Value As String)
                _CompanyRegistrationNumber = Value
            End Set
        End Property

        Public Property CurrentFinancialYear() As String
            Get
                Return _CurrentFinancialYear
            End Get
            Set(ByVal Value As String)
                _CurrentFinancialYear = Value
            End Set
        End Property

        Public Property LastMonthInFinancialYear() As String
            Get
                Return _LastMonthInFinancialYear
            End Get
            Set(ByVal Value As String)
                _LastMonthInFinancialYear = Value
            End Set
        End Property

        ''' <summary>
        ''' Assigning Nothing to a Date property stores Date.MinValue, because Date cannot be null.
        ''' </summary>
        Public Property ConversionDate() As Date
            Get
                ' To test for an unset date, compare the result with Date.MinValue. Is Nothing
                ' cannot be applied to a Date value.
                Return _ConversionDate
            End Get
            Set(ByVal Value As Date)
                _ConversionDate = Value
            End Set
        End Property

        Public Property PeriodsPerYear() As String
            Get
                Return _PeriodsPerYear
            End Get
            Set(ByVal Value As String)
                _PeriodsPerYear = Value
            End Set
        End Property

        Public Property PayeeNumber() As String
            Get
                Return _PayeeNumber
            End Get
            Set(ByVal Value As String)
                _PayeeNumber = Value
            End Set
        End Property

        Public Property BankCode() As String
            Get
                Return _BankCode
            End Get
            Set(ByVal Value As String)
                _BankCode = Value
            End Set
        End Property

        ''' <summary>
        ''' BankID is numeric while BankCode is text. The two are stored independently, and nothing
        ''' here keeps them consistent.
        ''' </summary>
        Public Property BankID() As Integer
            Get
                Return _BankID
            End Get
            Set(ByVal Value As Integer)
                _BankID = Value
            End Set
        End Property

        Public Property BSBCode() As String
            Get
                Return _BSBCode
            End Get
            Set(ByVal Value As String)
                _BSBCode = Value
            End Set
        End Property

        Public Property BankAccountNumber() As String
            Get
                Return _BankAccountNumber
            End Get
            Set(ByVal Value As String)
                _BankAccountNumber = Value
            End Set
        End Property

        Public Property BankAccountName() As String
            Get
                Return _BankAccountName
            End Get
            Set(ByVal Value As String)
                _BankAccountName = Value
            End Set
        End Property

        Public Property IsSelfBalancing() As String
            Get
                Return _IsSelfBalancing
            End Get
            Set(ByVal Value As String)
                _IsSelfBalancing = Value
            End Set
        End Property

        Public Property StatementParticulars() As String
            Get
                Return _StatementParticulars
            End Get
            Set(ByVal Value As String)
                _StatementParticulars = Value
            End Set
        End Property

        Public Property StatementCode() As String
            Get
                Return _StatementCode
            End Get
            Set(ByVal Value As String)
                _StatementCode = Value
            End Set
        End Property

        Public Property StatementReference() As String
            Get
                Return _StatementReference
            End Get
            Set(ByVal Value As String)
                _StatementReference = Value
            End Set
        End Property

        ''' <summary>
        ''' Nothing here orders the purge and backup dates against each other, so the stored purge
        ''' date may be later than the backup date.
        ''' </summary>
        Public Property LastPurgeDate() As Date
            Get
                Return _LastPurgeDate
            End Get
            Set(ByVal Value As Date)
                _LastPurgeDate = Value
            End Set
        End Property

        Public Property LastBackupDate() As Date
            Get
                Return _LastBackupDate
            End Get
            Set(ByVal Value As Date)
                _LastBackupDate = Value
            End Set
        End Property

        Public Property DatabaseVersion() As String
            Get
                Return _DatabaseVersion
            End Get
            Set(ByVal Value As String)
                _DatabaseVersion = Value
            End Set
        End Property

        Public Property DataFileCountry() As String
            Get
                Return _DataFileCountry
            End Get
            Set(ByVal Value As String)
                _DataFileCountry = Value
            End Set
        End Property

        Public Property DriverBuildNumber() As String
            Get
                Return _DriverBuildNumber
            End Get
            Set(ByVal Value As String)
                _DriverBuildNumber = Value
            End Set
        End Property

        Public Property SerialNumber() As String
            Get
                Return _SerialNumber
            End Get
            Set(ByVal Value As String)
                _SerialNumber = Value
            End Set
        End Property

        Public Property UseRetailManagerLink() As String
            Get
                Return _UseRetailManagerLink
            End Get
            Set(ByVal Value As String)
                _UseRetailManagerLink = Value
            End Set
        End Property

        Public Property UseMultipleCurrencies() As String
            Get
                Return _UseMultipleCurrencies
            End Get
            Set(ByVal Value As String)
                _UseMultipleCurrencies = Value
            End Set
        End Property

        Public Property UseCostCentres() As String
            Get
                Return _UseCostCentres
            End Get
            Set(ByVal Value As String)
                _UseCostCentres = Value
            End Set
        End Property

        Public Property CostCentresRequired() As String
            Get
                Return _CostCentresRequired
            End Get
            Set(ByVal Value As String)
                _CostCentresRequired = Value
            End Set
        End Property

        Public Property UseSimplifiedTaxSystem() As String
            Get
                Return _UseSimplifiedTaxSystem
            End Get
            Set(ByVal Value As String)
                _UseSimplifiedTaxSystem = Value
            End Set
        End Property

        Public Property SimplifiedTaxSystemDate() As Date
            Get
                Return _SimplifiedTaxSystemDate
            End Get
            Set(ByVal Value As Date)
                _SimplifiedTaxSystemDate = Value
            End Set
        End Property

        Public Property UseSmallBusinessEntityConcession() As String
            Get
                Return _UseSmallBusinessEntityConcession
            End Get
            Set(ByVal Value As String)
                _UseSmallBusinessEntityConcession = Value
            End Set
        End Property

        Public Property SmallBusinessEntityConcessionDate() As Date
            Get
                Return _SmallBusinessEntityConcessionDate
            End Get
            Set(ByVal Value As Date)
                _SmallBusinessEntityConcessionDate = Value
            End Set
        End Property

        Public Property UseDailyAgeing() As String
            Get
                Return _UseDailyAgeing
            End Get
            Set(ByVal Value As String)
                _UseDailyAgeing = Value
            End Set
        End Property

        ''' <summary>
        ''' Since the ageing periods are text, a string comparison between them can mislead. "60"
        ''' &lt; "7" is True in string order.
        ''' </summary>
        Public Property FirstAgeingPeriod() As String
            Get
                Return _FirstAgeingPeriod
            End Get
            Set(ByVal Value As String)
                _FirstAgeingPeriod = Value
            End Set
        End Property

        Public Property SecondAgeingPeriod() As String
            Get
                Return _SecondAgeingPeriod
            End Get
            Set(ByVal Value As String)
                _SecondAgeingPeriod = Value
            End Set
        End Property

        Public Property ThirdAgeingPeriod() As String
            Get
                Return _ThirdAgeingPeriod
            End Get
            Set(ByVal Value As String)
                _ThirdAgeingPeriod = Value
            End Set
        End Property

        Public Property IdentifyAgeByName() As String
            Get
                Return _IdentifyAgeByName
            End Get
            Set(ByVal Value As String)
                _IdentifyAgeByName = Value
            End Set
        End Property

        Public Property LockPeriodIsActive() As String
            Get
                Return _LockPeriodIsActive
            End Get
            Set(ByVal Value As String)
                _LockPeriodIsActive = Value
            End Set
        End Property

        ''' <summary>
        ''' LockPeriodDate is stored whether or not LockPeriodIsActive is switched on. The two
        ''' values are not tied together in this class.
        ''' </summary>
        Public Property LockPeriodDate() As Date
            Get
                Return _LockPeriodDate
            End Get
            Set(ByVal Value As Date)
                _LockPeriodDate = Value
            End Set
        End Property

        Public Property LockThirteenthPeriod() As String
            Get
                Return _LockThirteenthPeriod
            End Get
            Set(ByVal Value As String)
                _LockThirteenthPeriod = Value
            End Set
        End Property

        ''' <summary>
        ''' The Default*ID properties hold numeric references. An unset one reads as 0, the same as
        ''' an explicit 0.
        ''' </summary>
        Public Property DefaultCustomerTermsID() As Integer
            Get
                Return _DefaultCustomerTermsID
            End Get
            Set(ByVal Value As Integer)
                _DefaultCustomerTermsID = Value
            End Set
        End Property

        ''' <summary>
        ''' No check ties this ID to an existing price level. Any Integer, including a negative one,
        ''' is accepted and returned as given.
        ''' </summary>
        Public Property DefaultCustomerPriceLevelID() As Integer
            Get
                Return _DefaultCustomerPriceLevelID
            End Get
            Set(ByVal Value As Integer)
                _DefaultCustomerPriceLevelID = Value
            End Set
        End Property

        Public Property DefaultCustomerTaxCodeID() As Integer
            Get
                Return _DefaultCustomerTaxCodeID
            End Get
            Set(ByVal Value As Integer)
                _DefaultCustomerTaxCodeID = Value
            End Set
        End Property

        ''' <summary>
        ''' This text switch is stored separately from the numeric DefaultCustomerTaxCodeID. Setting
        ''' one does not change the other.
        ''' </summary>
        Public Property DefaultUseCustomerTaxCode() As String
            Get
                Return _DefaultUseCustomerTaxCode
            End Get
            Set(ByVal Value As String)
                _DefaultUseCustomerTaxCode = Value
            End Set
        End Property

        ''' <summary>
        ''' The freight tax code ID is separate from DefaultCustomerTaxCodeID, so freight may carry
        ''' a different default code. Setting one leaves the other unchanged.
        ''' </summary>
        Public Property DefaultCustomerFreightTaxCodeID() As Integer
            Get
                Return _DefaultCustomerFreightTaxCodeID
            End Get
            Set(ByVal Value As Integer)
                _DefaultCustomerFreightTaxCodeID = Value
            End Set
        End Property

        Public Property DefaultSupplierTaxCodeID() As Integer
            Get
                Return _DefaultSupplierTaxCodeID
            End Get
            Set(ByVal Value As Integer)
                _DefaultSupplierTaxCodeID = Value
            End Set
        End Property

        Public Property DefaultUseSupplierTaxCode() As String
            Get
                Return _DefaultUseSupplierTaxCode
            End Get
            Set(ByVal Value As String)
                _DefaultUseSupplierTaxCode = Value
            End Set
        End Property

        Public Property DefaultSupplierFreightTaxCodeID() As Integer
            Get
                Return _DefaultSupplierFreightTaxCodeID
            End Get
            Set(ByVal Value As Integer)
                _DefaultSupplierFreightTaxCodeID = Value
            End Set
        End Property

        ''' <summary>
        ''' The credit limit stays text. No parsing happens here, so a value like "1,000.00" is kept
        ''' with its comma.
        ''' </summary>
        Public Property DefaultCustomerCreditLimit() As String
            Get
                Return _DefaultCustomerCreditLimit
            End Get
            Set(ByVal Value As String)
                _DefaultCustomerCreditLimit = Value
            End Set
        End Property

        Public Property DefaultSupplierTermsID() As Integer
            Get
                Return _DefaultSupplierTermsID
            End Get
            Set(ByVal Value As Integer)
                _DefaultSupplierTermsID = Value
            End Set
        End Property

        Public Property DefaultSupplierCreditLimit() As String
            Get
                Return _DefaultSupplierCreditLimit
            End Get
            Set(ByVal Value As String)
                _DefaultSupplierCreditLimit = Value
            End Set
        End Property

        Public Property InvoiceSubject() As String
            Get
                Return _InvoiceSubject
            End Get
            Set(ByVal Value As String)
                _InvoiceSubject = Value
            End Set
        End Property

        Public Property InvoiceMessage() As String
            Get
                Return _InvoiceMessage
            End Get
            Set(ByVal Value As String)
                _InvoiceMessage = Value
            End Set
        End Property

        ''' <summary>
        ''' This is typed String and treated exactly like the other text switches. The class stores
        ''' no invoice number in it and never fills it itself.
        ''' </summary>
        Public Property IncludeInvoiceNumber() As String
            Get
                Return _IncludeInvoiceNumber
            End Get
            Set(ByVal Value As String)
                _IncludeInvoiceNumber = Value
            End Set
        End Property

        Public Property InvoiceQuoteSubject() As String
            Get
                Return _InvoiceQuoteSubject
            End Get
            Set(ByVal Value As String)
                _InvoiceQuoteSubject = Value
            End Set
        End Property

        Public Property InvoiceQuoteMessage() As String
            Get
                Return _InvoiceQuoteMessage
            End Get
            Set(ByVal Value As String)
                _InvoiceQuoteMessage = Value
            End Set
        End Property

        Public Property IncludeInvoiceQuoteNumber() As String
            Get
                Return _IncludeInvoiceQuoteNumber
            End Get
            Set(ByVal Value As String)
                _IncludeInvoiceQuoteNumber = Value
            End Set
        End Property

        Public Property InvoiceOrderSubject() As String
            Get
                Return _InvoiceOrderSubject
            End Get
            Set(ByVal Value As String)
                _InvoiceOrderSubject = Value
            End Set
        End Property

        Public Property InvoiceOrderMessage() As String
            Get
                Return _InvoiceOrderMessage
            End Get
            Set(ByVal Value As String)
                _InvoiceOrderMessage = Value
            End Set
        End Property

        Public Property IncludeInvoiceOrderNumber() As String
            Get
                Return _IncludeInvoiceOrderNumber
            End Get
            Set(ByVal Value As String)
                _IncludeInvoiceOrderNumber = Value
            End Set
        End Property

        Public Property PurchaseSubject() As String
            Get
                Return _PurchaseSubject
            End Get
            Set(ByVal Value As String)
                _PurchaseSubject = Value
            End Set
        End Property

        Public Property PurchaseMessage() As String
            Get
                Return _PurchaseMessage
            End Get
            Set(ByVal Value As String)
                _PurchaseMessage = Value
            End Set
        End Property

        Public Property IncludePurchaseNumber() As String
            Get
                Return _IncludePurchaseNumber
            End Get
            Set(ByVal Value As String)
                _IncludePurchaseNumber = Value
            End Set
        End Property

        Public Property PurchaseQuoteSubject() As String
            Get
                Return _PurchaseQuoteSubject
            End Get
            Set(ByVal Value As String)
                _PurchaseQuoteSubject = Value
            End Set
        End Property

        Public Property PurchaseQuoteMessage() As String
            Get
                Return _PurchaseQuoteMessage
            End Get
            Set(ByVal Value As String)
                _PurchaseQuoteMessage = Value
            End Set
        End Property

        Public Property IncludePurchaseQuoteNumber() As String
            Get
                Return _IncludePurchaseQuoteNumber
            End Get
            Set(ByVal Value As String)
                _IncludePurchaseQuoteNumber = Value
            End Set
        End Property

        Public Property PurchaseOrderSubject() As String
            Get
                Return _PurchaseOrderSubject
            End Get
            Set(ByVal Value As String)
                _PurchaseOrderSubject = Value
            End Set
        End Property

        Public Property PurchaseOrderMessage() As String
            Get
                Return _PurchaseOrderMessage
            End Get
            Set(ByVal Value As String)
                _PurchaseOrderMessage = Value
            End Set
        End Property

        Public Property IncludePurchaseOrderNumber() As String
            Get
                Return _IncludePurchaseOrderNumber
            End Get
            Set(ByVal Value As String)
                _IncludePurchaseOrderNumber = Value
            End Set
        End Property

        Public Property StatementSubject() As String
            Get
                Return _StatementSubject
            End Get
            Set(ByVal Value As String)
                _StatementSubject = Value
            End Set
        End Property

        Public Property StatementMessage() As String
            Get
                Return _StatementMessage
            End Get
            Set(ByVal Value As String)
                _StatementMessage = Value
            End Set
        End Property


        ''' <summary>
        ''' Audit tracking is only a stored switch here. Setting it does not record changes to this
        ''' object's own fields.
        ''' </summary>
        Public Property UseAuditTracking() As String
            Get
                Return _UseAuditTracking
            End Get
            Set(ByVal Value As String)
                _UseAuditTracking = Value
            End Set
        End Property

        Public Property UseCreditLimitWarning() As String
            Get
                Return _UseCreditLimitWarning
            End Get
            Set(ByVal Value As String)
                _UseCreditLimitWarning = Value
            End Set
        End Property

        ''' <summary>
        ''' LimitTypeID is numeric while UseCreditLimitWarning is a text switch. The two are stored
        ''' independently.
        ''' </summary>
        Public Property LimitTypeID() As Integer
            Get
                Return _LimitTypeID
            End Get
            Set(ByVal Value As Integer)
                _LimitTypeID = Value
            End Set
        End Property

        Public Property UseStandardCost() As String
            Get
                Return _UseStandardCost
            End Get
            Set(ByVal Value As String)
                _UseStandardCost = Value
            End Set
        End Property

        Public Property UseReceivablesFreight() As String
            Get
                Return _UseReceivablesFreight
            End Get
            Set(ByVal Value As String)
                _UseReceivablesFreight = Value
            End Set
        End Property

        Public Property UseReceivablesDeposits() As String
            Get
                Return _UseReceivablesDeposits
            End Get
            Set(ByVal Value As String)
                _UseReceivablesDeposits = Value
            End Set
        End Property

        Public Property UseReceivablesDiscounts() As String
            Get
                Return _UseReceivablesDiscounts
            End Get
            Set(ByVal Value As String)
                _UseReceivablesDiscounts = Value
            End Set
        End Property

        Public Property UseReceivablesLateFees() As String
            Get
                Return _UseReceivablesLateFees
            End Get
            Set(ByVal Value As String)
                _UseReceivablesLateFees = Value
            End Set
        End Property

        ''' <summary>
        ''' Inventory is the one payables switch with no receivables partner. It is read and written
        ''' like every other text switch.
        ''' </summary>
        Public Property UsePayablesInventory() As String
            Get
                Return _UsePayablesInventory
            End Get
            Set(ByVal Value As String)
                _UsePayablesInventory = Value
            End Set
        End Property

        Public Property UsePayablesFreight() As String
            Get
                Return _UsePayablesFreight
            End Get
            Set(ByVal Value As String)
                _UsePayablesFreight = Value
            End Set
        End Property

        Public Property UsePayablesDeposits() As String
            Get
                Return _UsePayablesDeposits
            End Get
            Set(ByVal Value As String)
                _UsePayablesDeposits = Value
            End Set
        End Property

        Public Property UsePayablesDiscounts() As String
            Get
                Return _UsePayablesDiscounts
            End Get
            Set(ByVal Value As String)
                _UsePayablesDiscounts = Value
            End Set
        End Property

        Public Property UsePayablesLateFees() As String
            Get
                Return _UsePayablesLateFees
            End Get
            Set(ByVal Value As String)
                _UsePayablesLateFees = Value
            End Set
        End Property

        ''' <summary>
        ''' The payment subject and message are set independently of each other, so assigning one
        ''' never clears or alters the other.
        ''' </summary>
        Public Property PaymentSubject() As String
            Get
                Return _PaymentSubject
            End Get
            Set(ByVal Value As String)
                _PaymentSubject = Value
            End Set
        End Property

        Public Property PaymentMessage() As String
            Get
                Return _PaymentMessage
            End Get
            Set(ByVal Value As String)
                _PaymentMessage = Value
            End Set
        End Property

        ''' <summary>
        ''' The setter simply replaces the value. Nothing compares the old value with the new one
        ''' before storing it.
        ''' </summary>
        Public Property ChangeControl() As String
            Get
                Return _ChangeControl
            End Get
            Set(ByVal Value As String)
                _ChangeControl = Value
            End Set
        End Property


        ''' <summary>
        ''' Arguments are source table, key field and import table, in that order. Here source and
        ''' import share one name.
        ''' </summary>
        Sub New()
            ' In VB a MyBase.New call must be the first statement of a constructor. No field is
            ' set here, so a new object holds Nothing for its strings, 0 for its Integers and
            ' Date.MinValue for its dates until values are assigned.
            MyBase.New("DataFileInformation", "CompanyName", "DataFileInformation")
        End Sub

        ''' <summary>
        ''' Both parameters are ignored. The row is chosen by reading CompanyName from the table, so
        ''' a caller cannot pick which record loads.
        ''' </summary>
        Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")

            ' Only the CompanyName column is queried, because Load needs just that value before it
            ' hands over to the base class load.
            Dim strSQL As String
            ' rsTemp is local and is closed before Load returns normally, so the recordset does
            ' not outlive the call.
            Dim rsTemp As ADODB.Recordset

            ' There is no WHERE or ORDER BY, so with several rows the one loaded is whichever the
            ' database returns first.
            strSQL = "SELECT CompanyName FROM " & SafeName(_INPUT_TABLE) & ";"
            ' The EOF test below reads rsTemp directly, so GetRecordset must return a recordset
            ' object here. A Nothing result would raise a NullReferenceException on that test.
            rsTemp = GetRecordset(strSQL)
            ' On an empty table EOF is True and the load is skipped. Every field then keeps its
            ' earlier value, or its default on a new object.
            If rsTemp.EOF <> True Then
                ' The company name read above is passed on as the key of the record to load.
                Call MyBase.Load(rsTemp.Fields("CompanyName").Value.ToString())
            End If
            ' Close runs on both the empty and the non-empty path. It sits outside any Try/Finally
            ' block, so it is reached only when the steps above finish without an exception.
            rsTemp.Close()
        End Sub

        ''' <summary>
        ''' Returns every row of the table, sorted by CompanyName. Table and field names go through
        ''' SafeName before being placed in the SQL.
        ''' </summary>
        Public Function GetRecords() As ADODB.Recordset
            ' Unlike Load's query, this one is ordered, so repeated calls list rows in a steady
            ' order by key. Rows with an equal CompanyName keep whatever order the database gives
            ' among themselves.
            Dim strSQL As String

            ' SELECT * returns every column, not only the key, so a caller can read any field of
            ' each row by name from the result.
            strSQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
            ' Assigning to the function name sets the return value. The recordset goes back open
            ' and nothing here closes it, so the caller owns it and must call Close when done,
            ' unlike rsTemp in Load.
            GetRecords = GetRecordset(strSQL)
        End Function

    End Class

End Namespace
