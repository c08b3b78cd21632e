' Holds one row of the subscribers table as typed values: a nullable user_id and the text columns
' f1 to f5, f8 and f9, each with a read/write property over a protected field. A second set of
' read-only, address-named properties reads the same fields, so a value assigned through f1 is
' what street returns. The constructor passes the table name and user_id to the RalleBex
' MYSQL_Table base.
Namespace Unified
Public Class rsmembership_subscribers
    Inherits RalleBex.Tables.MYSQL_Table

    ''' <summary>
    ''' Nullable, so the id can be Nothing rather than defaulting to 0.
    ''' </summary>
    Protected _user_id As Integer?
    Protected _f1 As String
    Protected _f2 As String
    Protected _f3 As String
    Protected _f4 As String
    Protected _f5 As String

    Protected _f8 As String
    Protected _f9 As String
    Public Property user_id() As Integer?
        Get
            Return _user_id
        End Get
        Set(ByVal value As Integer?)
            _user_id = value
        End Set
    End Property

    Public Property f1() As String
        Get
            Return _f1
        End Get
        Set(ByVal value As String)
            _f1 = value
        End Set
    End Property

    Public Property f2() As String
        Get
            Return _f2
        End Get
        Set(ByVal value As String)
            _f2 = value
        End Set
    End Property

    Public Property f3() As String
        Get
            Return _f3
        End Get
        Set(ByVal value As String)
            _f3 = value
        End Set
    End Property

    Public Property f4() As String
        Get
            Return _f4
        End Get
        Set(ByVal value As String)
            _f4 = value
        End Set
    End Property

    Public Property f5() As String
        Get
            Return _f5
        End Get
        Set(ByVal value As String)
            _f5 = value
        End Set
    End Property



    Public Property f8() As String
        Get
            Return _f8
        End Get
        Set(ByVal value As String)
            _f8 = value
        End Set
    End Property

    Public Property f9() As String
        Get
            Return _f9
        End Get
        Set(ByVal value As String)
            _f9 = value
        End Set
    End Property


    ''' <summary>
    ''' The address-named properties are read-only views over the f fields: street is f1, city f2,
    ''' state f3, postcode f4, Country f5, Company f8 and suburb f9. To change one, assign the
    ''' matching f property.
    ''' </summary>
    Public ReadOnly Property street() As String
        Get
            Return _f1
        End Get

    End Property

    Public ReadOnly Property city() As String
        Get
            Return _f2
        End Get
    End Property
    Public ReadOnly Property state() As String
        Get
            Return _f3
        End Get
    End Property

    Public ReadOnly Property postcode() As String
        Get
            Return _f4
        End Get
    End Property

    Public ReadOnly Property Country() As String
        Get
            Return _f5
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Return _f8
        End Get
    End Property
    Public ReadOnly Property suburb() As String
        Get
            Return _f9
        End Get
    End Property
    Sub New()
        ' The table name is passed twice, along with "user_id" and Nothing; what each argument
        ' controls is decided by MYSQL_Table.
        MyBase.New("sh0ao_rsmembership_subscribers", "user_id", "sh0ao_rsmembership_subscribers", Nothing)

    End Sub
End Class
End Namespace
