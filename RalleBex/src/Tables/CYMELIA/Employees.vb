Imports System.Data.SqlTypes
Imports System.Net.Mail
Imports Google.Protobuf.WellKnownTypes
Imports System.Net.NetworkInformation
Imports System.Security.Policy
Imports MYOB.AccountRight.SDK
Imports MYOB_AccountRight_SDK.Contacts
Imports MYOB_AccountRight_SDK
Imports MYOB.AccountRight.SDK.Contracts.Version2.Contact
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Services
Imports RalleBex.Common.DatabaseFunctions
Imports RalleBex.Common.CommonFunctions
Imports RalleBex.clsProgressBarHandler
Namespace Tables.CYMELIA
''' <summary>
''' Maps one row of MYOB.Employees, keyed by CardRecordID. Every column has a Protected backing
''' field and a plain property with no checks, so subclasses can set fields directly and any value
''' is accepted as given.
''' </summary>
Public Class Employees
    Inherits MYOB_Table
    ''' <summary>
    ''' Integer fields such as this one start at 0 and stay 0 until something sets them. A column
    ''' that was never loaded therefore looks the same as one whose stored value really is 0.
    ''' EmployeeID is held apart from CardRecordID, and setting one never changes the other.
    ''' </summary>
    Protected _EmployeeID As Integer
    ''' <summary>
    ''' IsPaidElectronically is typed String rather than Boolean, as are IsIndividual, IsInactive
    ''' and UseTimesheets. Any test on them is a text comparison, and an unset value reads as
    ''' Nothing rather than False.
    ''' </summary>
    Protected _IsPaidElectronically As String
    ''' <summary>
    ''' CardRecordID is the value getEmailAddresses falls back to when it gets no argument. The
    ''' constructor's default record-id name, "CardRecordID", matches this column.
    ''' </summary>
    Protected _CardRecordID As Integer
    ''' <summary>
    ''' CardIdentification is text kept apart from the Integer CardRecordID. This class never
    ''' derives one from the other.
    ''' </summary>
    Protected _CardIdentification As String
    ''' <summary>
    ''' Name, LastName and FirstName are three separate fields. Nothing here builds Name from the
    ''' other two or keeps them in step, and GetRecords sorts on the Name column only.
    ''' </summary>
    Protected _Name As String
    Protected _LastName As String
    Protected _FirstName As String
    Protected _IsIndividual As String
    Protected _IsInactive As String
    Protected _CurrencyID As Integer
    ''' <summary>
    ''' Picture is held as plain String like the other free-text columns, with no conversion on read
    ''' or write.
    ''' </summary>
    Protected _Picture As String
    Protected _Notes As String
    ''' <summary>
    ''' Identifiers (String) and IdentifierID (Integer) are separate columns, and this class does
    ''' not link them.
    ''' </summary>
    Protected _Identifiers As String
    Protected _IdentifierID As Integer
    ''' <summary>
    ''' The custom list ids and custom fields each come as a numbered set of three, and every member
    ''' has its own backing field and property.
    ''' </summary>
    Protected _CustomList1ID As Integer
    Protected _CustomList2ID As Integer
    Protected _CustomList3ID As Integer
    Protected _CustomField1 As String
    Protected _CustomField2 As String
    Protected _CustomField3 As String
    ''' <summary>
    ''' This begins the first of three bank account blocks. The second and third repeat BSBCode,
    ''' BankAccountNumber, BankAccountName and a value and type-id pair under the suffixes 2 and 3.
    ''' BankParticulars, BankCode and BankReference exist only for the first block.
    ''' </summary>
    Protected _BSBCode As String
    Protected _BankAccountNumber As String
    Protected _BankAccountName As String
    Protected _BankParticulars As String
    Protected _BankCode As String
    Protected _BankReference As String
    ''' <summary>
    ''' Rates, pay amounts and similar numeric columns are held as String, so any arithmetic or
    ''' comparison on them needs an explicit parse by the caller. An unset one is Nothing, not zero.
    ''' </summary>
    Protected _HourlyBillingRate As String
    Protected _EstimatedCostPerHour As String
    ''' <summary>
    ''' These Integer id fields, like the other ...ID fields in this class, are stored exactly as
    ''' set. Nothing here checks their range or what they point to, and an unset one is 0.
    ''' </summary>
    Protected _EmploymentBasisID As Integer
    Protected _EmploymentCategoryID As Integer
    Protected _EmploymentStatusID As Integer
    ''' <summary>
    ''' Date is a value type, so StartDate, DateOfBirth and TerminationDate start as 1/1/0001 when
    ''' no value is set. A missing date therefore shows up as that minimum value, never as Nothing.
    ''' </summary>
    Protected _StartDate As Date
    Protected _TaxScaleID As Integer
    ''' <summary>
    ''' TaxFileNumber is a String, so any leading zeros, spaces or separators are kept exactly as
    ''' given.
    ''' </summary>
    Protected _TaxFileNumber As String
    Protected _DateOfBirth As Date
    ''' <summary>
    ''' TotalRebates and ExtraTax are text like the other money columns, so "0", "" and Nothing are
    ''' three different stored values.
    ''' </summary>
    Protected _TotalRebates As String
    Protected _ExtraTax As String
    ''' <summary>
    ''' TerminationDate, TerminationMethodID, TerminatedBy and TerminationReason are stored
    ''' separately. Nothing here requires them to be set together, so a row can carry a reason with
    ''' an unset date.
    ''' </summary>
    Protected _TerminationDate As Date
    Protected _TerminationMethodID As Integer
    Protected _TerminatedBy As String
    Protected _TerminationReason As String
    ''' <summary>
    ''' SuperannuationFundID and SuperannuationMembershipNumber are set and read separately. A
    ''' membership number can be present while the fund id is still 0.
    ''' </summary>
    Protected _SuperannuationFundID As Integer
    Protected _SuperannuationMembershipNumber As String
    Protected _WagesExpenseAccountID As Integer
    Protected _PayBasisID As Integer
    Protected _BasePay As String
    Protected _PayFrequencyID As Integer
    ''' <summary>
    ''' NumberBankAccounts is text and is not checked against how many of the three bank blocks are
    ''' filled. For example, it can hold "1" while BSBCode2 and BankAccountNumber2 are also set.
    ''' </summary>
    Protected _NumberBankAccounts As String
    ''' <summary>
    ''' Each BankNValue is paired with a BankNValueTypeID by name only. Neither is used here to
    ''' interpret or check the other.
    ''' </summary>
    Protected _Bank1Value As String
    Protected _Bank1ValueTypeID As Integer
    Protected _BSBCode2 As String
    Protected _BankAccountNumber2 As String
    Protected _BankAccountName2 As String
    Protected _Bank2Value As String
    Protected _Bank2ValueTypeID As Integer
    Protected _BSBCode3 As String
    Protected _BankAccountNumber3 As String
    Protected _BankAccountName3 As String
    Protected _Bank3Value As String
    Protected _Bank3ValueTypeID As Integer
    Protected _StatementText As String
    Protected _Gender As String
    Protected _PaymentTypeID As Integer
    Protected _UseTimesheets As String
    Protected _EmploymentClassificationID As Integer
    ''' <summary>
    ''' WithholdingVariationRate and HoursInPayPeriod are text, so something like "7.5" must be
    ''' parsed before it can be multiplied or compared.
    ''' </summary>
    Protected _WithholdingVariationRate As String
    Protected _HoursInPayPeriod As String
    ''' <summary>
    ''' DefaultWagesID, CostCentreID, RecurringPayID and PaymentDeliveryID are plain Integers with
    ''' no lookup. A value of 0 cannot be told apart from "not set".
    ''' </summary>
    Protected _DefaultWagesID As Integer
    Protected _CostCentreID As Integer
    Protected _RecurringPayID As Integer
    Protected _PaymentDeliveryID As Integer
    ''' <summary>
    ''' PaySlipDelType and PaySlipEmail are stored as given. This PaySlipEmail is not compared with,
    ''' or filled from, the addresses that getEmailAddresses reads from MYOB.Address.
    ''' </summary>
    Protected _PaySlipDelType As String
    Protected _PaySlipEmail As String
    ''' <summary>
    ''' ChangeControl is the last column field. Like the others, it is only read or written through
    ''' its property or directly by a subclass.
    ''' </summary>
    Protected _ChangeControl As String


#Region "Public Fields"
    ''' <summary>
    ''' Each property below passes straight through to its Protected field. The getter returns the
    ''' field and the setter overwrites it, with no validation, trimming or type conversion. A
    ''' subclass writing the field directly and a caller using the property therefore always see the
    ''' same value.
    ''' </summary>
    Public Property EmployeeID As Integer
        Get
            Return _EmployeeID
        End Get
        Set(ByVal Value As Integer)
            _EmployeeID = Value
        End Set
    End Property
    Public Property IsPaidElectronically As String
        Get
            Return _IsPaidElectronically
        End Get
        Set(ByVal Value As String)
            _IsPaidElectronically = Value
        End Set
    End Property
    ''' <summary>
    ''' Assigning this property changes which card a later getEmailAddresses call with no argument
    ''' will query. For example, after CardRecordID = 42 that call filters on '42'.
    ''' </summary>
    Public Property CardRecordID As Integer
        Get
            Return _CardRecordID
        End Get
        Set(ByVal Value As Integer)
            _CardRecordID = Value
        End Set
    End Property
    Public Property CardIdentification As String
        Get
            Return _CardIdentification
        End Get
        Set(ByVal Value As String)
            _CardIdentification = Value
        End Set
    End Property
    ''' <summary>
    ''' Name is the first sort key in GetRecords, but setting it on an instance neither re-sorts nor
    ''' re-queries anything.
    ''' </summary>
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property
    Public Property LastName As String
        Get
            Return _LastName
        End Get
        Set(ByVal Value As String)
            _LastName = Value
        End Set
    End Property
    Public Property FirstName As String
        Get
            Return _FirstName
        End Get
        Set(ByVal Value As String)
            _FirstName = Value
        End Set
    End Property
    Public Property IsIndividual As String
        Get
            Return _IsIndividual
        End Get
        Set(ByVal Value As String)
            _IsIndividual = Value
        End Set
    End Property
    Public Property IsInactive As String
        Get
            Return _IsInactive
        End Get
        Set(ByVal Value As String)
            _IsInactive = Value
        End Set
    End Property
    Public Property CurrencyID As Integer
        Get
            Return _CurrencyID
        End Get
        Set(ByVal Value As Integer)
            _CurrencyID = Value
        End Set
    End Property
    Public Property Picture As String
        Get
            Return _Picture
        End Get
        Set(ByVal Value As String)
            _Picture = Value
        End Set
    End Property
    Public Property Notes As String
        Get
            Return _Notes
        End Get
        Set(ByVal Value As String)
            _Notes = Value
        End Set
    End Property
    Public Property Identifiers As String
        Get
            Return _Identifiers
        End Get
        Set(ByVal Value As String)
            _Identifiers = Value
        End Set
    End Property
    Public Property IdentifierID As Integer
        Get
            Return _IdentifierID
        End Get
        Set(ByVal Value As Integer)
            _IdentifierID = Value
        End Set
    End Property
    Public Property CustomList1ID As Integer
        Get
            Return _CustomList1ID
        End Get
        Set(ByVal Value As Integer)
            _CustomList1ID = Value
        End Set
    End Property
    Public Property CustomList2ID As Integer
        Get
            Return _CustomList2ID
        End Get
        Set(ByVal Value As Integer)
            _CustomList2ID = Value
        End Set
    End Property
    Public Property CustomList3ID As Integer
        Get
            Return _CustomList3ID
        End Get
        Set(ByVal Value As Integer)
            _CustomList3ID = Value
        End Set
    End Property
    Public Property CustomField1 As String
        Get
            Return _CustomField1
        End Get
        Set(ByVal Value As String)
            _CustomField1 = Value
        End Set
    End Property
    Public Property CustomField2 As String
        Get
            Return _CustomField2
        End Get
        Set(ByVal Value As String)
            _CustomField2 = Value
        End Set
    End Property
    Public Property CustomField3 As String
        Get
            Return _CustomField3
        End Get
        Set(ByVal Value As String)
            _CustomField3 = Value
        End Set
    End Property
    Public Property BSBCode As String
        Get
            Return _BSBCode
        End Get
        Set(ByVal Value As String)
            _BSBCode = Value
        End Set
    End Property
    Public Property BankAccountNumber As String
        Get
            Return _BankAccountNumber
        End Get
        Set(ByVal Value As String)
            _BankAccountNumber = Value
        End Set
    End Property
    Public Property BankAccountName As String
        Get
            Return _BankAccountName
        End Get
        Set(ByVal Value As String)
            _BankAccountName = Value
        End Set
    End Property
    Public Property BankParticulars As String
        Get
            Return _BankParticulars
        End Get
        Set(ByVal Value As String)
            _BankParticulars = Value
        End Set
    End Property
    Public Property BankCode As String
        Get
            Return _BankCode
        End Get
        Set(ByVal Value As String)
            _BankCode = Value
        End Set
    End Property
    Public Property BankReference As String
        Get
            Return _BankReference
        End Get
        Set(ByVal Value As String)
            _BankReference = Value
        End Set
    End Property
    ''' <summary>
    ''' The value is returned exactly as stored, so "12.50" and "12.5" remain different strings even
    ''' though they parse to the same number.
    ''' </summary>
    Public Property HourlyBillingRate As String
        Get
            Return _HourlyBillingRate
        End Get
        Set(ByVal Value As String)
            _HourlyBillingRate = Value
        End Set
    End Property
    Public Property EstimatedCostPerHour As String
        Get
            Return _EstimatedCostPerHour
        End Get
        Set(ByVal Value As String)
            _EstimatedCostPerHour = Value
        End Set
    End Property
    Public Property EmploymentBasisID As Integer
        Get
            Return _EmploymentBasisID
        End Get
        Set(ByVal Value As Integer)
            _EmploymentBasisID = Value
        End Set
    End Property
    Public Property EmploymentCategoryID As Integer
        Get
            Return _EmploymentCategoryID
        End Get
        Set(ByVal Value As Integer)
            _EmploymentCategoryID = Value
        End Set
    End Property
    Public Property EmploymentStatusID As Integer
        Get
            Return _EmploymentStatusID
        End Get
        Set(ByVal Value As Integer)
            _EmploymentStatusID = Value
        End Set
    End Property
    ''' <summary>
    ''' Assigning Nothing to this Date property stores the Date minimum, because Visual Basic
    ''' converts Nothing to a value type's default.
    ''' </summary>
    Public Property StartDate As Date
        Get
            Return _StartDate
        End Get
        Set(ByVal Value As Date)
            _StartDate = Value
        End Set
    End Property
    Public Property TaxScaleID As Integer
        Get
            Return _TaxScaleID
        End Get
        Set(ByVal Value As Integer)
            _TaxScaleID = Value
        End Set
    End Property
    Public Property TaxFileNumber As String
        Get
            Return _TaxFileNumber
        End Get
        Set(ByVal Value As String)
            _TaxFileNumber = Value
        End Set
    End Property
    Public Property DateOfBirth As Date
        Get
            Return _DateOfBirth
        End Get
        Set(ByVal Value As Date)
            _DateOfBirth = Value
        End Set
    End Property
    Public Property TotalRebates As String
        Get
            Return _TotalRebates
        End Get
        Set(ByVal Value As String)
            _TotalRebates = Value
        End Set
    End Property
    Public Property ExtraTax As String
        Get
            Return _ExtraTax
        End Get
        Set(ByVal Value As String)
            _ExtraTax = Value
        End Set
    End Property
    Public Property TerminationDate As Date
        Get
            Return _TerminationDate
        End Get
        Set(ByVal Value As Date)
            _TerminationDate = Value
        End Set
    End Property
    Public Property TerminationMethodID As Integer
        Get
            Return _TerminationMethodID
        End Get
        Set(ByVal Value As Integer)
            _TerminationMethodID = Value
        End Set
    End Property
    Public Property TerminatedBy As String
        Get
            Return _TerminatedBy
        End Get
        Set(ByVal Value As String)
            _TerminatedBy = Value
        End Set
    End Property
    Public Property TerminationReason As String
        Get
            Return _TerminationReason
        End Get
        Set(ByVal Value As String)
            _TerminationReason = Value
        End Set
    End Property
    Public Property SuperannuationFundID As Integer
        Get
            Return _SuperannuationFundID
        End Get
        Set(ByVal Value As Integer)
            _SuperannuationFundID = Value
        End Set
    End Property
    Public Property SuperannuationMembershipNumber As String
        Get
            Return _SuperannuationMembershipNumber
        End Get
        Set(ByVal Value As String)
            _SuperannuationMembershipNumber = Value
        End Set
    End Property
    Public Property WagesExpenseAccountID As Integer
        Get
            Return _WagesExpenseAccountID
        End Get
        Set(ByVal Value As Integer)
            _WagesExpenseAccountID = Value
        End Set
    End Property
    Public Property PayBasisID As Integer
        Get
            Return _PayBasisID
        End Get
        Set(ByVal Value As Integer)
            _PayBasisID = Value
        End Set
    End Property
    Public Property BasePay As String
        Get
            Return _BasePay
        End Get
        Set(ByVal Value As String)
            _BasePay = Value
        End Set
    End Property
    Public Property PayFrequencyID As Integer
        Get
            Return _PayFrequencyID
        End Get
        Set(ByVal Value As Integer)
            _PayFrequencyID = Value
        End Set
    End Property
    ''' <summary>
    ''' Reading or writing this count does not add, clear or check any of the numbered bank fields.
    ''' </summary>
    Public Property NumberBankAccounts As String
        Get
            Return _NumberBankAccounts
        End Get
        Set(ByVal Value As String)
            _NumberBankAccounts = Value
        End Set
    End Property
    Public Property Bank1Value As String
        Get
            Return _Bank1Value
        End Get
        Set(ByVal Value As String)
            _Bank1Value = Value
        End Set
    End Property
    Public Property Bank1ValueTypeID As Integer
        Get
            Return _Bank1ValueTypeID
        End Get
        Set(ByVal Value As Integer)
            _Bank1ValueTypeID = Value
        End Set
    End Property
    Public Property BSBCode2 As String
        Get
            Return _BSBCode2
        End Get
        Set(ByVal Value As String)
            _BSBCode2 = Value
        End Set
    End Property
    Public Property BankAccountNumber2 As String
        Get
            Return _BankAccountNumber2
        End Get
        Set(ByVal Value As String)
            _BankAccountNumber2 = Value
        End Set
    End Property
    Public Property BankAccountName2 As String
        Get
            Return _BankAccountName2
        End Get
        Set(ByVal Value As String)
            _BankAccountName2 = Value
        End Set
    End Property
    Public Property Bank2Value As String
        Get
            Return _Bank2Value
        End Get
        Set(ByVal Value As String)
            _Bank2Value = Value
        End Set
    End Property
    Public Property Bank2ValueTypeID As Integer
        Get
            Return _Bank2ValueTypeID
        End Get
        Set(ByVal Value As Integer)
            _Bank2ValueTypeID = Value
        End Set
    End Property
    Public Property BSBCode3 As String
        Get
            Return _BSBCode3
        End Get
        Set(ByVal Value As String)
            _BSBCode3 = Value
        End Set
    End Property
    Public Property BankAccountNumber3 As String
        Get
            Return _BankAccountNumber3
        End Get
        Set(ByVal Value As String)
            _BankAccountNumber3 = Value
        End Set
    End Property
    Public Property BankAccountName3 As String
        Get
            Return _BankAccountName3
        End Get
        Set(ByVal Value As String)
            _BankAccountName3 = Value
        End Set
    End Property
    Public Property Bank3Value As String
        Get
            Return _Bank3Value
        End Get
        Set(ByVal Value As String)
            _Bank3Value = Value
        End Set
    End Property
    Public Property Bank3ValueTypeID As Integer
        Get
            Return _Bank3ValueTypeID
        End Get
        Set(ByVal Value As Integer)
            _Bank3ValueTypeID = Value
        End Set
    End Property
    Public Property StatementText As String
        Get
            Return _StatementText
        End Get
        Set(ByVal Value As String)
            _StatementText = Value
        End Set
    End Property
    Public Property Gender As String
        Get
            Return _Gender
        End Get
        Set(ByVal Value As String)
            _Gender = Value
        End Set
    End Property
    ''' <summary>
    ''' PaymentTypeID is kept separate from IsPaidElectronically. Changing one never updates the
    ''' other.
    ''' </summary>
    Public Property PaymentTypeID As Integer
        Get
            Return _PaymentTypeID
        End Get
        Set(ByVal Value As Integer)
            _PaymentTypeID = Value
        End Set
    End Property
    Public Property UseTimesheets As String
        Get
            Return _UseTimesheets
        End Get
        Set(ByVal Value As String)
            _UseTimesheets = Value
        End Set
    End Property
    Public Property EmploymentClassificationID As Integer
        Get
            Return _EmploymentClassificationID
        End Get
        Set(ByVal Value As Integer)
            _EmploymentClassificationID = Value
        End Set
    End Property
    Public Property WithholdingVariationRate As String
        Get
            Return _WithholdingVariationRate
        End Get
        Set(ByVal Value As String)
            _WithholdingVariationRate = Value
        End Set
    End Property
    Public Property HoursInPayPeriod As String
        Get
            Return _HoursInPayPeriod
        End Get
        Set(ByVal Value As String)
            _HoursInPayPeriod = Value
        End Set
    End Property
    Public Property DefaultWagesID As Integer
        Get
            Return _DefaultWagesID
        End Get
        Set(ByVal Value As Integer)
            _DefaultWagesID = Value
        End Set
    End Property
    Public Property CostCentreID As Integer
        Get
            Return _CostCentreID
        End Get
        Set(ByVal Value As Integer)
            _CostCentreID = Value
        End Set
    End Property
    Public Property RecurringPayID As Integer
        Get
            Return _RecurringPayID
        End Get
        Set(ByVal Value As Integer)
            _RecurringPayID = Value
        End Set
    End Property
    Public Property PaymentDeliveryID As Integer
        Get
            Return _PaymentDeliveryID
        End Get
        Set(ByVal Value As Integer)
            _PaymentDeliveryID = Value
        End Set
    End Property
    Public Property PaySlipDelType As String
        Get
            Return _PaySlipDelType
        End Get
        Set(ByVal Value As String)
            _PaySlipDelType = Value
        End Set
    End Property
    ''' <summary>
    ''' Any string is accepted here, including an empty one or text that is not an address; no
    ''' format check is made.
    ''' </summary>
    Public Property PaySlipEmail As String
        Get
            Return _PaySlipEmail
        End Get
        Set(ByVal Value As String)
            _PaySlipEmail = Value
        End Set
    End Property
    Public Property ChangeControl As String
        Get
            Return _ChangeControl
        End Get
        Set(ByVal Value As String)
            _ChangeControl = Value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' The defaults make the class read from MYOB.Employees, identify rows by CardRecordID and
    ''' target Myob.Import_Employee_Cards. A subclass can pass other names to reuse the same column
    ''' mapping.
    ''' </summary>
    Sub New(Optional sInputTable As String = "MYOB.Employees", Optional ByVal sRecordID As String = "CardRecordID", Optional sOutputTable As String = "Myob.Import_Employee_Cards")
        ' The three names go to MyBase.New in the order they are received: input table, record-id
        ' column, output table. Called with no arguments this passes "MYOB.Employees",
        ' "CardRecordID" and "Myob.Import_Employee_Cards". A caller who passes only sOutputTable
        ' by name keeps the other two defaults.
        MyBase.New(sInputTable, sRecordID, sOutputTable)
    End Sub
    ''' <summary>
    ''' Returns the Email column of every MYOB.Address row for one card, ordered by Location. The
    ''' first row is therefore the address with the lowest Location.
    ''' </summary>
    Public Overridable Function getEmailAddresses(Optional sCardRecordID As String = "") As ADODB.Recordset
        ' The Try covers both converting the id and running the query, so a failure in either step
        ' ends in the Catch below.
        Try
            ' An empty argument means "this employee", using the CardRecordID already loaded on
            ' the instance. If nothing has been loaded, that is 0.
            If sCardRecordID = "" Then sCardRecordID = CStr(Me.CardRecordID)
            ' Single quotes in the id are doubled so the value stays inside its SQL string
            ' literal. For example, 12'3 is sent as '12''3'.
            Dim sSQL As String = "SELECT Email FROM MYOB.Address WHERE CardRecordID = '" & Replace(sCardRecordID, "'", "''") & "' ORDER BY Location;"
            ' The recordset comes straight from GetRecordset. For a loaded id of 42 the statement
            ' is SELECT Email FROM MYOB.Address WHERE CardRecordID = '42' ORDER BY Location;. The
            ' id is compared as a quoted string literal even though CardRecordID is an Integer on
            ' this class.
            getEmailAddresses = GetRecordset(sSQL, "")
        Catch ex As Exception
            ' Any failure, including a failed query, yields Nothing instead of an exception.
            ' Callers must test for Nothing before reading rows, and must treat it differently
            ' from an empty recordset.
            getEmailAddresses = Nothing
        End Try
    End Function
    ''' <summary>
    ''' The whole SELECT is built here, and rows always come back sorted by Name and then
    ''' CardRecordID.
    ''' </summary>
    Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
        If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
        ' strCriteria is pasted verbatim between the table name and ORDER BY, so it must be empty
        ' or a complete clause such as "WHERE ...". Its text is not escaped here.
        GetRecords = GetMYOBRecordset("SELECT MYOB.Employees.* FROM MYOB.Employees " & strCriteria & " ORDER BY Name, CardRecordID;", 0)
    End Function
    Public Overridable Function GetDataObjects(Optional ByVal sCriteria As String = "", Optional ByVal sOrdering As String = "") As PagedCollection(Of Customer)
        GetDataObjects = Nothing
    End Function
End Class
''' <summary>
''' Maps one row of MYOB.ItemMovement, keyed by ItemMovementID. It follows the same backing-field
''' and property pattern as Employees.
''' </summary>
Public Class ItemMovement
    Inherits MYOB_Table
    ''' <summary>
    ''' ItemMovement declares no query methods of its own, so reading its rows goes through what
    ''' MYOB_Table provides for the names given in its constructor. Its Integer fields start at 0
    ''' when unset.
    ''' </summary>
    Protected _ItemMovementID As Integer
    Protected _ItemID As Integer
    ''' <summary>
    ''' FinancialYear and Period are text, so sorting or comparing them as strings is lexical. For
    ''' example, "10" orders before "9", and "2" is greater than "10".
    ''' </summary>
    Protected _FinancialYear As String
    Protected _Period As String
    Protected _UnitChange As String
    ''' <summary>
    ''' UnitChange and DollarChange are text, so they must be parsed before they can be summed or
    ''' compared as numbers.
    ''' </summary>
    Protected _DollarChange As String
    ''' <summary>
    ''' As in Employees, each property here only returns or overwrites its backing field, with no
    ''' checks.
    ''' </summary>
    Public Property ItemMovementID As Integer
        Get
            Return _ItemMovementID
        End Get
        Set(ByVal Value As Integer)
            _ItemMovementID = Value
        End Set
    End Property
    Public Property ItemID As Integer
        Get
            Return _ItemID
        End Get
        Set(ByVal Value As Integer)
            _ItemID = Value
        End Set
    End Property
    Public Property FinancialYear As String
        Get
            Return _FinancialYear
        End Get
        Set(ByVal Value As String)
            _FinancialYear = Value
        End Set
    End Property
    Public Property Period As String
        Get
            Return _Period
        End Get
        Set(ByVal Value As String)
            _Period = Value
        End Set
    End Property
    ''' <summary>
    ''' A value such as "-3" is stored as that exact text. No sign or range check is made, so any
    ''' string is accepted unchanged.
    ''' </summary>
    Public Property UnitChange As String
        Get
            Return _UnitChange
        End Get
        Set(ByVal Value As String)
            _UnitChange = Value
        End Set
    End Property
    ''' <summary>
    ''' DollarChange is set separately from UnitChange. Nothing here checks that the two agree in
    ''' sign or that either is present.
    ''' </summary>
    Public Property DollarChange As String
        Get
            Return _DollarChange
        End Get
        Set(ByVal Value As String)
            _DollarChange = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike Employees, the table names here are fixed. The class always reads MYOB.ItemMovement
    ''' and targets Myob.ItemMovement.
    ''' </summary>
    Sub New()
        ' The record-id name "ItemMovementID" matches the ItemMovementID field above. Because the
        ' constructor takes no parameters, a subclass cannot point it at another table through
        ' MyBase.New.
        MyBase.New("MYOB.ItemMovement", "ItemMovementID", "Myob.ItemMovement")
    End Sub

End Class
End Namespace
