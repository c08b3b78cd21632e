' Defines plain data classes that XmlSerializer converts to and from the XML of search requests.
' They cover a text-or-number filter and, for notes, custom lists, custom records, merchandise
' hierarchy nodes, payment options and payment instruments, the basic-filter, joined-search and
' advanced-search shapes. A caller fills a *SearchBasic with typed filter objects and places it in
' the basic property of a *Search, next to optional *SearchBasic filters for joined records. That
' *Search becomes criteria inside a *SearchAdvanced, beside a result-row layout in columns. No
' property validates or computes anything; each one only stores and returns its backing field, so
' all behaviour comes from the serialization attributes. A member left Nothing is left out of the
' XML, so a filter takes part only once it is assigned.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger skip these one-line accessors, and Serializable
    ''' permits runtime serialization as well as XmlSerializer. DesignerCategory("code") only makes
    ''' Visual Studio open the file in code view. The XmlType namespace here is core, unlike the
    ''' record-level classes below, so this type's name and its child elements are qualified with
    ''' core when written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchTextNumberField
        
        ''' <summary>
        ''' First operand, carried as a string, so one class can hold either text or numeric input.
        ''' When it is Nothing the searchValue element is omitted, and nothing in this class checks
        ''' whether the chosen operator needs it.
        ''' </summary>
        Private searchValueField As String
        
        ''' <summary>
        ''' Second operand, written as its own searchValue2 element under the same omit-when-Nothing
        ''' rule. It is independent of searchValue, so nothing here prevents setting only this one.
        ''' </summary>
        Private searchValue2Field As String
        
        ''' <summary>
        ''' As an enum value type this field never holds Nothing; it starts at the enum's default
        ''' member. A separate flag is therefore the only way to tell "not set" apart from "set to
        ''' the first member".
        ''' </summary>
        Private operatorField As SearchTextNumberFieldOperator
        
        ''' <summary>
        ''' Starts False, so a freshly built filter sends no operator attribute until a caller sets
        ''' the flag to True.
        ''' </summary>
        Private operatorFieldSpecified As Boolean
        
        Public Property searchValue() As String
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
        
        Public Property searchValue2() As String
            Get
                Return Me.searchValue2Field
            End Get
            Set
                Me.searchValue2Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' The brackets only escape the VB keyword Operator. The attribute name is taken from the
        ''' property name, so it is written as operator="..." on the filter element itself, not as a
        ''' child element.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property [operator]() As SearchTextNumberFieldOperator
            Get
                Return Me.operatorField
            End Get
            Set
                Me.operatorField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer pairs a public Boolean named &lt;member&gt;Specified with that member. On
        ''' write the operator attribute is emitted only while this is True, and on read it is set
        ''' True when the attribute was present. XmlIgnore keeps the flag itself out of the XML.
        ''' Example: assigning operator and leaving this False produces a filter element carrying
        ''' only its value children.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property operatorSpecified() As Boolean
            Get
                Return Me.operatorFieldSpecified
            End Get
            Set
                Me.operatorFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Filter set for notes, embedded in this file through CustomRecordSearch.userNotesJoin. Each
    ''' property holds one typed condition, and only the assigned ones are serialized, so an
    ''' instance with just title set produces a single title child. The class sits in the common
    ''' namespace while the container that embeds it uses the customization namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class NoteSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' The author condition is a multi-select field; its inner shape is defined entirely by
        ''' SearchMultiSelectField.
        ''' </summary>
        Private authorField As SearchMultiSelectField
        
        ''' <summary>
        ''' A Boolean-style condition; the field type is a reference, so it can be Nothing, which
        ''' means "no condition" rather than false.
        ''' </summary>
        Private directionField As SearchBooleanField
        
        ''' <summary>
        ''' externalId and externalIdString use different filter types, multi-select and string
        ''' match. Each is sent as its own element, and nothing here stops a caller from setting
        ''' both.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        ''' <summary>
        ''' internalId and internalIdNumber likewise pair a multi-select condition with a
        ''' long-number condition. They are serialized independently whenever non-Nothing.
        ''' </summary>
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        Private noteField As SearchStringField
        
        ''' <summary>
        ''' Date condition; the date format and operators are whatever SearchDateField carries,
        ''' since this class adds nothing.
        ''' </summary>
        Private noteDateField As SearchDateField
        
        Private noteTypeField As SearchMultiSelectField
        
        Private titleField As SearchStringField
        
        ''' <summary>
        ''' Array backing field; it stays Nothing until assigned, which omits the whole
        ''' customFieldList element.
        ''' </summary>
        Private customFieldListField() As SearchCustomField
        
        Public Property author() As SearchMultiSelectField
            Get
                Return Me.authorField
            End Get
            Set
                Me.authorField = value
            End Set
        End Property
        
        Public Property direction() As SearchBooleanField
            Get
                Return Me.directionField
            End Get
            Set
                Me.directionField = value
            End Set
        End Property
        
        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property
        
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        Public Property note() As SearchStringField
            Get
                Return Me.noteField
            End Get
            Set
                Me.noteField = value
            End Set
        End Property
        
        Public Property noteDate() As SearchDateField
            Get
                Return Me.noteDateField
            End Get
            Set
                Me.noteDateField = value
            End Set
        End Property
        
        Public Property noteType() As SearchMultiSelectField
            Get
                Return Me.noteTypeField
            End Get
            Set
                Me.noteTypeField = value
            End Set
        End Property
        
        Public Property title() As SearchStringField
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The array is written as a customFieldList wrapper in this class's namespace, with one
        ''' customField child per entry qualified by the core namespace. Nothing omits the wrapper,
        ''' while an empty array writes an empty wrapper. Because IsNullable is false, Nothing
        ''' entries inside the array are skipped instead of being written as nil elements.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchCustomField()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Advanced search envelope for custom lists. criteria holds the filters, columns holds the row
    ''' layout to return, and the two string properties become attributes on the same element. It
    ''' derives from SearchRecord, so it can fill a slot typed as that base, where its XmlType
    ''' namespace qualifies the xsi:type name the serializer writes. This class requires none of its
    ''' four members to be set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomListSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Filter tree written as a criteria element, with its own basic and userJoin children
        ''' nested inside.
        ''' </summary>
        Private criteriaField As CustomListSearch
        
        ''' <summary>
        ''' Result-row layout, written as a columns element only when it is not Nothing. It is
        ''' independent of criteria, so either can be sent without the other.
        ''' </summary>
        Private columnsField As CustomListSearchRow
        
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        Public Property criteria() As CustomListSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        Public Property columns() As CustomListSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Because this is marked as an attribute rather than an element, a Nothing value writes no
        ''' attribute at all instead of an empty tag.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A second optional attribute beside savedSearchId. Both may be set at once; this class
        ''' defines no precedence between them and leaves that to whoever reads the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Joined search for custom lists. It pairs the list's own filters with filters on a related
    ''' employee record, and both parts are optional and serialized independently. Unlike
    ''' CustomRecordSearch it has no customSearchJoin array, so no further joins can be expressed
    ''' through it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomListSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' The list's own conditions. The element type lives in the common namespace, while the
        ''' basic element name itself is qualified by this class's customization namespace.
        ''' </summary>
        Private basicField As CustomListSearchBasic
        
        ''' <summary>
        ''' Reuses EmployeeSearchBasic, so any condition that class offers can be applied through
        ''' this join. The element name userJoin, not the type, tells the reader which relation is
        ''' meant.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        Public Property basic() As CustomListSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Filters on custom list records. Unlike NoteSearchBasic it has no external-id or custom-field
    ''' members, so only its eight typed conditions can be expressed. Any subset may be set, and an
    ''' instance with none set serializes as an empty element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CustomListSearchBasic
        Inherits SearchRecordBasic
        
        Private descriptionField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' isInactive and isOrdered are both SearchBooleanField conditions; leaving either Nothing
        ''' omits that test rather than sending false.
        ''' </summary>
        Private isInactiveField As SearchBooleanField
        
        Private isOrderedField As SearchBooleanField
        
        Private nameField As SearchStringField
        
        ''' <summary>
        ''' The owner condition is a multi-select field, the same type used for internalId, so the
        ''' two are distinguished only by element name.
        ''' </summary>
        Private ownerField As SearchMultiSelectField
        
        ''' <summary>
        ''' A string-match condition on the script id, in contrast with
        ''' CustomListSearchAdvanced.savedSearchScriptId, which is a bare attribute string and not a
        ''' condition.
        ''' </summary>
        Private scriptIdField As SearchStringField
        
        Public Property description() As SearchStringField
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        Public Property isOrdered() As SearchBooleanField
            Get
                Return Me.isOrderedField
            End Get
            Set
                Me.isOrderedField = value
            End Set
        End Property
        
        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property owner() As SearchMultiSelectField
            Get
                Return Me.ownerField
            End Get
            Set
                Me.ownerField = value
            End Set
        End Property
        
        Public Property scriptId() As SearchStringField
            Get
                Return Me.scriptIdField
            End Get
            Set
                Me.scriptIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Advanced search envelope for custom records, with the same criteria/columns/attribute layout
    ''' as CustomListSearchAdvanced. Its criteria type carries the largest set of joins in this
    ''' file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomRecordSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Written as a criteria element holding a CustomRecordSearch; when Nothing, only the
        ''' attributes and columns, if any, describe the request.
        ''' </summary>
        Private criteriaField As CustomRecordSearch
        
        ''' <summary>
        ''' Row layout for custom record results; its element is omitted when Nothing.
        ''' </summary>
        Private columnsField As CustomRecordSearchRow
        
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        Public Property criteria() As CustomRecordSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        Public Property columns() As CustomRecordSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Attribute-valued, so it appears on the envelope's opening tag rather than as a child,
        ''' and Nothing leaves it out.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of savedSearchId; nothing in this class ties the two together or rejects
        ''' setting both.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Joined search for custom records. basic filters the records themselves, and each *Join
    ''' property adds a full filter set for a related file, message, owner, user or note record.
    ''' customSearchJoin then allows any number of further joins as repeated elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomRecordSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' The custom record's own conditions; this is where recType, from CustomRecordSearchBasic,
        ''' is set.
        ''' </summary>
        Private basicField As CustomRecordSearchBasic
        
        ''' <summary>
        ''' FileSearchBasic conditions applied through the file join; the type is used only as a
        ''' filter container here.
        ''' </summary>
        Private fileJoinField As FileSearchBasic
        
        ''' <summary>
        ''' Message join, filled with MessageSearchBasic conditions and omitted when Nothing.
        ''' </summary>
        Private messagesJoinField As MessageSearchBasic
        
        ''' <summary>
        ''' ownerJoin and userJoin share the EmployeeSearchBasic type. One filter object could be
        ''' assigned to both, but each is still written as its own element under its own name.
        ''' </summary>
        Private ownerJoinField As EmployeeSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        ''' <summary>
        ''' Uses NoteSearchBasic from this file, so its customFieldList layout rules also apply
        ''' inside this join.
        ''' </summary>
        Private userNotesJoinField As NoteSearchBasic
        
        ''' <summary>
        ''' Plain array backing field with no wrapper element of its own; see the XmlElement rule on
        ''' the property.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin
        
        Public Property basic() As CustomRecordSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property fileJoin() As FileSearchBasic
            Get
                Return Me.fileJoinField
            End Get
            Set
                Me.fileJoinField = value
            End Set
        End Property
        
        Public Property messagesJoin() As MessageSearchBasic
            Get
                Return Me.messagesJoinField
            End Get
            Set
                Me.messagesJoinField = value
            End Set
        End Property
        
        Public Property ownerJoin() As EmployeeSearchBasic
            Get
                Return Me.ownerJoinField
            End Get
            Set
                Me.ownerJoinField = value
            End Set
        End Property
        
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
        
        Public Property userNotesJoin() As NoteSearchBasic
            Get
                Return Me.userNotesJoinField
            End Get
            Set
                Me.userNotesJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlElement on an array drops the wrapper, so each entry becomes its own customSearchJoin
        ''' sibling directly inside the criteria element. A Nothing array and an empty array both
        ''' write nothing, since there is no wrapper to emit.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchJoin()
            Get
                Return Me.customSearchJoinField
            End Get
            Set
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Filter set for custom record instances. recType differs from every other member: it is a
    ''' RecordRef rather than a search field type, so it carries a plain reference instead of a
    ''' condition with an operator. The rest mix multi-select, string, long, date and Boolean
    ''' conditions, plus a custom-field array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CustomRecordSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Omitted like any other member when Nothing; this class does not require it even though
        ''' it is the only non-condition member.
        ''' </summary>
        Private recTypeField As RecordRef
        
        ''' <summary>
        ''' A Boolean condition; Nothing means no test on this value at all.
        ''' </summary>
        Private availableOfflineField As SearchBooleanField
        
        ''' <summary>
        ''' created and lastModified are both SearchDateField conditions. They are independent, so a
        ''' range on one says nothing about the other.
        ''' </summary>
        Private createdField As SearchDateField
        
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        ''' <summary>
        ''' id and internalIdNumber share the SearchLongField type but are separate elements, so a
        ''' value set on one is not mirrored to the other.
        ''' </summary>
        Private idField As SearchLongField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        Private isInactiveField As SearchBooleanField
        
        Private lastModifiedField As SearchDateField
        
        ''' <summary>
        ''' lastModifiedBy, owner and parent are all multi-select conditions, distinguished in the
        ''' XML only by their element names.
        ''' </summary>
        Private lastModifiedByField As SearchMultiSelectField
        
        Private nameField As SearchStringField
        
        Private ownerField As SearchMultiSelectField
        
        Private parentField As SearchMultiSelectField
        
        ''' <summary>
        ''' Stays Nothing until assigned, and so sends no customFieldList element by default.
        ''' </summary>
        Private customFieldListField() As SearchCustomField
        
        Public Property recType() As RecordRef
            Get
                Return Me.recTypeField
            End Get
            Set
                Me.recTypeField = value
            End Set
        End Property
        
        Public Property availableOffline() As SearchBooleanField
            Get
                Return Me.availableOfflineField
            End Get
            Set
                Me.availableOfflineField = value
            End Set
        End Property
        
        Public Property created() As SearchDateField
            Get
                Return Me.createdField
            End Get
            Set
                Me.createdField = value
            End Set
        End Property
        
        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property
        
        Public Property id() As SearchLongField
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        Public Property lastModified() As SearchDateField
            Get
                Return Me.lastModifiedField
            End Get
            Set
                Me.lastModifiedField = value
            End Set
        End Property
        
        Public Property lastModifiedBy() As SearchMultiSelectField
            Get
                Return Me.lastModifiedByField
            End Get
            Set
                Me.lastModifiedByField = value
            End Set
        End Property
        
        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property owner() As SearchMultiSelectField
            Get
                Return Me.ownerField
            End Get
            Set
                Me.ownerField = value
            End Set
        End Property
        
        Public Property parent() As SearchMultiSelectField
            Get
                Return Me.parentField
            End Get
            Set
                Me.parentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Uses the same wrapper-and-customField layout and Nothing-entry rule as
        ''' NoteSearchBasic.customFieldList. One array can therefore carry several custom-field
        ''' conditions side by side.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchCustomField()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Advanced search envelope for merchandise hierarchy nodes. Its type is qualified with the
    ''' accounting lists namespace, while the Basic filters reached through criteria stay in the
    ''' common namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class MerchandiseHierarchyNodeSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Filter tree holding the node filters and the parent-node join.
        ''' </summary>
        Private criteriaField As MerchandiseHierarchyNodeSearch
        
        ''' <summary>
        ''' Row layout for node results, omitted when Nothing.
        ''' </summary>
        Private columnsField As MerchandiseHierarchyNodeSearchRow
        
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        Public Property criteria() As MerchandiseHierarchyNodeSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        Public Property columns() As MerchandiseHierarchyNodeSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Attribute on the envelope element; Nothing writes no attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Optional companion attribute; this class applies no rule between it and savedSearchId.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Joined search for hierarchy nodes. basic and parentNodeJoin have the same type, so one
    ''' filter class describes both the node and its parent, and only the element name decides which
    ''' one a condition applies to. Moving a filter object from one property to the other changes
    ''' its meaning without any type error.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class MerchandiseHierarchyNodeSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Conditions on the node itself.
        ''' </summary>
        Private basicField As MerchandiseHierarchyNodeSearchBasic
        
        ''' <summary>
        ''' A complete MerchandiseHierarchyNodeSearchBasic for the parent node. Contrast this with
        ''' the single parentNode condition inside the basic filter set.
        ''' </summary>
        Private parentNodeJoinField As MerchandiseHierarchyNodeSearchBasic
        
        Private customSearchJoinField() As CustomSearchJoin
        
        Public Property basic() As MerchandiseHierarchyNodeSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property parentNodeJoin() As MerchandiseHierarchyNodeSearchBasic
            Get
                Return Me.parentNodeJoinField
            End Get
            Set
                Me.parentNodeJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Repeated customSearchJoin elements with no wrapper, following the same array rule as
        ''' CustomRecordSearch.customSearchJoin.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchJoin()
            Get
                Return Me.customSearchJoinField
            End Get
            Set
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Node filters with nine typed conditions and no custom-field array. hierarchyLevel,
    ''' hierarchyVersion and parentNode are multi-select conditions, and all members are optional.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class MerchandiseHierarchyNodeSearchBasic
        Inherits SearchRecordBasic
        
        Private descriptionField As SearchStringField
        
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        ''' <summary>
        ''' hierarchyLevel and hierarchyVersion are independent multi-select conditions; setting one
        ''' does not constrain the other in this class.
        ''' </summary>
        Private hierarchyLevelField As SearchMultiSelectField
        
        Private hierarchyVersionField As SearchMultiSelectField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        Private nameField As SearchStringField
        
        ''' <summary>
        ''' A single multi-select condition inside the node's own filters, unlike
        ''' MerchandiseHierarchyNodeSearch.parentNodeJoin, which holds a whole filter set.
        ''' </summary>
        Private parentNodeField As SearchMultiSelectField
        
        Public Property description() As SearchStringField
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property
        
        Public Property hierarchyLevel() As SearchMultiSelectField
            Get
                Return Me.hierarchyLevelField
            End Get
            Set
                Me.hierarchyLevelField = value
            End Set
        End Property
        
        Public Property hierarchyVersion() As SearchMultiSelectField
            Get
                Return Me.hierarchyVersionField
            End Get
            Set
                Me.hierarchyVersionField = value
            End Set
        End Property
        
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property parentNode() As SearchMultiSelectField
            Get
                Return Me.parentNodeField
            End Get
            Set
                Me.parentNodeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Advanced search envelope for payment options, with the same four optional members as the
    ''' other envelopes and typed to PaymentOptionSearch and PaymentOptionSearchRow.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PaymentOptionSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Filter tree with the option's own filters and a transaction join.
        ''' </summary>
        Private criteriaField As PaymentOptionSearch
        
        ''' <summary>
        ''' Row layout for payment option results, omitted when Nothing.
        ''' </summary>
        Private columnsField As PaymentOptionSearchRow
        
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        Public Property criteria() As PaymentOptionSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        Public Property columns() As PaymentOptionSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an attribute on the envelope tag when not Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Second optional attribute, serialized independently of savedSearchId.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Joined search for payment options: the option's own filters plus one transaction join. It
    ''' has no customSearchJoin array, so no other joins can be expressed.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PaymentOptionSearch
        Inherits SearchRecord
        
        Private basicField As PaymentOptionSearchBasic
        
        ''' <summary>
        ''' TransactionSearchBasic conditions on a related transaction, written as a transactionJoin
        ''' element when set.
        ''' </summary>
        Private transactionJoinField As TransactionSearchBasic
        
        Public Property basic() As PaymentOptionSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property transactionJoin() As TransactionSearchBasic
            Get
                Return Me.transactionJoinField
            End Get
            Set
                Me.transactionJoinField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The smallest filter set in this file, with three conditions: two on the internal id and one
    ''' on the instrument type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class PaymentOptionSearchBasic
        Inherits SearchRecordBasic
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' The type is SearchEnumMultiSelectField rather than SearchMultiSelectField, so its values
        ''' are chosen from an enumeration instead of given as record references. The same member
        ''' and type appear in PaymentInstrumentSearchBasic.
        ''' </summary>
        Private paymentInstrumentTypeField As SearchEnumMultiSelectField
        
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        Public Property paymentInstrumentType() As SearchEnumMultiSelectField
            Get
                Return Me.paymentInstrumentTypeField
            End Get
            Set
                Me.paymentInstrumentTypeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Advanced search envelope for payment instruments, typed to PaymentInstrumentSearch and
    ''' PaymentInstrumentSearchRow, with the saved-search ids as optional attributes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PaymentInstrumentSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Filter tree holding the instrument filters plus customer and transaction joins.
        ''' </summary>
        Private criteriaField As PaymentInstrumentSearch
        
        ''' <summary>
        ''' Row layout for payment instrument results, omitted when Nothing.
        ''' </summary>
        Private columnsField As PaymentInstrumentSearchRow
        
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        Public Property criteria() As PaymentInstrumentSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        Public Property columns() As PaymentInstrumentSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Attribute on the envelope element; Nothing leaves it out.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Optional attribute sent alongside or instead of savedSearchId; this class checks neither
        ''' case.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Joined search for payment instruments. Besides basic it carries a customer join and a
    ''' transaction join, each an independent optional filter set. It has no customSearchJoin array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PaymentInstrumentSearch
        Inherits SearchRecord
        
        Private basicField As PaymentInstrumentSearchBasic
        
        ''' <summary>
        ''' A full CustomerSearchBasic applied through the customer join. Contrast this with the
        ''' single customer condition in PaymentInstrumentSearchBasic.
        ''' </summary>
        Private customerJoinField As CustomerSearchBasic
        
        ''' <summary>
        ''' The same TransactionSearchBasic join as PaymentOptionSearch.transactionJoin, under the
        ''' same element name.
        ''' </summary>
        Private transactionJoinField As TransactionSearchBasic
        
        Public Property basic() As PaymentInstrumentSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property customerJoin() As CustomerSearchBasic
            Get
                Return Me.customerJoinField
            End Get
            Set
                Me.customerJoinField = value
            End Set
        End Property
        
        Public Property transactionJoin() As TransactionSearchBasic
            Get
                Return Me.transactionJoinField
            End Get
            Set
                Me.transactionJoinField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Instrument filters with six typed conditions. It extends the three in
    ''' PaymentOptionSearchBasic with a customer condition and two Boolean conditions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class PaymentInstrumentSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' A multi-select condition inside the instrument's own filters, separate from the
        ''' customerJoin filter set on PaymentInstrumentSearch.
        ''' </summary>
        Private customerField As SearchMultiSelectField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        Private isInactiveField As SearchBooleanField
        
        ''' <summary>
        ''' Enumeration-valued multi-select condition, typed the same as
        ''' PaymentOptionSearchBasic.paymentInstrumentType.
        ''' </summary>
        Private paymentInstrumentTypeField As SearchEnumMultiSelectField
        
        ''' <summary>
        ''' isInactive and preserveOnFile are separate Boolean conditions; leaving either Nothing
        ''' omits that test rather than sending false.
        ''' </summary>
        Private preserveOnFileField As SearchBooleanField
        
        Public Property customer() As SearchMultiSelectField
            Get
                Return Me.customerField
            End Get
            Set
                Me.customerField = value
            End Set
        End Property
        
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        Public Property paymentInstrumentType() As SearchEnumMultiSelectField
            Get
                Return Me.paymentInstrumentTypeField
            End Get
            Set
                Me.paymentInstrumentTypeField = value
            End Set
        End Property
        
        Public Property preserveOnFile() As SearchBooleanField
            Get
                Return Me.preserveOnFileField
            End Get
            Set
                Me.preserveOnFileField = value
            End Set
        End Property
    End Class
    
End Namespace
