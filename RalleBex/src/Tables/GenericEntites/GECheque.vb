' Holds the data of one cheque payment to a supplier: its identifiers, payment method, supplier
' entity, creation and change dates, the expenses it covers, amount, memo and currency details.
' Every property except internal_id is a plain get and set over the protected field of the same
' name with a leading underscore, so subclasses can also read and write the fields directly.
' Numbers and dates are nullable, so Nothing marks a value that was never supplied, apart from
' zero.
Namespace Tables.GenericEntites
    Public Class GECheque
        Inherits GEBase

        ''' <summary>
        ''' Kept as text although the property exposes an Integer?, so subclasses writing this field
        ''' directly skip the numeric setter.
        ''' </summary>
        Protected _internal_id As String
        Protected _external_id As String
        Protected _document_number As String
        Protected _payment_method_internal_id As Integer?
        Protected _payment_method_external_id As String
        Protected _payment_method_name As String
        Protected _payment_method_description As String
        Protected _entity As GESupplierEntity
        ''' <summary>
        ''' Nullable, so a cheque with no recorded creation time reads back Nothing.
        ''' </summary>
        Protected _created_date As Date?
        Protected _modified_date As Date?
        ''' <summary>
        ''' Has no property here, so only this class and its subclasses can read or set it.
        ''' </summary>
        Protected _account_internal_id As Integer?

        ''' <summary>
        ''' Starts as Nothing and the constructor does not create it, so a list must be assigned
        ''' before items can be added.
        ''' </summary>
        Protected _expense_list As List(Of GEExpense)
        Protected _payment_amount As Double?
        Protected _memo As String
        Protected _currency_code As String
        ''' <summary>
        ''' Stored separately from currency_code; nothing in this class keeps the two in step.
        ''' </summary>
        Protected _currency_code_id As Integer?
        ''' <summary>
        ''' Nothing means no rate was supplied, which is not the same as a rate of 0.
        ''' </summary>
        Protected _exchange_rate As Double?

        ''' <summary>
        ''' Only runs the base constructor, so every field declared here starts as Nothing.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' The id is held as a String but exposed as Integer?. The getter gives Nothing when unset
        ''' and converts with CInt, so stored text that is not numeric throws InvalidCastException.
        ''' Setting 42 stores "42" and reads back 42.
        ''' </summary>
        Public Property internal_id As Integer?
            Get
                Return If(Me._internal_id Is Nothing, New Integer?(), CInt(Me._internal_id))
            End Get
            Set(value As Integer?)
                ' Reads value.Value, so the setter needs a value: assigning Nothing throws
                ' InvalidOperationException rather than clearing the id.
                Me._internal_id = CStr(value.Value)
            End Set
        End Property

        Public Property external_id As String
            Get
                Return Me._external_id
            End Get
            Set(value As String)
                Me._external_id = value
            End Set
        End Property

        Public Property document_number As String
            Get
                Return Me._document_number
            End Get
            Set(value As String)
                Me._document_number = value
            End Set
        End Property

        Public Property payment_method_internal_id As Integer?
            Get
                Return Me._payment_method_internal_id
            End Get
            Set(value As Integer?)
                Me._payment_method_internal_id = value
            End Set
        End Property

        Public Property payment_method_external_id As String
            Get
                Return Me._payment_method_external_id
            End Get
            Set(value As String)
                Me._payment_method_external_id = value
            End Set
        End Property

        Public Property payment_method_name As String
            Get
                Return Me._payment_method_name
            End Get
            Set(value As String)
                Me._payment_method_name = value
            End Set
        End Property

        Public Property payment_method_description As String
            Get
                Return Me._payment_method_description
            End Get
            Set(value As String)
                Me._payment_method_description = value
            End Set
        End Property

        Public Property entity As GESupplierEntity
            Get
                Return Me._entity
            End Get
            Set(value As GESupplierEntity)
                Me._entity = value
            End Set
        End Property

        Public Property created_date As Date?
            Get
                Return Me._created_date
            End Get
            Set(value As Date?)
                Me._created_date = value
            End Set
        End Property

        Public Property modified_date As Date?
            Get
                Return Me._modified_date
            End Get
            Set(value As Date?)
                Me._modified_date = value
            End Set
        End Property

        ''' <summary>
        ''' Hands back the stored list itself, so items a caller adds or removes change this
        ''' cheque's list.
        ''' </summary>
        Public Property expense_list As List(Of GEExpense)
            Get
                Return Me._expense_list
            End Get
            Set(value As List(Of GEExpense))
                Me._expense_list = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing means the amount was not supplied, while 0 is kept as a real amount.
        ''' </summary>
        Public Property payment_amount As Double?
            Get
                Return Me._payment_amount
            End Get
            Set(value As Double?)
                Me._payment_amount = value
            End Set
        End Property

        Public Property memo As String
            Get
                Return Me._memo
            End Get
            Set(value As String)
                Me._memo = value
            End Set
        End Property

        Public Property currency_code As String
            Get
                Return Me._currency_code
            End Get
            Set(value As String)
                Me._currency_code = value
            End Set
        End Property

        Public Property currency_code_id As Integer?
            Get
                Return Me._currency_code_id
            End Get
            Set(value As Integer?)
                Me._currency_code_id = value
            End Set
        End Property

        Public Property exchange_rate As Double?
            Get
                Return Me._exchange_rate
            End Get
            Set(value As Double?)
                Me._exchange_rate = value
            End Set
        End Property

    End Class
End Namespace
