' Describes one price tier for an item: a named level, an optional quantity range, prices
' exclusive and inclusive, special and base flags, and a customer group. Every value is nullable
' or a string and is stored exactly as assigned, with no validation or derivation.
Namespace Tables.GenericEntites

    Public Class GEItemPrice

        Private _PriceName As String
        Private _PriceLevel As String
        ''' <summary>
        ''' Both bounds are optional. Nothing checks that minQty is less than or equal to maxQty,
        ''' and a Nothing bound is simply left open for the caller to interpret.
        ''' </summary>
        Private _minQty As Nullable(Of Integer)
        Private _maxQty As Nullable(Of Integer)
        ''' <summary>
        ''' The two prices are set independently; neither is calculated from the other or from any
        ''' tax rate here.
        ''' </summary>
        Private _exPrice As Nullable(Of Double)
        Private _incPrice As Nullable(Of Double)
        ''' <summary>
        ''' Nullable flags, so a tier can be marked special, base, both, neither, or left unknown as
        ''' Nothing.
        ''' </summary>
        Private _isSpecialPrice As Nullable(Of Boolean)
        Private _isBasePrice As Nullable(Of Boolean)
        ''' <summary>
        ''' A numeric group key. Nothing means the tier carries no group.
        ''' </summary>
        Private _customer_group As Nullable(Of Integer)


        Public Property PriceName As String
            Get
                Return Me._PriceName
            End Get
            Set(value As String)
                Me._PriceName = value
            End Set
        End Property

        Public Property PriceLevel As String
            Get
                Return Me._PriceLevel
            End Get
            Set(value As String)
                Me._PriceLevel = value
            End Set
        End Property

        Public Property minQty As Nullable(Of Integer)
            Get
                Return Me._minQty
            End Get
            Set(value As Nullable(Of Integer))
                Me._minQty = value
            End Set
        End Property

        Public Property maxQty As Nullable(Of Integer)
            Get
                Return Me._maxQty
            End Get
            Set(value As Nullable(Of Integer))
                Me._maxQty = value
            End Set
        End Property

        Public Property exPrice As Nullable(Of Double)
            Get
                Return Me._exPrice
            End Get
            Set(value As Nullable(Of Double))
                Me._exPrice = value
            End Set
        End Property

        Public Property incPrice As Nullable(Of Double)
            Get
                Return Me._incPrice
            End Get
            Set(value As Nullable(Of Double))
                Me._incPrice = value
            End Set
        End Property

        Public Property isSpecialPrice As Nullable(Of Boolean)
            Get
                Return Me._isSpecialPrice
            End Get
            Set(value As Nullable(Of Boolean))
                Me._isSpecialPrice = value
            End Set
        End Property

        Public Property isBasePrice As Nullable(Of Boolean)
            Get
                Return Me._isBasePrice
            End Get
            Set(value As Nullable(Of Boolean))
                Me._isBasePrice = value
            End Set
        End Property

        Public Property customer_group As Nullable(Of Integer)
            Get
                Return Me._customer_group
            End Get
            Set(value As Nullable(Of Integer))
                Me._customer_group = value
            End Set
        End Property
    End Class


End Namespace
