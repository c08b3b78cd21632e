' Holds one description-item record as plain backing fields behind properties, and XmlSerializer
' maps those properties to and from XML in the accounting lists namespace. Every accessor just
' reads or writes its field with no checks, so values pass unchanged between callers and the
' serializer. Each Date and Boolean member is paired with an XmlIgnore'd ...Specified flag, which
' the serializer reads to decide whether that element is written and sets when the element is
' read. Reference-typed members need no flag because Nothing stands for absent. The two
' identifiers travel as XML attributes rather than child elements.
Option Strict On
Option Explicit On


Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' The XmlType namespace covers this type's own elements; the array items below set their own
    ''' core platform namespace instead.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class DescriptionItem
        Inherits Record
        
        ''' <summary>
        ''' A Date cannot be Nothing, so an unset value is Date.MinValue, and absence is carried by
        ''' createdDateFieldSpecified instead.
        ''' </summary>
        Private createdDateField As Date
        
        ''' <summary>
        ''' Starts False, so a new object writes no createdDate element until a caller sets
        ''' createdDateSpecified to True.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Follows the same value-plus-flag pairing as createdDate, with
        ''' lastModifiedDateFieldSpecified as its flag.
        ''' </summary>
        Private lastModifiedDateField As Date
        
        Private lastModifiedDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Being a String, this has no Specified flag, and leaving it Nothing keeps the element out
        ''' of the output.
        ''' </summary>
        Private descriptionField As String
        
        ''' <summary>
        ''' For example, setting includeChildren to True while includeChildrenSpecified stays False
        ''' writes no element, so the receiver sees no value at all.
        ''' </summary>
        Private includeChildrenField As Boolean
        
        Private includeChildrenFieldSpecified As Boolean
        
        ''' <summary>
        ''' RecordRef members like this one are omitted from the XML while they are Nothing.
        ''' </summary>
        Private customFormField As RecordRef
        
        Private itemIdField As String
        
        Private issueProductField As RecordRef
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private availableToPartnersField As Boolean
        
        Private availableToPartnersFieldSpecified As Boolean
        
        Private departmentField As RecordRef
        
        ''' <summary>
        ''' The property over this field is written as [class] because Class is a Visual Basic
        ''' keyword, and the XML element name stays "class".
        ''' </summary>
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Each entry is written as a "recordRef" item in the core namespace, and the whole list is
        ''' omitted while the field is Nothing.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        Private translationsListField As TranslationList
        
        ''' <summary>
        ''' Each entry is written as a "customField" item in the core namespace, inside the
        ''' customFieldList wrapper element.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Serialized as an XML attribute on the record element, as externalIdField is, rather than
        ''' as a child element.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                Me.createdDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property createdDateSpecified() As Boolean
            Get
                Return Me.createdDateFieldSpecified
            End Get
            Set
                ' When reading XML, the serializer sets this flag to True if a createdDate element
                ' was present, so callers can tell a real value from the default.
                Me.createdDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                ' Callers must set this flag to True for an assigned lastModifiedDate to be
                ' written.
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property includeChildren() As Boolean
            Get
                Return Me.includeChildrenField
            End Get
            Set
                Me.includeChildrenField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property includeChildrenSpecified() As Boolean
            Get
                Return Me.includeChildrenFieldSpecified
            End Get
            Set
                Me.includeChildrenFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property customForm() As RecordRef
            Get
                Return Me.customFormField
            End Get
            Set
                Me.customFormField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property itemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property issueProduct() As RecordRef
            Get
                Return Me.issueProductField
            End Get
            Set
                Me.issueProductField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                ' This returns False both when the record is active and when no value was read, so
                ' check isInactiveSpecified to tell the two apart.
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                ' Set this to True after assigning isInactive, or the value is dropped on
                ' serialization.
                Me.isInactiveFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property availableToPartners() As Boolean
            Get
                Return Me.availableToPartnersField
            End Get
            Set
                Me.availableToPartnersField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property availableToPartnersSpecified() As Boolean
            Get
                Return Me.availableToPartnersFieldSpecified
            End Get
            Set
                ' Controls whether availableToPartners is written. The pairing works the same way
                ' as for isInactive.
                Me.availableToPartnersFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                Me.classField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property subsidiaryList() As RecordRef()
            Get
                ' Returns the stored array itself, not a copy, so changes made through the result
                ' change this record.
                Return Me.subsidiaryListField
            End Get
            Set
                ' Keeps the caller's array reference, so later edits to that array show up here.
                Me.subsidiaryListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property translationsList() As TranslationList
            Get
                Return Me.translationsListField
            End Get
            Set
                Me.translationsListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                ' Nothing is allowed here and leaves out the whole customFieldList element.
                Me.customFieldListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                ' Stored as given with no format check, and written as the internalId attribute
                ' only when it is not Nothing.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
    End Class
End Namespace
