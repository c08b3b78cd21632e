' Holds one purchase line: line, item and bin location references, SKU, quantity, name and
' description, standard, unit and total prices in tax-exclusive and tax-inclusive forms, a
' discount, a tax code and amount, job references and a memo. Every property is a plain get/set
' over its protected field, so nothing is derived or checked here. GEPurchase's AddFreightAsItem
' and AddFeeItem create these with quantity 1 and matching price and total values, setting only
' the SKU, amounts, tax code, job and bin location name.
Namespace Tables.GenericEntites
Public Class GEPurchaseItem
    Inherits GEBase
    Protected _line_id As String
    Protected _item_id As String
    Protected _item_bin_location_id As String
    Protected _item_bin_location_name As String
    Protected _sku As String
    ''' <summary>
    ''' A plain Int32, so an unset line reads 0 rather than Nothing, and fractional quantities
    ''' cannot be held.
    ''' </summary>
    Protected _quantity As Int32
    Protected _item_name As String
    Protected _item_description As String
    ''' <summary>
    ''' Amounts are Double?, so Nothing marks "not supplied" apart from 0. Standard price, unit
    ''' price and total each come in exclusive and inclusive forms, and nothing here keeps them
    ''' consistent: quantity 2 at 10.00 does not produce a 20.00 total by itself.
    ''' </summary>
    Protected _tax_exclusive_standard_price As Double?
    Protected _tax_inclusive_standard_price As Double?
    Protected _tax_exclusive_price As Double?
    Protected _tax_inclusive_price As Double?
    Protected _tax_exclusive_total As Double?
    Protected _tax_inclusive_total As Double?
    ''' <summary>
    ''' Stored as given; no price or total here is reduced by it.
    ''' </summary>
    Protected _discount As Double?
    Protected _tax_code As String
    ''' <summary>
    ''' A String, while GEPurchase keeps fee and freight tax code ids as Int32?, so the value
    ''' changes type when AddFreightAsItem or AddFeeItem copies it across.
    ''' </summary>
    Protected _tax_code_id As String
    ''' <summary>
    ''' Stored on its own rather than worked out from the inclusive and exclusive figures.
    ''' </summary>
    Protected _tax_amount As Double?
    ''' <summary>
    ''' job_id and job are separate fields; AddFreightAsItem and AddFeeItem fill only job, taken
    ''' from the purchase's job_number.
    ''' </summary>
    Protected _job_id As String
    Protected _job As String
    Protected _memo As String

    ''' <summary>
    ''' Each property below stores and returns its field unchanged, including Nothing.
    ''' </summary>
    Public Property line_id() As String
        Get
            Return Me._line_id
        End Get
        Set(ByVal Value As String)
            Me._line_id = Value
        End Set
    End Property

    Public Property item_id() As String
        Get
            Return Me._item_id
        End Get
        Set(ByVal Value As String)
            Me._item_id = Value
        End Set
    End Property

    Public Property item_bin_location_id() As String
        Get
            Return Me._item_bin_location_id
        End Get
        Set(ByVal Value As String)
            Me._item_bin_location_id = Value
        End Set
    End Property
    Public Property item_bin_location_name() As String
        Get
            Return Me._item_bin_location_name
        End Get
        Set(ByVal Value As String)
            Me._item_bin_location_name = Value
        End Set
    End Property
    Public Property sku() As String
        Get
            Return Me._sku
        End Get
        Set(ByVal Value As String)
            Me._sku = Value
        End Set
    End Property
    Public Property quantity() As Int32
        Get
            Return Me._quantity
        End Get
        Set(ByVal Value As Int32)
            Me._quantity = Value
        End Set
    End Property
    Public Property item_name() As String
        Get
            Return Me._item_name
        End Get
        Set(ByVal Value As String)
            Me._item_name = Value
        End Set
    End Property
    Public Property item_description() As String
        Get
            Return Me._item_description
        End Get
        Set(ByVal Value As String)
            Me._item_description = Value
        End Set
    End Property
    Public Property tax_exclusive_standard_price() As Double?
        Get
            Return Me._tax_exclusive_standard_price
        End Get
        Set(ByVal Value As Double?)
            Me._tax_exclusive_standard_price = Value
        End Set
    End Property
    Public Property tax_inclusive_standard_price() As Double?
        Get
            Return Me._tax_inclusive_standard_price
        End Get
        Set(ByVal Value As Double?)
            Me._tax_inclusive_standard_price = Value
        End Set
    End Property

    Public Property tax_exclusive_price() As Double?
        Get
            Return Me._tax_exclusive_price
        End Get
        Set(ByVal Value As Double?)
            Me._tax_exclusive_price = Value
        End Set
    End Property

    Public Property tax_inclusive_price() As Double?
        Get
            Return Me._tax_inclusive_price
        End Get
        Set(ByVal Value As Double?)
            Me._tax_inclusive_price = Value
        End Set
    End Property

    Public Property tax_exclusive_total() As Double?
        Get
            Return Me._tax_exclusive_total
        End Get
        Set(ByVal Value As Double?)
            Me._tax_exclusive_total = Value
        End Set
    End Property

    Public Property tax_inclusive_total() As Double?
        Get
            Return Me._tax_inclusive_total
        End Get
        Set(ByVal Value As Double?)
            Me._tax_inclusive_total = Value
        End Set
    End Property

    Public Property discount() As Double?
        Get
            Return Me._discount
        End Get
        Set(ByVal Value As Double?)
            Me._discount = Value
        End Set
    End Property
    Public Property tax_code() As String
        Get
            Return Me._tax_code
        End Get
        Set(ByVal Value As String)
            Me._tax_code = Value
        End Set
    End Property

    Public Property tax_code_id() As String
        Get
            Return Me._tax_code_id
        End Get
        Set(ByVal Value As String)
            Me._tax_code_id = Value
        End Set
    End Property

    Public Property tax_amount() As Double?
        Get
            Return Me._tax_amount
        End Get
        Set(ByVal Value As Double?)
            Me._tax_amount = Value
        End Set
    End Property

    Public Property job_id() As String
        Get
            Return Me._job_id
        End Get
        Set(ByVal Value As String)
            Me._job_id = Value
        End Set
    End Property

    Public Property job() As String
        Get
            Return Me._job
        End Get
        Set(ByVal Value As String)
            Me._job = Value
        End Set
    End Property

    Public Property memo() As String
        Get
            Return Me._memo
        End Get
        Set(ByVal Value As String)
            Me._memo = Value
        End Set
    End Property

End Class
End Namespace
