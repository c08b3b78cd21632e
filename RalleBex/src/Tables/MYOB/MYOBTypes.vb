' Mirrors MYOB accounting tables as typed classes: each class holds one table's columns in
' protected backing fields, exposes them through plain read/write properties, and gives its table
' names and key column to the MYOB_Table or ML_MYOB_Table base constructor. Most classes pass
' three strings, which Currency and Terms name InputTable, IndexField and OutputTable. MoneySpent
' instead derives from ML_MYOB_Table and passes a fourth argument, a new ServicePurchaseLine,
' while MoneySpentLine returns a new MoneySpent from its getParent override. Several classes give
' the base the same output name, so their rows are routed to one destination. Terms is the only
' class here that replaces record reading, with a SELECT it builds itself.
Namespace Tables.MYOB
''' <summary>
''' Holds one purchase header row; the key column handed to the base is PurchaseID, and the same
''' name is given for both the input and the output table.
''' </summary>
Public Class Purchase
    Inherits MYOB_Table

    ''' <summary>
    ''' Integer keys and foreign IDs default to 0 until assigned, so a fresh Purchase cannot be told
    ''' apart from one whose stored ID really is 0 by this field alone.
    ''' </summary>
    Protected _PurchaseID As Integer
    Protected _CardRecordID As Integer
    Protected _PurchaseNumber As String
    Protected _SupplierInvoiceNumber As String
    ''' <summary>
    ''' Yes/no style columns such as this one are kept as String, not Boolean, so whatever text the
    ''' source holds passes through unchanged and no conversion happens in this class.
    ''' </summary>
    Protected _IsHistorical As String
    Protected _BackorderPurchaseID As Integer
    ''' <summary>
    ''' A String field left unassigned stays Nothing, not an empty string, while Date fields stay at
    ''' Date.MinValue; callers reading these values must handle both defaults.
    ''' </summary>
    Protected _Date As Date
    ''' <summary>
    ''' Dates are typed Date, so a value assigned from a string goes through VB's implicit
    ''' conversion, which follows the current culture and throws InvalidCastException when the text
    ''' cannot be parsed.
    ''' </summary>
    Protected _PurchaseDate As Date
    Protected _IsThirteenthPeriod As String
    Protected _ShipToAddress As String
    ''' <summary>
    ''' The full address and its six split lines are stored side by side with no code keeping them
    ''' in step; setting ShipToAddress does not change ShipToAddressLine1 to ShipToAddressLine6, and
    ''' the reverse is also true.
    ''' </summary>
    Protected _ShipToAddressLine1 As String
    Protected _ShipToAddressLine2 As String
    Protected _ShipToAddressLine3 As String
    Protected _ShipToAddressLine4 As String
    Protected _ShipToAddressLine5 As String
    Protected _ShipToAddressLine6 As String
    Protected _ShippingMethodID As Integer
    ''' <summary>
    ''' Money amounts are kept as strings, so no arithmetic, rounding or decimal-separator handling
    ''' happens here; the two freight values are stored independently and nothing checks that they
    ''' agree with the tax code.
    ''' </summary>
    Protected _TaxExclusiveFreight As String
    Protected _TaxInclusiveFreight As String
    Protected _FreightTaxCodeID As Integer
    Protected _TotalTax As String
    Protected _PurchaseTypeID As Integer
    Protected _PurchaseStatusID As Integer
    Protected _OrderStatusID As Integer
    Protected _ReversalLinkID As Integer
    Protected _TermsID As Integer
    Protected _TotalLines As String
    ''' <summary>
    ''' TotalPaid is the one total typed Integer while the other totals are strings, so it can only
    ''' hold whole numbers; an assignment such as 12.5 goes through implicit conversion and is
    ''' stored as 12 under banker's rounding.
    ''' </summary>
    Protected _TotalPaid As Integer
    Protected _TotalDeposits As String
    Protected _TotalDebits As String
    Protected _TotalDiscounts As String
    Protected _OutstandingBalance As String
    Protected _Memo As String
    Protected _Comment As String
    ''' <summary>
    ''' PromisedDate is a non-nullable Date, so a purchase with no promised date keeps Date.MinValue
    ''' rather than an empty value.
    ''' </summary>
    Protected _PromisedDate As Date
    Protected _IsTaxInclusive As String
    Protected _IsPrinted As String
    Protected _DaysTillPaid As Integer
    Protected _CurrencyID As Integer
    ''' <summary>
    ''' The exchange rate is stored as text, leaving parsing to the caller; a rate such as 0.65 is
    ''' kept exactly as it was written.
    ''' </summary>
    Protected _TransactionExchangeRate As String
    Protected _CostCentreID As Integer
    Protected _LinesPurged As String
    Protected _PreAuditTrail As String
    Protected _InvoiceDeliveryID As Integer
    Protected _IsAutoRecorded As String
    ''' <summary>
    ''' Every property in this class is a direct pass-through to its backing field with no
    ''' validation, trimming or change notification, so a value that is set is returned exactly as
    ''' given.
    ''' </summary>
    Public Property PurchaseID() As Integer
        Get
            Return _PurchaseID
        End Get
        Set(ByVal value As Integer)
            _PurchaseID = value
        End Set
    End Property
    Public Property CardRecordID() As Integer
        Get
            Return _CardRecordID
        End Get
        Set(ByVal value As Integer)
            _CardRecordID = value
        End Set
    End Property
    Public Property PurchaseNumber() As String
        Get
            Return _PurchaseNumber
        End Get
        Set(ByVal value As String)
            _PurchaseNumber = value
        End Set
    End Property
    Public Property SupplierInvoiceNumber() As String
        Get
            Return _SupplierInvoiceNumber
        End Get
        Set(ByVal value As String)
            _SupplierInvoiceNumber = value
        End Set
    End Property
    Public Property IsHistorical() As String
        Get
            Return _IsHistorical
        End Get
        Set(ByVal value As String)
            _IsHistorical = value
        End Set
    End Property
    Public Property BackorderPurchaseID() As Integer
        Get
            Return _BackorderPurchaseID
        End Get
        Set(ByVal value As Integer)
            _BackorderPurchaseID = value
        End Set
    End Property
    Public Property PurchaseDate() As Date
        Get
            Return _PurchaseDate
        End Get
        Set(ByVal value As Date)
            _PurchaseDate = value
        End Set
    End Property
    Public Property IsThirteenthPeriod() As String
        Get
            Return _IsThirteenthPeriod
        End Get
        Set(ByVal value As String)
            _IsThirteenthPeriod = value
        End Set
    End Property
    Public Property ShipToAddress() As String
        Get
            Return _ShipToAddress
        End Get
        Set(ByVal value As String)
            _ShipToAddress = value
        End Set
    End Property
    Public Property ShipToAddressLine1() As String
        Get
            Return _ShipToAddressLine1
        End Get
        Set(ByVal value As String)
            _ShipToAddressLine1 = value
        End Set
    End Property
    Public Property ShipToAddressLine2() As String
        Get
            Return _ShipToAddressLine2
        End Get
        Set(ByVal value As String)
            _ShipToAddressLine2 = value
        End Set
    End Property
    Public Property ShipToAddressLine3() As String
        Get
            Return _ShipToAddressLine3
        End Get
        Set(ByVal value As String)
            _ShipToAddressLine3 = value
        End Set
    End Property
    Public Property ShipToAddressLine4() As String
        Get
            Return _ShipToAddressLine4
        End Get
        Set(ByVal value As String)
            _ShipToAddressLine4 = value
        End Set
    End Property
    Public Property ShipToAddressLine5() As String
        Get
            Return _ShipToAddressLine5
        End Get
        Set(ByVal value As String)
            _ShipToAddressLine5 = value
        End Set
    End Property
    Public Property ShipToAddressLine6() As String
        Get
            Return _ShipToAddressLine6
        End Get
        Set(ByVal value As String)
            _ShipToAddressLine6 = value
        End Set
    End Property
    Public Property ShippingMethodID() As Integer
        Get
            Return _ShippingMethodID
        End Get
        Set(ByVal value As Integer)
            _ShippingMethodID = value
        End Set
    End Property
    Public Property TaxExclusiveFreight() As String
        Get
            Return _TaxExclusiveFreight
        End Get
        Set(ByVal value As String)
            _TaxExclusiveFreight = value
        End Set
    End Property
    Public Property TaxInclusiveFreight() As String
        Get
            Return _TaxInclusiveFreight
        End Get
        Set(ByVal value As String)
            _TaxInclusiveFreight = value
        End Set
    End Property
    Public Property FreightTaxCodeID() As Integer
        Get
            Return _FreightTaxCodeID
        End Get
        Set(ByVal value As Integer)
            _FreightTaxCodeID = value
        End Set
    End Property
    Public Property TotalTax() As String
        Get
            Return _TotalTax
        End Get
        Set(ByVal value As String)
            _TotalTax = value
        End Set
    End Property
    Public Property PurchaseTypeID() As Integer
        Get
            Return _PurchaseTypeID
        End Get
        Set(ByVal value As Integer)
            _PurchaseTypeID = value
        End Set
    End Property
    Public Property PurchaseStatusID() As Integer
        Get
            Return _PurchaseStatusID
        End Get
        Set(ByVal value As Integer)
            _PurchaseStatusID = value
        End Set
    End Property
    Public Property OrderStatusID() As Integer
        Get
            Return _OrderStatusID
        End Get
        Set(ByVal value As Integer)
            _OrderStatusID = value
        End Set
    End Property
    Public Property ReversalLinkID() As Integer
        Get
            Return _ReversalLinkID
        End Get
        Set(ByVal value As Integer)
            _ReversalLinkID = value
        End Set
    End Property
    Public Property TermsID() As Integer
        Get
            Return _TermsID
        End Get
        Set(ByVal value As Integer)
            _TermsID = value
        End Set
    End Property
    Public Property TotalLines() As String
        Get
            Return _TotalLines
        End Get
        Set(ByVal value As String)
            _TotalLines = value
        End Set
    End Property
    Public Property TotalPaid() As Integer
        Get
            Return _TotalPaid
        End Get
        Set(ByVal value As Integer)
            _TotalPaid = value
        End Set
    End Property
    Public Property TotalDeposits() As String
        Get
            Return _TotalDeposits
        End Get
        Set(ByVal value As String)
            _TotalDeposits = value
        End Set
    End Property
    Public Property TotalDebits() As String
        Get
            Return _TotalDebits
        End Get
        Set(ByVal value As String)
            _TotalDebits = value
        End Set
    End Property
    Public Property TotalDiscounts() As String
        Get
            Return _TotalDiscounts
        End Get
        Set(ByVal value As String)
            _TotalDiscounts = value
        End Set
    End Property
    Public Property OutstandingBalance() As String
        Get
            Return _OutstandingBalance
        End Get
        Set(ByVal value As String)
            _OutstandingBalance = value
        End Set
    End Property
    Public Property Memo() As String
        Get
            Return _Memo
        End Get
        Set(ByVal value As String)
            _Memo = value
        End Set
    End Property
    Public Property Comment() As String
        Get
            Return _Comment
        End Get
        Set(ByVal value As String)
            _Comment = value
        End Set
    End Property
    Public Property PromisedDate() As Date
        Get
            Return _PromisedDate
        End Get
        Set(ByVal value As Date)
            _PromisedDate = value
        End Set
    End Property
    Public Property IsTaxInclusive() As String
        Get
            Return _IsTaxInclusive
        End Get
        Set(ByVal value As String)
            _IsTaxInclusive = value
        End Set
    End Property
    Public Property IsPrinted() As String
        Get
            Return _IsPrinted
        End Get
        Set(ByVal value As String)
            _IsPrinted = value
        End Set
    End Property
    Public Property DaysTillPaid() As Integer
        Get
            Return _DaysTillPaid
        End Get
        Set(ByVal value As Integer)
            _DaysTillPaid = value
        End Set
    End Property
    Public Property CurrencyID() As Integer
        Get
            Return _CurrencyID
        End Get
        Set(ByVal value As Integer)
            _CurrencyID = value
        End Set
    End Property
    Public Property TransactionExchangeRate() As String
        Get
            Return _TransactionExchangeRate
        End Get
        Set(ByVal value As String)
            _TransactionExchangeRate = value
        End Set
    End Property
    Public Property CostCentreID() As Integer
        Get
            Return _CostCentreID
        End Get
        Set(ByVal value As Integer)
            _CostCentreID = value
        End Set
    End Property
    Public Property LinesPurged() As String
        Get
            Return _LinesPurged
        End Get
        Set(ByVal value As String)
            _LinesPurged = value
        End Set
    End Property
    Public Property PreAuditTrail() As String
        Get
            Return _PreAuditTrail
        End Get
        Set(ByVal value As String)
            _PreAuditTrail = value
        End Set
    End Property
    Public Property InvoiceDeliveryID() As Integer
        Get
            Return _InvoiceDeliveryID
        End Get
        Set(ByVal value As Integer)
            _InvoiceDeliveryID = value
        End Set
    End Property
    Public Property IsAutoRecorded() As String
        Get
            Return _IsAutoRecorded
        End Get
        Set(ByVal value As String)
            _IsAutoRecorded = value
        End Set
    End Property
    ''' <summary>
    ''' The three strings are, in order, the input table, the key column and the output table, named
    ''' as in the optional parameters of Currency and Terms.
    ''' </summary>
    Public Sub New()
        MyBase.New("MYOB.Purchases", "PurchaseID", "MYOB.Purchases")
    End Sub
End Class

''' <summary>
''' Holds one line of a spend-money transaction: an account, a tax code, an optional job and the
''' amount both excluding and including tax.
''' </summary>
Public Class MoneySpentLine
    Inherits MYOB_Table

    Protected _MoneySpentLineID As Integer
    Protected _MoneySpentID As Integer
    ''' <summary>
    ''' LineNumber is text, so any ordering done on it compares characters; "10" sorts before "2"
    ''' unless the caller converts it.
    ''' </summary>
    Protected _LineNumber As String
    Protected _AccountID As Integer
    ''' <summary>
    ''' Both amounts are stored as given and never derived from each other; a line of 100.00
    ''' excluding tax does not fill in the tax-inclusive figure.
    ''' </summary>
    Protected _TaxExclusiveAmount As String
    Protected _TaxInclusiveAmount As String
    Protected _JobID As Integer
    Protected _TaxCodeID As Integer
    ''' <summary>
    ''' Kept as String like the other flags in this file, passed through without being read as a
    ''' Boolean.
    ''' </summary>
    Protected _IsMultipleJob As String
    Protected _LineMemo As String
    ''' <summary>
    ''' As in Purchase, these properties only read and write their fields; nothing else is done on
    ''' get or set.
    ''' </summary>
    Public Property MoneySpentLineID() As Integer
        Get
            Return _MoneySpentLineID
        End Get
        Set(ByVal value As Integer)
            _MoneySpentLineID = value
        End Set
    End Property
    Public Property MoneySpentID() As Integer
        Get
            Return _MoneySpentID
        End Get
        Set(ByVal value As Integer)
            _MoneySpentID = value
        End Set
    End Property
    Public Property LineNumber() As String
        Get
            Return _LineNumber
        End Get
        Set(ByVal value As String)
            _LineNumber = value
        End Set
    End Property
    Public Property AccountID() As Integer
        Get
            Return _AccountID
        End Get
        Set(ByVal value As Integer)
            _AccountID = value
        End Set
    End Property
    Public Property TaxExclusiveAmount() As String
        Get
            Return _TaxExclusiveAmount
        End Get
        Set(ByVal value As String)
            _TaxExclusiveAmount = value
        End Set
    End Property
    Public Property TaxInclusiveAmount() As String
        Get
            Return _TaxInclusiveAmount
        End Get
        Set(ByVal value As String)
            _TaxInclusiveAmount = value
        End Set
    End Property
    Public Property JobID() As Integer
        Get
            Return _JobID
        End Get
        Set(ByVal value As Integer)
            _JobID = value
        End Set
    End Property
    Public Property TaxCodeID() As Integer
        Get
            Return _TaxCodeID
        End Get
        Set(ByVal value As Integer)
            _TaxCodeID = value
        End Set
    End Property
    Public Property IsMultipleJob() As String
        Get
            Return _IsMultipleJob
        End Get
        Set(ByVal value As String)
            _IsMultipleJob = value
        End Set
    End Property
    Public Property LineMemo() As String
        Get
            Return _LineMemo
        End Get
        Set(ByVal value As String)
            _LineMemo = value
        End Set
    End Property

    ''' <summary>
    ''' The key column given to the base is MoneySpentID, the parent's ID, not MoneySpentLineID, so
    ''' lines are keyed by the transaction they belong to; the output name is the same one
    ''' MoneySpent gives its base.
    ''' </summary>
    Public Sub New()
        MyBase.New("MYOB.MoneySpentLines", "MoneySpentID", "Myob.Import_Spend_Money")
    End Sub
    ''' <summary>
    ''' Splitting an empty string on the pipe character yields a one-element array holding a single
    ''' empty string, not an empty array, so any caller that loops over the result runs once.
    ''' </summary>
    Public Overrides Function GetWriteFields() As String()
        Return "".Split("|"c)
    End Function
    ''' <summary>
    ''' Returns a freshly built MoneySpent on each call rather than a stored instance, so each
    ''' caller gets a separate object and no state is shared between calls.
    ''' </summary>
    Public Overrides Function getParent() As ML_MYOB_Table
        Return New MoneySpent
    End Function
End Class

''' <summary>
''' Header class for spend-money transactions; unlike the others here it derives from ML_MYOB_Table
''' and has no columns of its own declared in this class.
''' </summary>
Public Class MoneySpent
    Inherits ML_MYOB_Table
    Public Sub New()
        ' Builds a new ServicePurchaseLine as the fourth argument, so every MoneySpent constructed
        ' brings its own line-class instance; the key column and output name match those that
        ' MoneySpentLine gives its base.
        MyBase.New("MYOB.MoneySpent", "MoneySpentID", "Myob.Import_Spend_Money", New ServicePurchaseLine())
    End Sub
End Class

''' <summary>
''' Holds one purchase total per card record for one financial year and period.
''' </summary>
Public Class PurchasesHistory
    Inherits MYOB_Table

    Protected _PurchasesHistoryID As Integer
    Protected _CardRecordID As Integer
    ''' <summary>
    ''' FinancialYear and Period are strings, so a year like 2023 and a period like 7 are compared
    ''' as text wherever they are matched; "10" sorts before "7".
    ''' </summary>
    Protected _FinancialYear As String
    Protected _Period As String
    Protected _PurchaseAmount As String
    ''' <summary>
    ''' Plain pass-through properties; no check ties Period to a valid range or pairs it with
    ''' FinancialYear.
    ''' </summary>
    Public Property PurchasesHistoryID() As Integer
        Get
            Return _PurchasesHistoryID
        End Get
        Set(ByVal value As Integer)
            _PurchasesHistoryID = value
        End Set
    End Property
    Public Property CardRecordID() As Integer
        Get
            Return _CardRecordID
        End Get
        Set(ByVal value As Integer)
            _CardRecordID = value
        End Set
    End Property
    Public Property FinancialYear() As String
        Get
            Return _FinancialYear
        End Get
        Set(ByVal value As String)
            _FinancialYear = value
        End Set
    End Property
    Public Property Period() As String
        Get
            Return _Period
        End Get
        Set(ByVal value As String)
            _Period = value
        End Set
    End Property
    Public Property PurchaseAmount() As String
        Get
            Return _PurchaseAmount
        End Get
        Set(ByVal value As String)
            _PurchaseAmount = value
        End Set
    End Property
    ''' <summary>
    ''' The output name here is the same item-purchases name no matter which card the row belongs
    ''' to.
    ''' </summary>
    Public Sub New()
        MyBase.New("MYOB.PurchasesHistory", "PurchasesHistoryID", "MYOB.Import_Item_Purchases")
    End Sub
End Class

''' <summary>
''' Holds per-item sales figures for one financial year and period: units sold, sale amount and cost
''' of sales.
''' </summary>
Public Class ItemSalesHistory
    Inherits MYOB_Table

    Protected _ItemSalesHistoryID As Integer
    Protected _ItemID As Integer
    Protected _FinancialYear As String
    Protected _Period As String
    ''' <summary>
    ''' Quantities and amounts stay as text; for example, margin as SaleAmount minus
    ''' CostOfSalesAmount is not computed here and needs both strings parsed first.
    ''' </summary>
    Protected _UnitsSold As String
    Protected _SaleAmount As String
    Protected _CostOfSalesAmount As String
    ''' <summary>
    ''' Each property only gets or sets its backing field.
    ''' </summary>
    Public Property ItemSalesHistoryID() As Integer
        Get
            Return _ItemSalesHistoryID
        End Get
        Set(ByVal value As Integer)
            _ItemSalesHistoryID = value
        End Set
    End Property
    Public Property ItemID() As Integer
        Get
            Return _ItemID
        End Get
        Set(ByVal value As Integer)
            _ItemID = value
        End Set
    End Property
    Public Property FinancialYear() As String
        Get
            Return _FinancialYear
        End Get
        Set(ByVal value As String)
            _FinancialYear = value
        End Set
    End Property
    Public Property Period() As String
        Get
            Return _Period
        End Get
        Set(ByVal value As String)
            _Period = value
        End Set
    End Property
    Public Property UnitsSold() As String
        Get
            Return _UnitsSold
        End Get
        Set(ByVal value As String)
            _UnitsSold = value
        End Set
    End Property
    Public Property SaleAmount() As String
        Get
            Return _SaleAmount
        End Get
        Set(ByVal value As String)
            _SaleAmount = value
        End Set
    End Property
    Public Property CostOfSalesAmount() As String
        Get
            Return _CostOfSalesAmount
        End Get
        Set(ByVal value As String)
            _CostOfSalesAmount = value
        End Set
    End Property
    ''' <summary>
    ''' ItemSalesHistory and SalesHistory both give the base the same output name, so item-level and
    ''' card-level sales history go to one destination, keyed by different ID columns.
    ''' </summary>
    Public Sub New()
        MyBase.New("MYOB.ItemSalesHistory", "ItemSalesHistoryID", "MYOB.Import_Item_Sales")
    End Sub
End Class

''' <summary>
''' Holds one sales total per card record for one financial year and period, mirroring
''' PurchasesHistory on the sales side.
''' </summary>
Public Class SalesHistory
    Inherits MYOB_Table

    Protected _SalesHistoryID As Integer
    Protected _CardRecordID As Integer
    Protected _FinancialYear As String
    Protected _Period As String
    Protected _SaleAmount As String
    ''' <summary>
    ''' Each property only gets or sets its backing field.
    ''' </summary>
    Public Property SalesHistoryID() As Integer
        Get
            Return _SalesHistoryID
        End Get
        Set(ByVal value As Integer)
            _SalesHistoryID = value
        End Set
    End Property
    Public Property CardRecordID() As Integer
        Get
            Return _CardRecordID
        End Get
        Set(ByVal value As Integer)
            _CardRecordID = value
        End Set
    End Property
    Public Property FinancialYear() As String
        Get
            Return _FinancialYear
        End Get
        Set(ByVal value As String)
            _FinancialYear = value
        End Set
    End Property
    Public Property Period() As String
        Get
            Return _Period
        End Get
        Set(ByVal value As String)
            _Period = value
        End Set
    End Property
    Public Property SaleAmount() As String
        Get
            Return _SaleAmount
        End Get
        Set(ByVal value As String)
            _SaleAmount = value
        End Set
    End Property
    ''' <summary>
    ''' Gives the same output name as ItemSalesHistory but its own key column, SalesHistoryID.
    ''' </summary>
    Public Sub New()
        MyBase.New("MYOB.SalesHistory", "SalesHistoryID", "MYOB.Import_Item_Sales")
    End Sub
End Class


''' <summary>
''' Holds one currency: its code and name, exchange rate, display formatting settings and the
''' account IDs linked to it for receivables and payables.
''' </summary>
Public Class Currency
    Inherits MYOB_Table

    Protected _CurrencyID As Integer
    Protected _CurrencyCode As String
    Protected _CurrencyName As String
    ''' <summary>
    ''' Formatting and rate values are kept as text and never applied here; for example,
    ''' DecimalPlaces "2" is not used to round ExchangeRate or any amount.
    ''' </summary>
    Protected _ExchangeRate As String
    Protected _CurrencySymbol As String
    ''' <summary>
    ''' DigitGroupingSymbol, NumberDigitsInGroup and DecimalPlaceSymbol are stored separately and
    ''' nothing checks that the grouping and decimal symbols differ.
    ''' </summary>
    Protected _DigitGroupingSymbol As String
    Protected _SymbolPosition As String
    Protected _DecimalPlaces As String
    Protected _NumberDigitsInGroup As String
    Protected _DecimalPlaceSymbol As String
    Protected _NegativeFormat As String
    Protected _UseLeadingZero As String
    ''' <summary>
    ''' Each Linked ID refers to an account record; with no assignment it stays 0, and nothing here
    ''' checks that the ID exists.
    ''' </summary>
    Protected _LinkedReceivablesAccountID As Integer
    Protected _LinkedReceivablesFreightID As Integer
    Protected _LinkedReceivablesDepositsID As Integer
    Protected _LinkedReceivablesDiscountsID As Integer
    Protected _LinkedReceivablesLateFeesID As Integer
    Protected _LinkedPayablesAccountID As Integer
    Protected _LinkedReceivablesChequeID As Integer
    Protected _LinkedPayablesChequeID As Integer
    Protected _LinkedPayablesInventoryID As Integer
    Protected _LinkedPayablesFreightID As Integer
    Protected _LinkedPayablesDepositsID As Integer
    Protected _LinkedPayablesDiscountsID As Integer
    Protected _LinkedPayablesLateFeesID As Integer
    ''' <summary>
    ''' Each property only gets or sets its backing field.
    ''' </summary>
    Public Property CurrencyID() As Integer
        Get
            Return _CurrencyID
        End Get
        Set(ByVal value As Integer)
            _CurrencyID = value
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
    Public Property CurrencyName() As String
        Get
            Return _CurrencyName
        End Get
        Set(ByVal value As String)
            _CurrencyName = value
        End Set
    End Property
    Public Property ExchangeRate() As String
        Get
            Return _ExchangeRate
        End Get
        Set(ByVal value As String)
            _ExchangeRate = value
        End Set
    End Property
    Public Property CurrencySymbol() As String
        Get
            Return _CurrencySymbol
        End Get
        Set(ByVal value As String)
            _CurrencySymbol = value
        End Set
    End Property
    Public Property DigitGroupingSymbol() As String
        Get
            Return _DigitGroupingSymbol
        End Get
        Set(ByVal value As String)
            _DigitGroupingSymbol = value
        End Set
    End Property
    Public Property SymbolPosition() As String
        Get
            Return _SymbolPosition
        End Get
        Set(ByVal value As String)
            _SymbolPosition = value
        End Set
    End Property
    Public Property DecimalPlaces() As String
        Get
            Return _DecimalPlaces
        End Get
        Set(ByVal value As String)
            _DecimalPlaces = value
        End Set
    End Property
    Public Property NumberDigitsInGroup() As String
        Get
            Return _NumberDigitsInGroup
        End Get
        Set(ByVal value As String)
            _NumberDigitsInGroup = value
        End Set
    End Property
    Public Property DecimalPlaceSymbol() As String
        Get
            Return _DecimalPlaceSymbol
        End Get
        Set(ByVal value As String)
            _DecimalPlaceSymbol = value
        End Set
    End Property
    Public Property NegativeFormat() As String
        Get
            Return _NegativeFormat
        End Get
        Set(ByVal value As String)
            _NegativeFormat = value
        End Set
    End Property
    Public Property UseLeadingZero() As String
        Get
            Return _UseLeadingZero
        End Get
        Set(ByVal value As String)
            _UseLeadingZero = value
        End Set
    End Property
    Public Property LinkedReceivablesAccountID() As Integer
        Get
            Return _LinkedReceivablesAccountID
        End Get
        Set(ByVal value As Integer)
            _LinkedReceivablesAccountID = value
        End Set
    End Property
    Public Property LinkedReceivablesFreightID() As Integer
        Get
            Return _LinkedReceivablesFreightID
        End Get
        Set(ByVal value As Integer)
            _LinkedReceivablesFreightID = value
        End Set
    End Property
    Public Property LinkedReceivablesDepositsID() As Integer
        Get
            Return _LinkedReceivablesDepositsID
        End Get
        Set(ByVal value As Integer)
            _LinkedReceivablesDepositsID = value
        End Set
    End Property
    Public Property LinkedReceivablesDiscountsID() As Integer
        Get
            Return _LinkedReceivablesDiscountsID
        End Get
        Set(ByVal value As Integer)
            _LinkedReceivablesDiscountsID = value
        End Set
    End Property
    Public Property LinkedReceivablesLateFeesID() As Integer
        Get
            Return _LinkedReceivablesLateFeesID
        End Get
        Set(ByVal value As Integer)
            _LinkedReceivablesLateFeesID = value
        End Set
    End Property
    Public Property LinkedPayablesAccountID() As Integer
        Get
            Return _LinkedPayablesAccountID
        End Get
        Set(ByVal value As Integer)
            _LinkedPayablesAccountID = value
        End Set
    End Property
    Public Property LinkedReceivablesChequeID() As Integer
        Get
            Return _LinkedReceivablesChequeID
        End Get
        Set(ByVal value As Integer)
            _LinkedReceivablesChequeID = value
        End Set
    End Property
    Public Property LinkedPayablesChequeID() As Integer
        Get
            Return _LinkedPayablesChequeID
        End Get
        Set(ByVal value As Integer)
            _LinkedPayablesChequeID = value
        End Set
    End Property
    Public Property LinkedPayablesInventoryID() As Integer
        Get
            Return _LinkedPayablesInventoryID
        End Get
        Set(ByVal value As Integer)
            _LinkedPayablesInventoryID = value
        End Set
    End Property
    Public Property LinkedPayablesFreightID() As Integer
        Get
            Return _LinkedPayablesFreightID
        End Get
        Set(ByVal value As Integer)
            _LinkedPayablesFreightID = value
        End Set
    End Property
    Public Property LinkedPayablesDepositsID() As Integer
        Get
            Return _LinkedPayablesDepositsID
        End Get
        Set(ByVal value As Integer)
            _LinkedPayablesDepositsID = value
        End Set
    End Property
    Public Property LinkedPayablesDiscountsID() As Integer
        Get
            Return _LinkedPayablesDiscountsID
        End Get
        Set(ByVal value As Integer)
            _LinkedPayablesDiscountsID = value
        End Set
    End Property
    Public Property LinkedPayablesLateFeesID() As Integer
        Get
            Return _LinkedPayablesLateFeesID
        End Get
        Set(ByVal value As Integer)
            _LinkedPayablesLateFeesID = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other constructors here, the table names and key column are optional parameters,
    ''' so the same column layout can be pointed at another table; New Currency() with no arguments
    ''' passes "MYOB.Currency", "CurrencyID" and "MYOB.Currency".
    ''' </summary>
    Public Sub New(Optional InputTable As String = "MYOB.Currency", Optional IndexField As String = "CurrencyID", Optional OutputTable As String = "MYOB.Currency")
        ' Call before MyBase.New is optional syntax and does not change how the base constructor
        ' runs.
        Call MyBase.New(InputTable, IndexField, OutputTable)
    End Sub
End Class

''' <summary>
''' Holds one set of payment terms: late charge and early discount percentages, day counts and the
''' matching dates.
''' </summary>
Public Class Terms
    Inherits MYOB_Table

    Protected _TermsID As Integer
    ''' <summary>
    ''' Percentages are strings, so "2.5" is kept as text and never turned into a rate here;
    ''' converting it is left to the caller.
    ''' </summary>
    Protected _LatePaymentChargePercent As String
    Protected _EarlyPaymentDiscountPercent As String
    Protected _TermsOfPaymentID As Integer
    Protected _ImportPaymentIsDue As String
    ''' <summary>
    ''' Day counts are text while the matching dates are Date values; nothing here computes
    ''' DiscountDate from DiscountDays or BalanceDueDate from BalanceDueDays.
    ''' </summary>
    Protected _DiscountDays As String
    Protected _BalanceDueDays As String
    Protected _DiscountDate As Date
    Protected _BalanceDueDate As Date
    ''' <summary>
    ''' Each property only gets or sets its backing field.
    ''' </summary>
    Public Property TermsID() As Integer
        Get
            Return _TermsID
        End Get
        Set(ByVal value As Integer)
            _TermsID = value
        End Set
    End Property
    Public Property LatePaymentChargePercent() As String
        Get
            Return _LatePaymentChargePercent
        End Get
        Set(ByVal value As String)
            _LatePaymentChargePercent = value
        End Set
    End Property
    Public Property EarlyPaymentDiscountPercent() As String
        Get
            Return _EarlyPaymentDiscountPercent
        End Get
        Set(ByVal value As String)
            _EarlyPaymentDiscountPercent = value
        End Set
    End Property
    Public Property TermsOfPaymentID() As Integer
        Get
            Return _TermsOfPaymentID
        End Get
        Set(ByVal value As Integer)
            _TermsOfPaymentID = value
        End Set
    End Property
    Public Property ImportPaymentIsDue() As String
        Get
            Return _ImportPaymentIsDue
        End Get
        Set(ByVal value As String)
            _ImportPaymentIsDue = value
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
    Public Property DiscountDate() As Date
        Get
            Return _DiscountDate
        End Get
        Set(ByVal value As Date)
            _DiscountDate = value
        End Set
    End Property
    Public Property BalanceDueDate() As Date
        Get
            Return _BalanceDueDate
        End Get
        Set(ByVal value As Date)
            _BalanceDueDate = value
        End Set
    End Property
    ''' <summary>
    ''' Same optional-parameter pattern as Currency; with no arguments it passes "MYOB.Terms",
    ''' "TermsID" and "MYOB.Terms".
    ''' </summary>
    Public Sub New(Optional InputTable As String = "MYOB.Terms", Optional IndexField As String = "TermsID", Optional OutputTable As String = "MYOB.Terms")
        Call MyBase.New(InputTable, IndexField, OutputTable)
    End Sub
    ''' <summary>
    ''' Replaces the base record read with a fixed SELECT on MYOB.Terms; strCriteria is placed
    ''' between the table name and the ordering, so it should be a full clause such as "WHERE
    ''' TermsID = 3".
    ''' </summary>
    Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
        ' With no ordering given, rows are sorted on the key column held in _INDEX_FIELD after it
        ' is passed through SafeName, so results come back in key order rather than in whatever
        ' order the database returns.
        If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
        ' The table name is written into the query, so it reads MYOB.Terms whatever InputTable the
        ' constructor received. For strCriteria "WHERE TermsID = 3" and no ordering the text
        ' becomes "SELECT * FROM MYOB.Terms WHERE TermsID = 3 ORDER BY " plus the SafeName result
        ' and a semicolon; with empty criteria the name is followed by two spaces, which SQL
        ' ignores.
        Return Common.DatabaseFunctions.GetMYOBRecordset("SELECT * FROM MYOB.Terms " & strCriteria & " " & Ordering & ";", 0)
    End Function
End Class

End Namespace
