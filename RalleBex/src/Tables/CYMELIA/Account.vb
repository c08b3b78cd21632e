' Defines an abstract account record that keeps every value as a string and is filled and read
' through its properties. Several properties are second names for one backing field: AccountType
' and AccountTypeID, InactiveAccount and IsInactive, Description and AccountDescription, and
' Balance over CurrentAccountBalance. So a write through one name is seen through the other. The
' constructor passes default input table, index field and output table names to MYOB_Table.
' GetRecords and getQuery build a SELECT over that input table, and GetWriteFields gives the
' ordered field names used for output. Subclasses must supply getAccounts.
Imports RalleBex.Tables
Imports RalleBex.Common
Imports System.Windows.Forms

Namespace Tables.CYMELIA
''' <summary>
''' Values are held as raw strings with no parsing or checks on set, so numbers, flags and dates
''' keep whatever text they were given.
''' </summary>
Public MustInherit Class Account
    Inherits MYOB_Table
    ''' <summary>
    ''' AccountID, ParentAccountID and TaxCodeID have only public getters, so their fields can be
    ''' filled only by this class or a derived one.
    ''' </summary>
    Protected _AccountID As String
    Protected _ParentAccountID As String
    Protected _IsInactive As String
    ''' <summary>
    ''' Both fields are declared on one line and are read and written through AccountNumber and
    ''' AccountName.
    ''' </summary>
    Protected _AccountName, _AccountNumber As String
    Protected _TaxCodeID As String
    Protected _CurrencyID As String
    Protected _CurrencyExchangeAccountID As String
    Protected _AccountClassificationID As String
    Protected _SubAccountClassificationID As String
    Protected _AccountLevel As String
    Protected _AccountTypeID As String
    Protected _LastChequeNumber As String
    Protected _IsReconciled As String
    Protected _LastReconciledDate As String
    Protected _StatementBalance As String
    Protected _IsCreditBalance As String
    Protected _OpeningAccountBalance As String
    ''' <summary>
    ''' Shared by CurrentAccountBalance, which returns it unchanged, and Balance, which strips "$"
    ''' when reading and writing.
    ''' </summary>
    Protected _CurrentAccountBalance As String
    Protected _PreLastYearActivity As String
    Protected _LastYearOpeningBalance As String
    Protected _ThisYearOpeningBalance As String
    Protected _PostThisYearActivity As String
    Protected _AccountDescription As String
    Protected _IsTotal As String
    Protected _CashFlowClassificationID As String
    Protected _BSBCode As String
    Protected _BankAccountNumber As String
    Protected _BankAccountName As String
    Protected _CompanyTradingName As String
    Protected _CreateBankFiles As String
    Protected _BankCode As String
    Protected _DirectEntryUserID As String
    Protected _IsSelfBalancing As String
    Protected _StatementParticulars As String
    Protected _StatementCode As String
    Protected _StatementReference As String
    Protected _AccountantLinkCode As String
    Protected _Header As String
    ''' <summary>
    ''' _CurrencyCode, _ExchangeAccount, _CashFlowClassification and _ReportSubtotal are separate
    ''' from _CurrencyID, _CurrencyExchangeAccountID and _CashFlowClassificationID, so setting one
    ''' of a pair leaves the other unchanged.
    ''' </summary>
    Protected _CurrencyCode As String
    Protected _ExchangeAccount As String
    Protected _CashFlowClassification As String
    Protected _ReportSubtotal As String

    ''' <summary>
    ''' Each subclass decides how criteria and ordering text is applied when it builds its list of
    ''' accounts; both default to empty strings.
    ''' </summary>
    Public MustOverride Function getAccounts(Optional ByVal sCriteria As String = "", Optional ByVal sOrdering As String = "") As List(Of Account)

    ''' <summary>
    ''' AccountNumber, AccountName and IsInactive are Overridable, so a subclass can change what
    ''' they read or store, while the other properties always go straight to their fields.
    ''' </summary>
    Public Overridable Property AccountNumber As String
        Get
            Return _AccountNumber
        End Get
        Set(ByVal Value As String)
            _AccountNumber = Value
        End Set
    End Property

    Public Overridable Property AccountName As String
        Get
            Return _AccountName
        End Get
        Set(ByVal Value As String)
            _AccountName = Value
        End Set
    End Property

    Public Overridable ReadOnly Property AccountID As String
        Get
            Return _AccountID
        End Get
    End Property

    Public Overridable ReadOnly Property ParentAccountID As String
        Get
            Return _ParentAccountID
        End Get
    End Property

    Public Overridable Property IsInactive As String
        Get
            Return _IsInactive
        End Get
        Set(ByVal Value As String)
            _IsInactive = Value
        End Set
    End Property

    Public Overridable ReadOnly Property TaxCodeID As String
        Get
            Return _TaxCodeID
        End Get
    End Property

    ''' <summary>
    ''' Independent of CurrencyCode, which has its own field.
    ''' </summary>
    Public Property CurrencyID() As String
        Get
            Return _CurrencyID
        End Get
        Set(ByVal Value As String)
            _CurrencyID = Value
        End Set
    End Property

    Public Property CurrencyExchangeAccountID() As String
        Get
            Return _CurrencyExchangeAccountID
        End Get
        Set(ByVal Value As String)
            _CurrencyExchangeAccountID = Value
        End Set
    End Property

    Public Property AccountClassificationID() As String
        Get
            Return _AccountClassificationID
        End Get
        Set(ByVal Value As String)
            _AccountClassificationID = Value
        End Set
    End Property

    Public Property SubAccountClassificationID() As String
        Get
            Return _SubAccountClassificationID
        End Get
        Set(ByVal Value As String)
            _SubAccountClassificationID = Value
        End Set
    End Property

    Public Property AccountLevel() As String
        Get
            Return _AccountLevel
        End Get
        Set(ByVal Value As String)
            _AccountLevel = Value
        End Set
    End Property

    ''' <summary>
    ''' Same field as AccountType below, so both names always return the same value.
    ''' </summary>
    Public Property AccountTypeID() As String
        Get
            Return _AccountTypeID
        End Get
        Set(ByVal Value As String)
            _AccountTypeID = Value
        End Set
    End Property

    Public Property LastChequeNumber() As String
        Get
            Return _LastChequeNumber
        End Get
        Set(ByVal Value As String)
            _LastChequeNumber = Value
        End Set
    End Property

    Public Property IsReconciled() As String
        Get
            Return _IsReconciled
        End Get
        Set(ByVal Value As String)
            _IsReconciled = Value
        End Set
    End Property

    Public Property LastReconciledDate() As String
        Get
            Return _LastReconciledDate
        End Get
        Set(ByVal Value As String)
            _LastReconciledDate = Value
        End Set
    End Property

    Public Property StatementBalance() As String
        Get
            Return _StatementBalance
        End Get
        Set(ByVal Value As String)
            _StatementBalance = Value
        End Set
    End Property

    Public Property IsCreditBalance() As String
        Get
            Return _IsCreditBalance
        End Get
        Set(ByVal Value As String)
            _IsCreditBalance = Value
        End Set
    End Property

    Public Property OpeningAccountBalance() As String
        Get
            Return _OpeningAccountBalance
        End Get
        Set(ByVal Value As String)
            _OpeningAccountBalance = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored text as given, so a value set here with a "$" keeps it, unlike Balance.
    ''' </summary>
    Public Property CurrentAccountBalance() As String
        Get
            Return _CurrentAccountBalance
        End Get
        Set(ByVal Value As String)
            _CurrentAccountBalance = Value
        End Set
    End Property

    Public Property PreLastYearActivity() As String
        Get
            Return _PreLastYearActivity
        End Get
        Set(ByVal Value As String)
            _PreLastYearActivity = Value
        End Set
    End Property

    Public Property LastYearOpeningBalance() As String
        Get
            Return _LastYearOpeningBalance
        End Get
        Set(ByVal Value As String)
            _LastYearOpeningBalance = Value
        End Set
    End Property

    Public Property ThisYearOpeningBalance() As String
        Get
            Return _ThisYearOpeningBalance
        End Get
        Set(ByVal Value As String)
            _ThisYearOpeningBalance = Value
        End Set
    End Property

    Public Property PostThisYearActivity() As String
        Get
            Return _PostThisYearActivity
        End Get
        Set(ByVal Value As String)
            _PostThisYearActivity = Value
        End Set
    End Property

    ''' <summary>
    ''' Same field as Description below.
    ''' </summary>
    Public Property AccountDescription() As String
        Get
            Return _AccountDescription
        End Get
        Set(ByVal Value As String)
            _AccountDescription = Value
        End Set
    End Property

    Public Property IsTotal() As String
        Get
            Return _IsTotal
        End Get
        Set(ByVal Value As String)
            _IsTotal = Value
        End Set
    End Property

    Public Property CashFlowClassificationID() As String
        Get
            Return _CashFlowClassificationID
        End Get
        Set(ByVal Value As String)
            _CashFlowClassificationID = Value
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

    Public Property CompanyTradingName() As String
        Get
            Return _CompanyTradingName
        End Get
        Set(ByVal Value As String)
            _CompanyTradingName = Value
        End Set
    End Property

    Public Property CreateBankFiles() As String
        Get
            Return _CreateBankFiles
        End Get
        Set(ByVal Value As String)
            _CreateBankFiles = Value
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

    Public Property DirectEntryUserID() As String
        Get
            Return _DirectEntryUserID
        End Get
        Set(ByVal Value As String)
            _DirectEntryUserID = Value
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

    Public Property AccountantLinkCode() As String
        Get
            Return _AccountantLinkCode
        End Get
        Set(ByVal Value As String)
            _AccountantLinkCode = Value
        End Set
    End Property

    Public Property Header() As String
        Get
            Return _Header
        End Get
        Set(ByVal Value As String)
            _Header = Value
        End Set
    End Property

    ''' <summary>
    ''' Removes every "$" from the stored balance, so "$1,234.50" reads as "1,234.50" and "-$5" as
    ''' "-5"; commas and signs stay.
    ''' </summary>
    Public Property Balance As String
        Get
            ' When the field is Nothing, Replace throws, and the catch turns that into "" so
            ' callers never get Nothing from this getter.
            Try
                Return _CurrentAccountBalance.Replace("$", "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            ' A Nothing value is stored as Nothing, and the getter then returns "".
            Try
                ' The "$" is stripped before storing, so after a set through Balance,
                ' CurrentAccountBalance also returns the stripped text.
                _CurrentAccountBalance = If(value Is Nothing, Nothing, value.Replace("$", ""))
            Catch ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes _AccountTypeID, the same field behind AccountTypeID.
    ''' </summary>
    Public Property AccountType As String
        Get
            Return _AccountTypeID
        End Get
        Set(value As String)
            _AccountTypeID = value
        End Set
    End Property

    Public Property CurrencyCode As String
        Get
            Return _CurrencyCode
        End Get
        Set(value As String)
            _CurrencyCode = value
        End Set
    End Property


    Public Property ExchangeAccount As String
        Get
            Return _ExchangeAccount
        End Get
        Set(value As String)
            _ExchangeAccount = value
        End Set
    End Property

    ''' <summary>
    ''' Goes to _IsInactive directly, not through the Overridable IsInactive, so a subclass override
    ''' of IsInactive is not applied here.
    ''' </summary>
    Public Property InactiveAccount As String
        Get
            Return _IsInactive
        End Get
        Set(value As String)
            _IsInactive = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes _AccountDescription, the same field behind AccountDescription.
    ''' </summary>
    Public Property Description As String
        Get
            Return _AccountDescription
        End Get
        Set(value As String)
            _AccountDescription = value
        End Set
    End Property


    Public Property CashFlowClassification As String
        Get
            Return _CashFlowClassification
        End Get
        Set(value As String)
            _CashFlowClassification = value
        End Set
    End Property


    Public Property ReportSubtotal As String
        Get
            Return _ReportSubtotal
        End Get
        Set(value As String)
            _ReportSubtotal = value
        End Set
    End Property
    ''' <summary>
    ''' With no arguments the record reads from MYOB.Accounts, keys on AccountNumber and targets
    ''' MYOB.Import_Accounts; subclasses can pass other names.
    ''' </summary>
    Public Sub New(
                      Optional ByVal InputTable As String = "MYOB.Accounts",
                      Optional ByVal IndexField As String = "AccountNumber",
                      Optional ByVal OutputTable As String = "MYOB.Import_Accounts")
        ' The fourth base argument is passed as Nothing.
        MyBase.New(InputTable, IndexField, OutputTable, Nothing)
    End Sub

    ''' <summary>
    ''' strCriteria is inserted into the SQL as given, so a caller must include the WHERE keyword
    ''' itself, e.g. "WHERE IsInactive='N'".
    ''' </summary>
    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "",
                              Optional ByVal Ordering As String = "",
                              Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        ' Only an empty Ordering gets the default ordering by the index field wrapped by SafeName;
        ' any other text, even a single space, is used as given.
        If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
        Dim sql As String
        ' With defaults and criteria "WHERE AccountLevel='1'" this yields "SELECT * FROM
        ' MYOB.Accounts WHERE AccountLevel='1' ORDER BY " followed by SafeName's form of
        ' AccountNumber and ";".
        sql = "SELECT * FROM " & _INPUT_TABLE & " " &
                strCriteria & " " &
                Ordering & ";"
        ' The built SQL and 0 are passed to GetMYOBRecordset, which supplies the recordset
        ' returned to the caller.
        Return Common.DatabaseFunctions.GetMYOBRecordset(sql, 0)
    End Function
    ''' <summary>
    ''' Builds the same text as GetRecords but adds no default ordering, so with both arguments
    ''' empty it returns "SELECT * FROM MYOB.Accounts  ;" and row order is left to the database.
    ''' </summary>
    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "",
                              Optional ByVal Ordering As String = "",
                              Optional ByVal MakeSafe As Boolean = True) As String
        Return "SELECT * FROM " & _INPUT_TABLE & " " &
                strCriteria & " " &
                Ordering & ";"
    End Function

    ''' <summary>
    ''' Returns sixteen names in a fixed order. Most match this class's alias properties, such as
    ''' Balance, AccountType, InactiveAccount and Description, rather than the ID-style names.
    ''' TaxCode is the only name that differs from every property shown here.
    ''' </summary>
    Overrides Function GetWriteFields() As String()
        Try
            ' Splitting on the pipe character keeps the order of the string, so changing an
            ' entry's position changes the field order in the returned array.
            Return "AccountNumber|AccountName|Header|Balance|AccountType|LastChequeNumber|TaxCode|CurrencyCode|ExchangeAccount|InactiveAccount|AccountantLinkCode|BankAccountNumber|BankAccountName|Description|CashFlowClassification|ReportSubtotal".Split("|"c)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
End Namespace
