' Holds one account record as plain data: each public property reads and writes its matching
' protected field directly, with no checks or conversion, so whatever is assigned comes back
' unchanged. The parent reference links accounts into a hierarchy of GEAccount objects.
Namespace Tables.GenericEntites

Public Class GEAccount
    Inherits GEBase
    ''' <summary>
    ''' Protected, so subclasses can set values without going through the properties.
    ''' </summary>
    Protected _internalIdField As String
    Protected _externalIdField As String
    Protected _account_number As String
    Protected _account_name As String
    ''' <summary>
    ''' Nothing stops an account naming itself or a descendant as parent, so code walking up parents
    ''' should stop on repeats.
    ''' </summary>
    Protected _parent As GEAccount
    ''' <summary>
    ''' Nullable, so an unset flag stays Nothing instead of defaulting to False.
    ''' </summary>
    Protected _active As System.Nullable(Of Boolean)
    ''' <summary>
    ''' Nothing means no date was set, distinct from the default Date.
    ''' </summary>
    Protected _lastModifiedDateField As System.Nullable(Of Date)
    Protected _version As String

    Public Property internalIdField As String
        Get
            Return _internalIdField
        End Get
        Set(value As String)
            _internalIdField = value
        End Set
    End Property
    Public Property externalIdField As String
        Get
            Return _externalIdField
        End Get
        Set(value As String)
            _externalIdField = value
        End Set
    End Property
    Public Property account_number As String
        Get
            Return _account_number
        End Get
        Set(value As String)
            _account_number = value
        End Set
    End Property
    Public Property account_name As String
        Get
            Return _account_name
        End Get
        Set(value As String)
            _account_name = value
        End Set
    End Property
    Public Property parent As GEAccount
        Get
            Return _parent
        End Get
        Set(value As GEAccount)
            _parent = value
        End Set
    End Property
    Public Property active As Nullable(Of Boolean)
        Get
            Return _active
        End Get
        Set(value As Nullable(Of Boolean))
            _active = value
        End Set
    End Property
    Public Property lastModifiedDateField As Nullable(Of Date)
        Get
            Return _lastModifiedDateField
        End Get
        Set(value As Nullable(Of Date))
            _lastModifiedDateField = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given; the setter neither compares nor increments it.
    ''' </summary>
    Public Property version As String
        Get
            Return _version
        End Get
        Set(value As String)
            _version = value
        End Set
    End Property
End Class

End Namespace
