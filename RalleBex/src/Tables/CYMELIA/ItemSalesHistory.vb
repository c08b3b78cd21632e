' Holds one row of item sales history: an item ID, a financial year and period, and that period's
' units sold, sale amount and cost of sales. The record carries no logic of its own. The
' constructor only binds it, through the base table class, to its source table, key field and
' output table.
Imports ADODB

Namespace Tables.CYMELIA

    Public Class ItemSalesHistory
        Inherits MYOB_Table

#Region "Private and Public Properties"
        Protected _ItemSalesHistoryID As Integer
        Protected _ItemID As Integer
        Protected _FinancialYear As String
        Protected _Period As String
        ''' <summary>
        ''' Units and amounts are kept as strings, so no parsing or numeric check happens here. Any
        ''' conversion is left to whatever reads or writes them.
        ''' </summary>
        Protected _UnitsSold As String
        Protected _SaleAmount As String
        Protected _CostOfSalesAmount As String


        Public Property ItemSalesHistoryID() As Integer
            Get
                Return _ItemSalesHistoryID
            End Get
            Set(value As Integer)
                _ItemSalesHistoryID = value
            End Set
        End Property
        Public Property ItemID() As Integer
            Get
                Return _ItemID
            End Get
            Set(value As Integer)
                _ItemID = value
            End Set
        End Property
        Public Property FinancialYear() As String
            Get
                Return _FinancialYear
            End Get
            Set(value As String)
                _FinancialYear = value
            End Set
        End Property
        Public Property Period() As String
            Get
                Return _Period
            End Get
            Set(value As String)
                _Period = value
            End Set
        End Property
        Public Property UnitsSold() As String
            Get
                Return _UnitsSold
            End Get
            Set(value As String)
                _UnitsSold = value
            End Set
        End Property
        Public Property SaleAmount() As String
            Get
                Return _SaleAmount
            End Get
            Set(value As String)
                _SaleAmount = value
            End Set
        End Property
        Public Property CostOfSalesAmount() As String
            Get
                Return _CostOfSalesAmount
            End Get
            Set(value As String)
                _CostOfSalesAmount = value
            End Set
        End Property
#End Region

        Public Sub New()

            ' The arguments follow the base class's order: input table, record ID field, then
            ' output table. The same order is seen in the PurchaseLine constructor.
            MyBase.New("MYOB.ItemSalesHistory", "ItemSalesHistoryID", "MYOB.Import_Item_Sales")


        End Sub

    End Class


End Namespace
