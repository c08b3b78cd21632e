Namespace Fairscan
    ''' <summary>
    ''' Maps one order line of the Body table, keyed on id. fs_header.getSalelines reads these rows
    ''' straight from the DataTable and matches them to a header by OrderNbr.
    ''' </summary>
    Public Class fs_body
        Inherits RalleBex.Tables.ACTable

#Region "Fields"
        ''' <summary>
        ''' Key column named in the constructor; Load looks a row up by this value.
        ''' </summary>
        Protected _id As Integer
        Protected _Licensee As Integer
        ''' <summary>
        ''' getSalelines compares this column with the integer order id taken from the header's
        ''' internal_id, so a line is only picked up when its order number reads as that same
        ''' number.
        ''' </summary>
        Protected _OrderNbr As String
        ''' <summary>
        ''' Copied into the sale item's sku by getSalelines.
        ''' </summary>
        Protected _StockCode As String
        ''' <summary>
        ''' Multiplies the price in getSalelines. A line with quantity zero gets totals of zero and
        ''' no inclusive unit price.
        ''' </summary>
        Protected _Quantity As Integer
        ''' <summary>
        ''' The unit price before tax and discount. For example, price 5, quantity 4 and discount 10
        ''' give an exclusive total of 5 × 4 × 0.9 = 18, and with a tax rate of 10 an inclusive
        ''' total of 19.8.
        ''' </summary>
        Protected _Price As Double
        ''' <summary>
        ''' A percentage; getSalelines divides it by 100.
        ''' </summary>
        Protected _Discount As Double?
        Protected _DeleteFlag As Boolean?
        Protected _StockType As String
        Protected _OrderSeq As Integer?
        Protected _Printed As Boolean?
        Protected _Totalled As Boolean?
        ''' <summary>
        ''' Becomes the sale item's name in getSalelines.
        ''' </summary>
        Protected _ModDesc As String
        Protected _PromoQty As Integer?
#End Region

#Region "Properties"
        Public Property id As Integer
            Get
                Return _id
            End Get
            Set(value As Integer)
                _id = value
            End Set
        End Property

        Public Property Licensee As Integer
            Get
                Return _Licensee
            End Get
            Set(value As Integer)
                _Licensee = value
            End Set
        End Property

        Public Property OrderNbr As String
            Get
                Return _OrderNbr
            End Get
            Set(value As String)
                _OrderNbr = value
            End Set
        End Property

        Public Property StockCode As String
            Get
                Return _StockCode
            End Get
            Set(value As String)
                _StockCode = value
            End Set
        End Property

        Public Property Quantity As Integer
            Get
                Return _Quantity
            End Get
            Set(value As Integer)
                _Quantity = value
            End Set
        End Property

        Public Property Price As Double
            Get
                Return _Price
            End Get
            Set(value As Double)
                _Price = value
            End Set
        End Property

        Public Property Discount As Double?
            Get
                Return _Discount
            End Get
            Set(value As Double?)
                _Discount = value
            End Set
        End Property

        Public Property DeleteFlag As Boolean?
            Get
                Return _DeleteFlag
            End Get
            Set(value As Boolean?)
                _DeleteFlag = value
            End Set
        End Property

        Public Property StockType As String
            Get
                Return _StockType
            End Get
            Set(value As String)
                _StockType = value
            End Set
        End Property

        Public Property OrderSeq As Integer?
            Get
                Return _OrderSeq
            End Get
            Set(value As Integer?)
                _OrderSeq = value
            End Set
        End Property

        Public Property Printed As Boolean?
            Get
                Return _Printed
            End Get
            Set(value As Boolean?)
                _Printed = value
            End Set
        End Property

        Public Property Totalled As Boolean?
            Get
                Return _Totalled
            End Get
            Set(value As Boolean?)
                _Totalled = value
            End Set
        End Property

        Public Property ModDesc As String
            Get
                Return _ModDesc
            End Get
            Set(value As String)
                _ModDesc = value
            End Set
        End Property

        Public Property PromoQty As Integer?
            Get
                Return _PromoQty
            End Get
            Set(value As Integer?)
                _PromoQty = value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' getSalelines builds one of these only to read the Body table, copying the header's
        ''' _ConnectedDatabase into it before calling GetDataRecords.
        ''' </summary>
        Public Sub New()
            ' Passes the Body table with id as its key column, matching the way fs_header passes
            ' Header with OrderNbr.
            MyBase.New("Body", "id", "Body", Nothing)
        End Sub

        ''' <summary>
        ''' The id is passed to the base Load as text and UserID is ignored. With no argument it
        ''' loads the record whose id is "0".
        ''' </summary>
        Public Overloads Sub Load(Optional ByVal RecordID As Double = 0.0, Optional ByVal UserID As String = "")
            ' A whole-number Double turns into text with no decimal point, so 12.0 is passed on as
            ' "12".
            MyBase.Load(CStr(RecordID), Nothing)
        End Sub
    End Class
End Namespace
