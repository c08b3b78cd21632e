#Region "Imports"
Imports System
Imports System.Math
Imports RalleBex
#End Region

''' <summary>
''' Maps the prefixed vm_product_discount table, keyed on discount_id, with every field held as a
''' string.
''' </summary>
Public Class VMProductDiscount
    Inherits Tables.vmTable

    Private _discount_id As String
    Private _amount As String
    Private _is_percent As String
    Private _start_date As String
    Private _end_date As String

    Public Property discount_id() As String
        Get
            Return _discount_id
        End Get
        Set(ByVal Value As String)
            _discount_id = Value
        End Set
    End Property

    Public Property amount() As String
        Get
            Return _amount
        End Get
        Set(ByVal Value As String)
            _amount = Value
        End Set
    End Property

    Public Property is_percent() As String
        Get
            Return _is_percent
        End Get
        Set(ByVal Value As String)
            _is_percent = Value
        End Set
    End Property

    Public Property start_date() As String
        Get
            Return _start_date
        End Get
        Set(ByVal Value As String)
            _start_date = Value
        End Set
    End Property

    Public Property end_date() As String
        Get
            Return _end_date
        End Get
        Set(ByVal Value As String)
            _end_date = Value
        End Set
    End Property

    Private _temp_product_id As String
    Public Property temp_product_id() As String
        Get
            Return _temp_product_id
        End Get
        Set(ByVal Value As String)
            _temp_product_id = Value
        End Set
    End Property


    Public Sub New()
        ' Input and output both name the same prefixed table, keyed on discount_id. The prefix is
        ' read from the connection options once, when the instance is built.
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_product_discount", "discount_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_product_discount")
        ' This matches the key passed to the base, so the index and the key name the same column.
        _INDEX_FIELD = "discount_id"
        ' Left empty, so no column of this table is named as the MYOB flag; VMUserInfo names
        ' extra_field_5 here instead.
        _IN_MYOB_FIELD_NAME = ""
        ' Only the prefix is held here. VMProductPrice joins this field with _TABLE_HEADER to form
        ' the names of other tables.
        Me._JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
    End Sub

    ''' <summary>
    ''' UserID is not used; the record is loaded by RecordID alone.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        ' The Double goes to the base as given, so the default of 0 is passed on unchanged.
        ' VMProductPrice's Load instead falls back to its own product_price_id when given 0.
        MyBase.Load(RecordID)
    End Sub

End Class
