' Holds one job record: internal and external ids, number, name, description, an optional parent
' job, the customer entity, an active flag, a last-modified date and a version string. Each
' property is a plain get and set over its protected field. The parent property points to another
' GEJob, so jobs can form a chain, and the active flag and date are nullable so Nothing marks an
' unknown value.
Namespace Tables.GenericEntites
    Public Class GEJob
        Inherits GEBase

        Protected _internalIdField As String
        Protected _externalIdField As String


        Protected _job_number As String
        Protected _job_name As String
        Protected _job_description As String
        ''' <summary>
        ''' Stores a reference to another GEJob object rather than its id, so a chain of jobs can be
        ''' walked through this property.
        ''' </summary>
        Protected _parent As GEJob
        Protected _customer As GECustomerEntity
        ''' <summary>
        ''' Nullable: Nothing means the active state is unknown, which is distinct from False.
        ''' </summary>
        Protected _active As Boolean?

        ' Protected Members
        Protected _lastModifiedDateField As Date?
        ''' <summary>
        ''' Version is text here, not an Integer as in GEDepartment.
        ''' </summary>
        Protected _version As String

        ''' <summary>
        ''' Runs only the base constructor, so every field starts as Nothing.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub


        ' Public Properties
        Public Property internalIdField() As String
            Get
                Return Me._internalIdField
            End Get
            Set(ByVal Value As String)
                Me._internalIdField = Value
            End Set
        End Property

        Public Property externalIdField() As String
            Get
                Return Me._externalIdField
            End Get
            Set(ByVal Value As String)
                Me._externalIdField = Value
            End Set
        End Property


        Public Property job_number As String
            Get
                Return Me._job_number
            End Get
            Set(value As String)
                Me._job_number = value
            End Set
        End Property

        Public Property job_name As String
            Get
                Return Me._job_name
            End Get
            Set(value As String)
                Me._job_name = value
            End Set
        End Property

        Public Property job_description As String
            Get
                Return Me._job_description
            End Get
            Set(value As String)
                Me._job_description = value
            End Set
        End Property

        Public Property parent As GEJob
            Get
                Return Me._parent
            End Get
            Set(value As GEJob)
                Me._parent = value
            End Set
        End Property

        ''' <summary>
        ''' Stores the customer entity object as given; nothing here checks it against the parent
        ''' job's customer.
        ''' </summary>
        Public Property customer As GECustomerEntity
            Get
                Return Me._customer
            End Get
            Set(value As GECustomerEntity)
                Me._customer = value
            End Set
        End Property

        Public Property active As Boolean?
            Get
                Return Me._active
            End Get
            Set(value As Boolean?)
                Me._active = value
            End Set
        End Property

        ' Public Properties

        Public Property lastModifiedDateField() As Date?
            Get
                Return Me._lastModifiedDateField
            End Get
            Set(ByVal Value As Date?)
                Me._lastModifiedDateField = Value
            End Set
        End Property
        Public Property version As String
            Get
                Return Me._version
            End Get
            Set(value As String)
                Me._version = value
            End Set
        End Property
    End Class
End Namespace
