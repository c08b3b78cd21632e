' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' Shapes shared by the Version2 contracts.
Namespace Contracts.Version2

    ''' <summary>One page of a range read: the records and how many match in all.</summary>
    Public Class PagedCollection(Of T)
        Public Property Items As T()
        Public Property Count As Long
    End Class

    ''' <summary>A custom field, custom list or identifier value on a card.</summary>
    Public Class Identifier
        Public Property Label As String
        Public Property Value As String
    End Class

    Public Enum TermsPaymentType
        CashOnDelivery
        PrePaid
        InAGivenNumberOfDays
        OnADayOfTheMonth
        NumberOfDaysAfterEOM
        DayOfMonthAfterEOM
    End Enum

    ''' <summary>Credit terms of a card.</summary>
    Public Class CustomerTerms
        Public Property PaymentIsDue As TermsPaymentType?
        Public Property DiscountDate As Integer?
        Public Property BalanceDueDate As Integer?
        Public Property DiscountForEarlyPayment As Decimal?
        Public Property VolumeDiscount As Decimal?
    End Class

    Public Class CustomerCredit
        Public Property Limit As Decimal?
        Public Property OnHold As Boolean?
    End Class

End Namespace
