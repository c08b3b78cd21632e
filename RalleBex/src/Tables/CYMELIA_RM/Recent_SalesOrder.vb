' Header record for a recent sales order, built on ItemSale with its own protected fields behind
' pass-through properties for dates, ids, comments and totals. Totals, discount and rounding are
' strings, so no arithmetic or checking is done here. Unlike RecentSalesOrderLine, the constructor
' takes its names and sale-line object from the caller and forwards all four unchanged to
' ItemSale.
Namespace Tables.CYMELIA_RM
Public Class Recent_SalesOrder
    Inherits RalleBex.Tables.CYMELIA.ItemSale
    Protected _salesorder_id As Integer
    ''' <summary>
    ''' salesorder_date and expiry_date default to DateTime.MinValue when never set, and nothing
    ''' here checks that expiry_date falls after salesorder_date.
    ''' </summary>
    Protected _salesorder_date As DateTime
    Protected _expiry_date As DateTime
    Protected _staff_id As Integer
    ''' <summary>
    ''' customer_id has its own Integer field here, separate from Customer.customer_id, which
    ''' converts the string _RecordID. This class does not link the two.
    ''' </summary>
    Protected _customer_id As Integer
    Protected _transaction As String
    Protected _original_id As Integer
    Protected _custom As String
    ''' <summary>
    ''' comments uses its own _comments field, whereas Customer.comments maps onto the inherited
    ''' _SaleComment.
    ''' </summary>
    Protected _comments As String
    ''' <summary>
    ''' subtotal, discount, rounding, total_ex and total_inc are plain strings. No total is computed
    ''' from the others, so callers must keep them consistent.
    ''' </summary>
    Protected _subtotal As String
    Protected _discount As String
    Protected _rounding As String
    Protected _total_ex As String
    Protected _total_inc As String
    Protected _status As String
    Protected _exporte As String
    Public Property salesorder_id() As Integer
        Get
            Return _salesorder_id
        End Get
        Set(ByVal Value As Integer)
            _salesorder_id = Value
        End Set
    End Property
    Public Property salesorder_date() As DateTime
        Get
            Return _salesorder_date
        End Get
        Set(ByVal Value As DateTime)
            _salesorder_date = Value
        End Set
    End Property
    Public Property expiry_date() As DateTime
        Get
            Return _expiry_date
        End Get
        Set(ByVal Value As DateTime)
            _expiry_date = Value
        End Set
    End Property
    Public Property staff_id() As Integer
        Get
            Return _staff_id
        End Get
        Set(ByVal Value As Integer)
            _staff_id = Value
        End Set
    End Property
    Public Property customer_id() As Integer
        Get
            Return _customer_id
        End Get
        Set(ByVal Value As Integer)
            _customer_id = Value
        End Set
    End Property
    Public Property transaction() As String
        Get
            Return _transaction
        End Get
        Set(ByVal Value As String)
            _transaction = Value
        End Set
    End Property
    Public Property original_id() As Integer
        Get
            Return _original_id
        End Get
        Set(ByVal Value As Integer)
            _original_id = Value
        End Set
    End Property
    Public Property custom() As String
        Get
            Return _custom
        End Get
        Set(ByVal Value As String)
            _custom = Value
        End Set
    End Property
    Public Property comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal Value As String)
            _comments = Value
        End Set
    End Property
    Public Property subtotal() As String
        Get
            Return _subtotal
        End Get
        Set(ByVal Value As String)
            _subtotal = Value
        End Set
    End Property
    Public Property discount() As String
        Get
            Return _discount
        End Get
        Set(ByVal Value As String)
            _discount = Value
        End Set
    End Property
    Public Property rounding() As String
        Get
            Return _rounding
        End Get
        Set(ByVal Value As String)
            _rounding = Value
        End Set
    End Property
    Public Property total_ex() As String
        Get
            Return _total_ex
        End Get
        Set(ByVal Value As String)
            _total_ex = Value
        End Set
    End Property
    Public Property total_inc() As String
        Get
            Return _total_inc
        End Get
        Set(ByVal Value As String)
            _total_inc = Value
        End Set
    End Property
    Public Property status() As String
        Get
            Return _status
        End Get
        Set(ByVal Value As String)
            _status = Value
        End Set
    End Property
    Public Property exporte() As String
        Get
            Return _exporte
        End Get
        Set(ByVal Value As String)
            _exporte = Value
        End Set
    End Property
    ''' <summary>
    ''' Forwards all four arguments to ItemSale unchanged. SaleLine is typed Object, so its type is
    ''' not checked when this constructor is called.
    ''' </summary>
    Sub New(sInputTable As String, sRecordID As String, sOutputTable As String, SaleLine As Object)
        MyBase.New(sInputTable, sRecordID, sOutputTable, SaleLine)
    End Sub


    Public Overrides Function getGenericSales(oPArams As GESaleParams) As List(Of GenericEntites.GESale)
        Throw New NotImplementedException()
    End Function

    Public Overrides Function GetLastInvoiceNumber(sHeader As String) As String
        Throw New NotImplementedException()
    End Function
End Class
End Namespace
