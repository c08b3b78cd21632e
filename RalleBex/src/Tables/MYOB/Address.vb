' Holds one address row as properties over protected fields, with the table names given to
' MYOB_Table by the constructor. Only AddressID and CardRecordID are Integers; every other field
' is a String.
Namespace Tables.MYOB
Public Class Address
    Inherits MYOB_Table

    'Address Fields
    Protected _AddressID As Integer
    ''' <summary>
    ''' Integer fields read 0 until set, while String fields read Nothing.
    ''' </summary>
    Protected _CardRecordID As Integer
    Protected _Location As String
    ''' <summary>
    ''' Street and StreetLine1 to StreetLine4 are separate fields; this class does not split or join
    ''' them.
    ''' </summary>
    Protected _Street As String
    Protected _City As String
    Protected _State As String
    Protected _Postcode As String
    Protected _Country As String
    ''' <summary>
    ''' Phone, fax, email and web fields are kept as plain text with no format checks.
    ''' </summary>
    Protected _Phone1 As String
    Protected _Phone2 As String
    Protected _Phone3 As String
    Protected _Fax As String
    Protected _Email As String
    Protected _WWW As String
    Protected _Salutation As String
    Protected _ContactName As String
    Protected _StreetLine1 As String
    Protected _StreetLine2 As String
    Protected _StreetLine3 As String
    Protected _StreetLine4 As String
    ''' <summary>
    ''' ChangeControl is carried as text like the other columns and is not checked here.
    ''' </summary>
    Protected _ChangeControl As String

    ''' <summary>
    ''' Each property below only reads or writes its backing field.
    ''' </summary>
    Public Property AddressID() As Integer
        Get
            Return _AddressID
        End Get
        Set(ByVal Value As Integer)
            _AddressID = Value
        End Set
    End Property

    Public Property CardRecordID() As Integer
        Get
            Return _CardRecordID
        End Get
        Set(ByVal Value As Integer)
            _CardRecordID = Value
        End Set
    End Property

    Public Property Location() As String
        Get
            Return _Location
        End Get
        Set(ByVal Value As String)
            _Location = Value
        End Set
    End Property

    Public Property Street() As String
        Get
            Return _Street
        End Get
        Set(ByVal Value As String)
            _Street = Value
        End Set
    End Property

    Public Property City() As String
        Get
            Return _City
        End Get
        Set(ByVal Value As String)
            _City = Value
        End Set
    End Property

    Public Property State() As String
        Get
            Return _State
        End Get
        Set(ByVal Value As String)
            _State = Value
        End Set
    End Property

    Public Property Postcode() As String
        Get
            Return _Postcode
        End Get
        Set(ByVal Value As String)
            _Postcode = Value
        End Set
    End Property

    Public Property Country() As String
        Get
            Return _Country
        End Get
        Set(ByVal Value As String)
            _Country = Value
        End Set
    End Property

    Public Property Phone1() As String
        Get
            Return _Phone1
        End Get
        Set(ByVal Value As String)
            _Phone1 = Value
        End Set
    End Property

    Public Property Phone2() As String
        Get
            Return _Phone2
        End Get
        Set(ByVal Value As String)
            _Phone2 = Value
        End Set
    End Property

    Public Property Phone3() As String
        Get
            Return _Phone3
        End Get
        Set(ByVal Value As String)
            _Phone3 = Value
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return _Fax
        End Get
        Set(ByVal Value As String)
            _Fax = Value
        End Set
    End Property

    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal Value As String)
            _Email = Value
        End Set
    End Property

    Public Property WWW() As String
        Get
            Return _WWW
        End Get
        Set(ByVal Value As String)
            _WWW = Value
        End Set
    End Property

    Public Property Salutation() As String
        Get
            Return _Salutation
        End Get
        Set(ByVal Value As String)
            _Salutation = Value
        End Set
    End Property

    Public Property ContactName() As String
        Get
            Return _ContactName
        End Get
        Set(ByVal Value As String)
            _ContactName = Value
        End Set
    End Property

    Public Property StreetLine1() As String
        Get
            Return _StreetLine1
        End Get
        Set(ByVal Value As String)
            _StreetLine1 = Value
        End Set
    End Property

    Public Property StreetLine2() As String
        Get
            Return _StreetLine2
        End Get
        Set(ByVal Value As String)
            _StreetLine2 = Value
        End Set
    End Property

    Public Property StreetLine3() As String
        Get
            Return _StreetLine3
        End Get
        Set(ByVal Value As String)
            _StreetLine3 = Value
        End Set
    End Property

    Public Property StreetLine4() As String
        Get
            Return _StreetLine4
        End Get
        Set(ByVal Value As String)
            _StreetLine4 = Value
        End Set
    End Property

    Public Property ChangeControl() As String
        Get
            Return _ChangeControl
        End Get
        Set(ByVal Value As String)
            _ChangeControl = Value
        End Set
    End Property

    ''' <summary>
    ''' All three table names are optional. They default to MYOB.Address for both input and output
    ''' and to AddressID for the index, so with no arguments the input and output tables are the
    ''' same. A caller can pass other names to use these properties with another table.
    ''' </summary>
    Public Sub New(
        Optional ByVal InputTable As String = "MYOB.Address",
        Optional ByVal IndexField As String = "AddressID",
        Optional ByVal OutputTable As String = "MYOB.Address")
        ' Unlike the other two table classes in this namespace, this one passes a fourth argument,
        ' Nothing, to the base constructor.
        MyBase.New(InputTable, IndexField, OutputTable, Nothing)

    End Sub

End Class'Address
End Namespace
