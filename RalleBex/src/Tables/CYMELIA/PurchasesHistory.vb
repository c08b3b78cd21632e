' Holds one row of purchase history: a card, a financial year, a period and the amount bought in
' it, behind read/write properties. The constructor points the base at MYOB.PurchasesHistory for
' reading and at the item-purchases import table for writing.
Namespace Tables.CYMELIA

    Public Class PurchasesHistory
        Inherits MYOB_Table

        ''' <summary>
        ''' Both ID fields are Integers, so unset IDs read as 0 rather than Nothing.
        ''' </summary>
        Protected _PurchasesHistoryID As Integer
        Protected _CardRecordID As Integer
        ''' <summary>
        ''' FinancialYear, Period and PurchaseAmount are all Strings, so years, periods and amounts
        ''' pass through as text with no parsing or range check here.
        ''' </summary>
        Protected _FinancialYear As String
        Protected _Period As String
        Protected _PurchaseAmount As String

        Public Property PurchasesHistoryID() As Integer
            Get
                Return _PurchasesHistoryID
            End Get
            Set(ByVal Value As Integer)
                _PurchasesHistoryID = Value
            End Set
        End Property

        Public Property CardRecordID() As Integer
            Get
                Return _CardRecordID
            End Get
            Set(ByVal Value As Integer)
                _CardRecordID = Value
            End Set
        End Property

        Public Property FinancialYear() As String
            Get
                Return _FinancialYear
            End Get
            Set(ByVal Value As String)
                _FinancialYear = Value
            End Set
        End Property

        Public Property Period() As String
            Get
                Return _Period
            End Get
            Set(ByVal Value As String)
                _Period = Value
            End Set
        End Property

        Public Property PurchaseAmount() As String
            Get
                Return _PurchaseAmount
            End Get
            Set(ByVal Value As String)
                _PurchaseAmount = Value
            End Set
        End Property

        Sub New()
            ' PurchasesHistoryID is the record ID field, and input and output are different
            ' tables.
            MyBase.New("MYOB.PurchasesHistory", "PurchasesHistoryID", "MYOB.Import_Item_Purchases")
        End Sub

    End Class

End Namespace
