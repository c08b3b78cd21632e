' Holds payment terms: an id, discount days, discount amount and percentage, balance due days, a
' payment-terms text and a volume discount. Each property passes its value straight through to a
' protected field, except terms_id, whose backing field is a plain Integer.
Namespace Tables.GenericEntites
    Public Class GETerms
        Inherits GEBase

        ''' <summary>
        ''' Plain Integer although the property is Integer?, so the id can never be stored as
        ''' Nothing.
        ''' </summary>
        Protected _terms_id As Integer
        Protected _discount_days As Integer?
        ''' <summary>
        ''' Amount and percentage are kept in separate fields; nothing here computes one from the
        ''' other.
        ''' </summary>
        Protected _discount_amount As Double?
        Protected _discount_percentage As Double?
        Protected _balance_due_days As Integer?
        Protected _terms_of_payment As String
        Protected _volume_discount As Double?

        Public Sub New()
            MyBase.New()
        End Sub
        Public Property terms_id As Integer?
            Get
                ' Widens the stored Integer, so the getter never returns Nothing, and a fresh
                ' object reads 0.
                Return Me._terms_id
            End Get
            Set(ByVal Value As Integer?)
                ' Nothing becomes 0: setting Nothing and reading back gives 0, while setting 12
                ' gives 12.
                Me._terms_id = Value.GetValueOrDefault()
            End Set
        End Property

        Public Property discount_days As Integer?
            Get
                Return Me._discount_days
            End Get
            Set(ByVal Value As Integer?)
                Me._discount_days = Value
            End Set
        End Property

        Public Property discount_amount As Double?
            Get
                Return Me._discount_amount
            End Get
            Set(ByVal Value As Double?)
                Me._discount_amount = Value
            End Set
        End Property

        Public Property discount_percentage As Double?
            Get
                Return Me._discount_percentage
            End Get
            Set(ByVal Value As Double?)
                Me._discount_percentage = Value
            End Set
        End Property

        Public Property balance_due_days As Integer?
            Get
                Return Me._balance_due_days
            End Get
            Set(ByVal Value As Integer?)
                Me._balance_due_days = Value
            End Set
        End Property

        Public Property terms_of_payment As String
            Get
                Return Me._terms_of_payment
            End Get
            Set(ByVal Value As String)
                Me._terms_of_payment = Value
            End Set
        End Property

        Public Property volume_discount As Double?
            Get
                Return Me._volume_discount
            End Get
            Set(ByVal Value As Double?)
                Me._volume_discount = Value
            End Set
        End Property
    End Class

End Namespace
