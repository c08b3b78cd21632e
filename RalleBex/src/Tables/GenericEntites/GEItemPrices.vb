' Holds one price entry as a plain property bag: a name, a quantity range, two price amounts and
' two flags. Each property reads and writes its own backing field without checks or conversions.
Namespace Tables.GenericEntites
Public Class GEItemPrices
    Private _PriceName As String
    ''' <summary>
    ''' All fields are Nullable, so an unset value stays Nothing instead of reading as 0 or False,
    ''' and callers can tell missing data from a real zero.
    ''' </summary>
    Private _minQty As Integer?
    Private _maxQty As Integer?
    Private _exPrice As Double?
    Private _incPrice As Double?
    Private _isSpecialPrice As Boolean?
    Private _isBasePrice As Boolean?

    Public Property PriceName As String
        Get
            Return _PriceName
        End Get
        Set(value As String)
            _PriceName = value
        End Set
    End Property

    Public Property minQty As Integer?
        Get
            Return _minQty
        End Get
        Set(value As Integer?)
            _minQty = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing ties maxQty to minQty; the setters accept any values, including a maximum below the
    ''' minimum.
    ''' </summary>
    Public Property maxQty As Integer?
        Get
            Return _maxQty
        End Get
        Set(value As Integer?)
            _maxQty = value
        End Set
    End Property

    Public Property exPrice As Double?
        Get
            Return _exPrice
        End Get
        Set(value As Double?)
            _exPrice = value
        End Set
    End Property

    Public Property incPrice As Double?
        Get
            Return _incPrice
        End Get
        Set(value As Double?)
            _incPrice = value
        End Set
    End Property

    Public Property isSpecialPrice As Boolean?
        Get
            Return _isSpecialPrice
        End Get
        Set(value As Boolean?)
            _isSpecialPrice = value
        End Set
    End Property

    Public Property isBasePrice As Boolean?
        Get
            Return _isBasePrice
        End Get
        Set(value As Boolean?)
            _isBasePrice = value
        End Set
    End Property
End Class
End Namespace
