' Holds one service line of a sale as nullable ids and amounts plus free-text fields. Each
' property stores its value unchanged, with no checks. GESaleCoupon is a separate holder, built
' only from fields, for a coupon's code, discount, rebate and tax values. Neither type computes or
' reconciles amounts; callers fill and read them.
Imports System.ComponentModel.DataAnnotations

Namespace Tables.GenericEntites
Public Class GESaleService
    Inherits GEBase

    ''' <summary>
    ''' The fields are Protected, so subclasses can write them without going through the properties.
    ''' Nothing in a nullable field means unset, which is distinct from zero.
    ''' </summary>
    Protected _line_id As Integer?
    Protected _item_id As Integer?
    Protected _service_description As String
    ''' <summary>
    ''' The exclusive, inclusive and tax amounts are stored independently. Nothing here keeps them
    ''' consistent: for example, 100, 110 and 10 must be matched by the caller.
    ''' </summary>
    Protected _tax_exclusive_amount As Double?
    Protected _tax_inclusive_amount As Double?
    ''' <summary>
    ''' The tax code text and its id are both kept, and setting one does not update the other. The
    ''' same holds for job and job_id.
    ''' </summary>
    Protected _tax_code As String
    Protected _tax_code_id As Integer?
    Protected _tax_amount As Double?
    Protected _job_id As Integer?
    Protected _job As String
    Protected _memo As String

    Public Property line_id As Integer?
        Get
            Return Me._line_id
        End Get
        Set(value As Integer?)
            Me._line_id = value
        End Set
    End Property


    Public Property item_id As Integer?
        Get
            Return Me._item_id
        End Get
        Set(value As Integer?)
            Me._item_id = value
        End Set

    End Property


    Public Property service_description As String
        Get
            Return Me._service_description
        End Get
        Set(value As String)
            Me._service_description = value
        End Set

    End Property


    Public Property tax_exclusive_amount As Double?
        Get
            Return Me._tax_exclusive_amount
        End Get
        Set(value As Double?)
            Me._tax_exclusive_amount = value
        End Set

    End Property


    Public Property tax_inclusive_amount As Double?
        Get
            Return Me._tax_inclusive_amount
        End Get
        Set(value As Double?)
            Me._tax_inclusive_amount = value
        End Set

    End Property

    Public Property tax_code As String
        Get
            Return Me._tax_code
        End Get
        Set(value As String)
            Me._tax_code = value
        End Set

    End Property

    Public Property tax_code_id As Integer?
        Get
            Return Me._tax_code_id
        End Get
        Set(value As Integer?)
            Me._tax_code_id = value
        End Set

    End Property


    Public Property tax_amount As Double?
        Get
            Return Me._tax_amount
        End Get
        Set(value As Double?)
            Me._tax_amount = value
        End Set

    End Property


    Public Property job_id As Integer?
        Get
            Return Me._job_id
        End Get
        Set(value As Integer?)
            Me._job_id = value
        End Set

    End Property


    Public Property job As String
        Get
            Return Me._job
        End Get
        Set(value As String)
            Me._job = value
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

End Class

''' <summary>
''' Coupon data lives in public fields with no base class. TaxCodeID is a String here, unlike the
''' Integer? tax_code_id on the service line.
''' </summary>
Public Class GESaleCoupon
    Public Code As String
    Public DiscountAmount As Double?
    Public RebateAmount As Double?
    ''' <summary>
    ''' A new coupon counts as applied before tax unless a caller sets this to False.
    ''' </summary>
    Public BeforeTax As Boolean = True
    Public TaxCode As String
    Public TaxCodeID As String
    Public TaxAmount As Double?

End Class

End Namespace
