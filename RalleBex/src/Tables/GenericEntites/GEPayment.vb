Namespace Tables.GenericEntites
    ''' <summary>
    ''' Customer payment. sale_list is not created by the constructor and stays Nothing until
    ''' assigned.
    ''' </summary>
    Public Class GEPayment
        Inherits GEBase

        ''' <summary>
        ''' Kept and exposed as a String with no conversion, so any text, including non-numeric
        ''' text, is stored and read back unchanged.
        ''' </summary>
        Protected _internal_id As String
        Protected _external_id As String
        ''' <summary>
        ''' The internal and external payment method ids and the name and description are four
        ''' independent fields, and no setter here fills one from another.
        ''' </summary>
        Protected _payment_method_internal_id As Integer?
        Protected _payment_method_external_id As String
        Protected _payment_method_name As String
        Protected _payment_method_description As String
        Protected _document_number As String
        Protected _customer_entity As GECustomerEntity
        Protected _created_date As Date?
        Protected _modified_date As Date?
        Protected _sale_list As List(Of GESale)
        ''' <summary>
        ''' The amount is Double? while fee and surcharge are Decimal?, so any arithmetic that mixes
        ''' them, as payment_net_amount does, is done in Double.
        ''' </summary>
        Protected _payment_amount As Double?
        ''' <summary>
        ''' Nothing means no fee was recorded; payment_net_amount then returns the gross amount
        ''' rather than subtracting zero.
        ''' </summary>
        Protected _fee As Decimal?
        ''' <summary>
        ''' Nullable here, but the surcharge property hides that: once written through it, the field
        ''' can no longer return to Nothing.
        ''' </summary>
        Protected _surcharge As Decimal?
        Protected _payment_memo As String
        Protected _currency_code As String
        Protected _currency_code_id As Integer?
        Protected _exchange_rate As Double?
        Protected _version As String
        ''' <summary>
        ''' Only the base constructor runs, so strings, the customer entity and the sale list start
        ''' as Nothing and every nullable number starts without a value.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Property internal_id As String
            Get
                Return Me._internal_id
            End Get
            Set(value As String)
                Me._internal_id = value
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

        Public Property document_number As String
            Get
                Return Me._document_number
            End Get
            Set(value As String)
                Me._document_number = value
            End Set
        End Property

        Public Property customer_entity As GECustomerEntity
            Get
                Return Me._customer_entity
            End Get
            Set(value As GECustomerEntity)
                Me._customer_entity = value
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
        ''' The setter keeps the caller's list reference, so later changes made through either
        ''' reference are seen by the other.
        ''' </summary>
        Public Property sale_list As List(Of GESale)
            Get
                Return Me._sale_list
            End Get
            Set(value As List(Of GESale))
                Me._sale_list = value
            End Set
        End Property

        Public Property payment_amount As Double?
            Get
                Return Me._payment_amount
            End Get
            Set(value As Double?)
                Me._payment_amount = value
            End Set
        End Property

        ''' <summary>
        ''' Exposed as a non-nullable Decimal over a Decimal? field. The getter never returns
        ''' Nothing (unset reads 0), and anything set through here is stored as a value.
        ''' </summary>
        Public Property surcharge As Decimal
            Get
                ' GetValueOrDefault turns an unset surcharge into 0D, so a surcharge that was
                ' never set and one set to 0 read the same.
                Return Me._surcharge.GetValueOrDefault()
            End Get
            Set(value As Decimal)
                ' The Decimal widens to Decimal?, so even assigning 0 leaves the field holding a
                ' value.
                Me._surcharge = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike surcharge, this passes the nullable through both ways, so assigning Nothing
        ''' clears the fee again.
        ''' </summary>
        Public Property fee As Decimal?
            Get
                Return Me._fee
            End Get
            Set(value As Decimal?)
                Me._fee = value
            End Set
        End Property

        ''' <summary>
        ''' Payment amount less fee when both are set; amount 100.0 with fee 2.5 gives 97.5. With no
        ''' fee it returns the gross amount, and with no amount it returns Nothing. Surcharge is not
        ''' taken into account.
        ''' </summary>
        Public ReadOnly Property payment_net_amount As Double?
            Get
                ' Fee is Decimal? and amount is Double?, so the difference comes back as a Double.
                If Not IsNothing(Me._payment_amount) And Not IsNothing(Me._fee) Then
                    ' Both operands are known to hold values here, so the lifted subtraction
                    ' always gives a value.
                    Return Me._payment_amount - Me._fee
                Else
                    ' Reached when either side is Nothing: amount 50.0 with no fee returns 50.0,
                    ' and no amount with fee 2.5 returns Nothing.
                    Return Me._payment_amount
                End If
            End Get
        End Property

        Public Property payment_memo As String
            Get
                Return Me._payment_memo
            End Get
            Set(value As String)
                Me._payment_memo = value
            End Set
        End Property

        ''' <summary>
        ''' currency_code, currency_code_id and exchange_rate are stored separately, and nothing
        ''' here checks that they describe the same currency.
        ''' </summary>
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

        ''' <summary>
        ''' Returns 0 when sale_list is Nothing, so callers can read a count without checking the
        ''' list first.
        ''' </summary>
        Public ReadOnly Property sale_count As Integer
            Get
                ' The guard is needed because the list is never created by the constructor;
                ' calling Count on Nothing would throw NullReferenceException.
                If Not IsNothing(Me._sale_list) Then
                    ' Counts every element in the list, including any Nothing entries, so an
                    ' assigned list with three items, one of them Nothing, gives 3.
                    Return Me._sale_list.Count
                Else
                    Return 0
                End If
            End Get

        End Property

        ''' <summary>
        ''' A String here, unlike the Integer version in GEManufacturer and GEDepartment.
        ''' </summary>
        Public Property version As String
            Get
                Return Me._version
            End Get
            Set(value As String)
                ' Stored exactly as given, with no parsing or comparison of version values done in
                ' this class.
                Me._version = value
            End Set
        End Property

    End Class
End Namespace
