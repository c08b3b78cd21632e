' Carries one payment of a sale as a method ID, a method name and an amount, each kept in a
' Protected field that subclasses can reach directly.
Namespace Tables.GenericEntites
Public Class GESalePayment
    Inherits GEBase
    Protected _payment_method_id As Integer
    Public Property payment_method_id() As Integer
        Get
            Return _payment_method_id
        End Get
        Set(value As Integer)
            _payment_method_id = value
        End Set
    End Property
    Protected _payment_method_name As String
    Public Property payment_method_name() As String
        Get
            Return _payment_method_name
        End Get
        Set(value As String)
            _payment_method_name = value
        End Set
    End Property
    Protected _payment_amount As Double
    ''' <summary>
    ''' The amount is stored as a Double but read and written as a String, so values pass through a
    ''' number-to-text conversion.
    ''' </summary>
    Public Property payment_amount() As String
        Get
            Return _payment_amount
        End Get
        Set(value As String)
            _payment_amount = value
        End Set
    End Property

End Class
End Namespace
