' Line record for a recent sales order, built on ItemSaleLine with its own set of protected
' fields. Each field is exposed through a property that stores and returns the value unchanged.
' Prices and tax amounts are kept as strings and identifiers as integers. The constructor fixes
' the names passed to the base class.
Namespace Tables.CYMELIA_RM
Public Class RecentSalesOrderLine
    Inherits RalleBex.Tables.CYMELIA.ItemSaleLine
    ''' <summary>
    ''' The Integer ids start at 0 and the string fields at Nothing until set, so an unset line_id
    ''' or salesorder_id reads as 0.
    ''' </summary>
    Protected _line_id As Integer
    ''' <summary>
    ''' salesorder_id is a plain integer; nothing in this class checks that it refers to an existing
    ''' Recent_SalesOrder.
    ''' </summary>
    Protected _salesorder_id As Integer
    Protected _stock_id As Integer
    ''' <summary>
    ''' The cost, tax, sell, rrp and print amounts are strings, not numbers. No parsing or
    ''' validation happens here, and no ex/inc pair is checked against sales_tax, so callers must
    ''' convert the values and keep them consistent.
    ''' </summary>
    Protected _cost_ex As String
    Protected _cost_inc As String
    Protected _sales_tax As String
    Protected _sell_ex As String
    Protected _sell_inc As String
    Protected _rrp As String
    Protected _print_ex As String
    Protected _print_inc As String
    ''' <summary>
    ''' parentline_id and orderline_id are independent integers; this class does not follow them to
    ''' other lines.
    ''' </summary>
    Protected _parentline_id As Integer
    Protected _package As String
    Protected _status As String
    Protected _orderline_id As Integer
    Protected _unitof_measure As String
    Public Property line_id() As Integer
        Get
            Return _line_id
        End Get
        Set(ByVal Value As Integer)
            _line_id = Value
        End Set
    End Property
    Public Property salesorder_id() As Integer
        Get
            Return _salesorder_id
        End Get
        Set(ByVal Value As Integer)
            _salesorder_id = Value
        End Set
    End Property
    Public Property stock_id() As Integer
        Get
            Return _stock_id
        End Get
        Set(ByVal Value As Integer)
            _stock_id = Value
        End Set
    End Property
    Public Property cost_ex() As String
        Get
            Return _cost_ex
        End Get
        Set(ByVal Value As String)
            _cost_ex = Value
        End Set
    End Property
    Public Property cost_inc() As String
        Get
            Return _cost_inc
        End Get
        Set(ByVal Value As String)
            _cost_inc = Value
        End Set
    End Property
    Public Property sales_tax() As String
        Get
            Return _sales_tax
        End Get
        Set(ByVal Value As String)
            _sales_tax = Value
        End Set
    End Property
    Public Property sell_ex() As String
        Get
            Return _sell_ex
        End Get
        Set(ByVal Value As String)
            _sell_ex = Value
        End Set
    End Property
    Public Property sell_inc() As String
        Get
            Return _sell_inc
        End Get
        Set(ByVal Value As String)
            _sell_inc = Value
        End Set
    End Property
    Public Property rrp() As String
        Get
            Return _rrp
        End Get
        Set(ByVal Value As String)
            _rrp = Value
        End Set
    End Property
    Public Property print_ex() As String
        Get
            Return _print_ex
        End Get
        Set(ByVal Value As String)
            _print_ex = Value
        End Set
    End Property
    Public Property print_inc() As String
        Get
            Return _print_inc
        End Get
        Set(ByVal Value As String)
            _print_inc = Value
        End Set
    End Property
    Public Property parentline_id() As Integer
        Get
            Return _parentline_id
        End Get
        Set(ByVal Value As Integer)
            _parentline_id = Value
        End Set
    End Property
    Public Property package() As String
        Get
            Return _package
        End Get
        Set(ByVal Value As String)
            _package = Value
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
    Public Property orderline_id() As Integer
        Get
            Return _orderline_id
        End Get
        Set(ByVal Value As Integer)
            _orderline_id = Value
        End Set
    End Property
    Public Property unitof_measure() As String
        Get
            Return _unitof_measure
        End Get
        Set(ByVal Value As String)
            _unitof_measure = Value
        End Set
    End Property
    ''' <summary>
    ''' Takes no arguments, unlike Recent_SalesOrder. It always passes "Recent_SalesOrderLine" as
    ''' the first and third base arguments, with "line_id" between them, matching the line_id
    ''' property.
    ''' </summary>
    Sub New()
        MyBase.New("Recent_SalesOrderLine", "line_id", "Recent_SalesOrderLine")
    End Sub
End Class
End Namespace
