Namespace Tables.GenericEntites
''' <summary>
''' One line of a sales order. GESale also uses it for the freight, coupon and fee lines it builds
''' itself.
''' </summary>
Public Class GESaleItem
    Inherits GEBase

    ''' <summary>
    ''' GESale's freight, coupon and fee lines never set this, nor item_id, item_name or
    ''' item_description, so all four stay Nothing on those lines and only sku names the item.
    ''' </summary>
    Protected _line_id As String
    Public Property line_id() As String
        Get
            Return _line_id
        End Get
        Set(ByVal value As String)
            _line_id = value
        End Set
    End Property

    Protected _item_id As String
    Public Property item_id() As String
        Get
            Return _item_id
        End Get
        Set(ByVal value As String)
            _item_id = value
        End Set
    End Property

    Protected _item_bin_location_id As String
    Public Property item_bin_location_id() As String
        Get
            Return _item_bin_location_id
        End Get
        Set(ByVal value As String)
            _item_bin_location_id = value
        End Set
    End Property

    ''' <summary>
    ''' GESale sets this to Nothing on every line it builds. item_bin_location_id is left untouched,
    ''' so it is also Nothing on those lines.
    ''' </summary>
    Protected _item_bin_location_name As String
    Public Property item_bin_location_name() As String
        Get
            Return _item_bin_location_name
        End Get
        Set(ByVal value As String)
            _item_bin_location_name = value
        End Set
    End Property

    ''' <summary>
    ''' On lines built by GESale this holds the configured FreightItem, CouponItem or FeeItem from
    ''' GESaleParams. Such a line is only built when that value is not Nothing.
    ''' </summary>
    Protected _sku As String
    Public Property sku() As String
        Get
            Return _sku
        End Get
        Set(ByVal value As String)
            _sku = value
        End Set
    End Property

    ''' <summary>
    ''' Whole units only. The coupon line built by GESale uses -1, so this can be negative.
    ''' </summary>
    Protected _quantity As Integer
    Public Property quantity() As Integer
        Get
            Return _quantity
        End Get
        Set(ByVal value As Integer)
            _quantity = value
        End Set
    End Property

    Protected _item_name As String
    Public Property item_name() As String
        Get
            Return _item_name
        End Get
        Set(ByVal value As String)
            _item_name = value
        End Set
    End Property

    Protected _item_description As String
    Public Property item_description() As String
        Get
            Return _item_description
        End Get
        Set(ByVal value As String)
            _item_description = value
        End Set
    End Property

    ''' <summary>
    ''' GESale's own lines fill neither standard price, so these read as Nothing for freight, coupon
    ''' and fee lines.
    ''' </summary>
    Protected _tax_exclusive_standard_price As Nullable(Of Double)
    Public Property tax_exclusive_standard_price() As Nullable(Of Double)
        Get
            Return _tax_exclusive_standard_price
        End Get
        Set(ByVal value As Nullable(Of Double))
            _tax_exclusive_standard_price = value
        End Set
    End Property

    Protected _tax_inclusive_standard_price As Nullable(Of Double)
    Public Property tax_inclusive_standard_price() As Nullable(Of Double)
        Get
            Return _tax_inclusive_standard_price
        End Get
        Set(ByVal value As Nullable(Of Double))
            _tax_inclusive_standard_price = value
        End Set
    End Property

    ''' <summary>
    ''' On a coupon line this stays positive and the sign comes from the quantity. On freight and
    ''' fee lines it is the exclusive amount, which is never zero or Nothing there, because GESale
    ''' returns before building the line in that case.
    ''' </summary>
    Protected _tax_exclusive_price As Nullable(Of Double)
    Public Property tax_exclusive_price() As Nullable(Of Double)
        Get
            Return _tax_exclusive_price
        End Get
        Set(ByVal value As Nullable(Of Double))
            _tax_exclusive_price = value
        End Set
    End Property

    ''' <summary>
    ''' For a coupon taken before tax this is the discount plus the coupon's tax amount, for example
    ''' 5 plus 0.5 gives 5.5. Otherwise it equals the discount. Freight and fee lines copy the
    ''' inclusive amount as given, so it is Nothing when that amount was never set.
    ''' </summary>
    Protected _tax_inclusive_price As Nullable(Of Double)
    Public Property tax_inclusive_price() As Nullable(Of Double)
        Get
            Return _tax_inclusive_price
        End Get
        Set(ByVal value As Nullable(Of Double))
            _tax_inclusive_price = value
        End Set
    End Property

    ''' <summary>
    ''' For freight and fee lines this equals the price, since quantity is 1. For coupon lines it is
    ''' price times -1.
    ''' </summary>
    Protected _tax_exclusive_total As Nullable(Of Double)
    Public Property tax_exclusive_total() As Nullable(Of Double)
        Get
            Return _tax_exclusive_total
        End Get
        Set(ByVal value As Nullable(Of Double))
            _tax_exclusive_total = value
        End Set
    End Property

    ''' <summary>
    ''' On coupon lines this is tax_inclusive_price times quantity, so 5.5 gives -5.5. Freight and
    ''' fee lines copy the same inclusive amount as their price.
    ''' </summary>
    Protected _tax_inclusive_total As Nullable(Of Double)
    Public Property tax_inclusive_total() As Nullable(Of Double)
        Get
            Return _tax_inclusive_total
        End Get
        Set(ByVal value As Nullable(Of Double))
            _tax_inclusive_total = value
        End Set
    End Property

    ''' <summary>
    ''' Lines built by GESale leave this unset. A coupon discount reaches the order as its own
    ''' negative line rather than through this field.
    ''' </summary>
    Protected _discount As Nullable(Of Double)

    Public Property discount() As Nullable(Of Double)
        Get
            Return _discount
        End Get
        Set(ByVal value As Nullable(Of Double))
            _discount = value
        End Set
    End Property

    ''' <summary>
    ''' Copied only when the freight, fee or coupon tax code is not Nothing, so it can stay Nothing
    ''' on those lines.
    ''' </summary>
    Protected _tax_code As String
    Public Property tax_code() As String
        Get
            Return _tax_code
        End Get
        Set(ByVal value As String)
            _tax_code = value
        End Set
    End Property

    ''' <summary>
    ''' Held as text. GESale assigns its integer tax code ids to it when it builds freight, fee and
    ''' coupon lines.
    ''' </summary>
    Protected _tax_code_id As String
    Public Property tax_code_id() As String
        Get
            Return _tax_code_id
        End Get
        Set(ByVal value As String)
            _tax_code_id = value
        End Set
    End Property

    ''' <summary>
    ''' GESale never fills this on its own lines. Their tax shows only as the gap between the
    ''' inclusive and exclusive totals.
    ''' </summary>
    Protected _tax_amount As Nullable(Of Double)
    Public Property tax_amount() As Nullable(Of Double)
        Get
            Return _tax_amount
        End Get
        Set(ByVal value As Nullable(Of Double))
            _tax_amount = value
        End Set
    End Property

    Protected _job_id As String
    Public Property job_id() As String
        Get
            Return _job_id
        End Get
        Set(ByVal value As String)
            _job_id = value
        End Set
    End Property

    ''' <summary>
    ''' Every line GESale builds gets the sale's job_number here when that is not Nothing. job_id is
    ''' left unset on those lines.
    ''' </summary>
    Protected _job As String
    Public Property job() As String
        Get
            Return _job
        End Get
        Set(ByVal value As String)
            _job = value
        End Set
    End Property


    ''' <summary>
    ''' Also left Nothing on freight, coupon and fee lines.
    ''' </summary>
    Protected _memo As String

    Public Property memo() As String
        Get
            Return _memo
        End Get
        Set(ByVal value As String)
            _memo = value
        End Set
    End Property
End Class
End Namespace
