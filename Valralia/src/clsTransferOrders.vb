Imports RalleBex
Imports RalleBex.Tables
Imports IxraVel

''' <summary>
''' Base for the order transfer. Subclasses send one shop order in AddOrder and create a cash
''' customer card for an order in GenerateCashCustomer; RunFunction runs the step.
''' </summary>
Public MustInherit Class clsTransferOrders
    Inherits clsUSTransfer

    Public DatabaseOrderRecord As GenericTable

    Public Sub New()
        _Description = "Sales"
    End Sub

    ''' <summary>
    ''' The base sends nothing and reports failure.
    ''' </summary>
    Protected Overridable Function AddOrder(drDataRow As DataRow) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns the new card's record id, or 0 when no card was made; the base makes none.
    ''' </summary>
    Protected Overridable Function GenerateCashCustomer(sOrderID As String) As Integer
        Return 0
    End Function

    ''' <summary>
    ''' The sale options' payment_methods split on commas, each entry trimmed: an order paid by one
    ''' of these has its payment imported.
    ''' </summary>
    Protected ReadOnly Property vPaymentMethods As ArrayList
        Get
            Dim arlMethods As New ArrayList
            For Each sMethod As String In Split(VALRALIA_OPTIONS.Accounting.Current.Sales.payment_methods & "", ",")
                If sMethod.Trim <> "" Then arlMethods.Add(sMethod.Trim)
            Next
            Return arlMethods
        End Get
    End Property

End Class
