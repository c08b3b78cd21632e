' Holds one manufacturer record with the same set of fields as GEDepartment: ids, parent id,
' dates, version, display name, web description, slug, online, active and modified flags, page
' title, meta tag HTML, meta keywords and main and thumbnail image references. Every property
' passes its value straight to or from the matching protected field with no checks or conversion.
' The numbers, dates and flags are not nullable, so a value never set reads back as 0,
' DateTime.MinValue or False.
Namespace Tables.GenericEntites

    Public Class GEManufacturer
        Inherits GEBase

        ' Protected Members
        Protected _internalIdField As String
        ''' <summary>
        ''' Kept as text, like the internal id; no code here parses either one.
        ''' </summary>
        Protected _externalIdField As String
        ''' <summary>
        ''' Reads 0 until set, so a zero here looks the same as an assigned parent id of 0.
        ''' </summary>
        Protected _parent_id As Integer
        ''' <summary>
        ''' Both dates are non-nullable, so unset ones hold DateTime.MinValue rather than Nothing.
        ''' </summary>
        Protected _createdDateField As Date
        Protected _modifiedDateField As Date
        ''' <summary>
        ''' Integer that starts at 0 and changes only by assignment.
        ''' </summary>
        Protected _version As Integer
        Protected _displayNameField As String
        Protected _webDescriptionField As String
        Protected _slug As String
        Protected _isOnlineField As Boolean
        ''' <summary>
        ''' Starts False, so a new manufacturer counts as inactive until a caller sets it.
        ''' </summary>
        Protected _isActiveField As Boolean
        ''' <summary>
        ''' Changes only when assigned; no setter in this class marks the record as modified.
        ''' </summary>
        Protected _isModified As Boolean
        Protected _pageTitleField As String
        ''' <summary>
        ''' Stored as raw text and handed back unchanged; nothing here encodes or checks it.
        ''' </summary>
        Protected _metaTagHtmlField As String
        Protected _metaKeywords As String
        Protected _mainImage As String
        ''' <summary>
        ''' Image references are plain strings with no check that they point to a real file.
        ''' </summary>
        Protected _thumbImage As String

        ''' <summary>
        ''' Calls only the base constructor, leaving strings as Nothing and value types at their
        ''' defaults.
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

        ''' <summary>
        ''' Passes the Integer straight through, with no check that the parent exists or differs
        ''' from this record.
        ''' </summary>
        Public Property parent_id() As Integer
            Get
                Return Me._parent_id
            End Get
            Set(ByVal Value As Integer)
                Me._parent_id = Value
            End Set
        End Property

        Public Property createdDateField() As Date
            Get
                Return Me._createdDateField
            End Get
            Set(ByVal Value As Date)
                Me._createdDateField = Value
            End Set
        End Property

        Public Property modifiedDateField() As Date
            Get
                Return Me._modifiedDateField
            End Get
            Set(ByVal Value As Date)
                Me._modifiedDateField = Value
            End Set
        End Property

        Public Property version() As Integer
            Get
                Return Me._version
            End Get
            Set(ByVal Value As Integer)
                Me._version = Value
            End Set
        End Property

        Public Property displayNameField() As String
            Get
                Return Me._displayNameField
            End Get
            Set(ByVal Value As String)
                Me._displayNameField = Value
            End Set
        End Property

        Public Property webDescriptionField() As String
            Get
                Return Me._webDescriptionField
            End Get
            Set(ByVal Value As String)
                Me._webDescriptionField = Value
            End Set
        End Property

        Public Property isOnlineField() As Boolean
            Get
                Return Me._isOnlineField
            End Get
            Set(ByVal Value As Boolean)
                Me._isOnlineField = Value
            End Set
        End Property

        Public Property isActiveField() As Boolean
            Get
                Return Me._isActiveField
            End Get
            Set(ByVal Value As Boolean)
                Me._isActiveField = Value
            End Set
        End Property

        Public Property isModified() As Boolean
            Get
                Return Me._isModified
            End Get
            Set(ByVal Value As Boolean)
                Me._isModified = Value
            End Set
        End Property

        Public Property pageTitleField() As String
            Get
                Return Me._pageTitleField
            End Get
            Set(ByVal Value As String)
                Me._pageTitleField = Value
            End Set
        End Property

        Public Property metaTagHtmlField() As String
            Get
                Return Me._metaTagHtmlField
            End Get
            Set(ByVal Value As String)
                Me._metaTagHtmlField = Value
            End Set
        End Property
        Public Property metaKeywords As String
            Get
                Return Me._metaKeywords
            End Get
            Set(ByVal Value As String)
                Me._metaKeywords = Value
            End Set
        End Property
        Public Property mainImage As String
            Get
                Return Me._mainImage
            End Get
            Set(ByVal Value As String)
                Me._mainImage = Value
            End Set
        End Property
        Public Property thumbImage As String
            Get
                Return Me._thumbImage
            End Get
            Set(ByVal Value As String)
                Me._thumbImage = Value
            End Set
        End Property

        ''' <summary>
        ''' Kept exactly as assigned; nothing builds it from the display name or checks its
        ''' characters.
        ''' </summary>
        Public Property slug As String
            Get
                Return Me._slug
            End Get
            Set(value As String)
                Me._slug = value
            End Set
        End Property
    End Class
End Namespace
