' Describes the XML shapes of search requests for several record kinds, and holds only data with
' no behaviour of its own. Each ...SearchAdvanced class bundles four things: a criteria object, a
' columns row, and two saved-search identifiers written as XML attributes. Each ...Search class
' holds a basic filter plus join filters that reuse other records' basic search classes. Each
' ...SearchBasic class holds one typed criterion per searchable field. A caller builds the object
' tree by setting only the criteria it needs, and leaves the rest as Nothing, which the XML
' serializer omits. No state is shared between instances, and no call order is needed beyond
' filling the tree before it is serialized.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class BillingScheduleSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Inherits SearchRecordBasic, so an instance can stand wherever that base type is
        ''' expected. All seventeen criterion fields start as Nothing and stay out of the serialized
        ''' request until a caller assigns them.
        ''' </summary>
        Private applyToSubtotalField As SearchBooleanField
        
        ''' <summary>
        ''' externalId and externalIdString reach the same identifier through different criterion
        ''' types, a multi-select and a string field. They are stored separately, so assigning both
        ''' sends both elements and neither overrides the other.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        ''' <summary>
        ''' frequency shares SearchEnumMultiSelectField with recurrencePattern and type. Because
        ''' Option Strict is Off, an Object-typed value can be assigned to these properties without
        ''' a cast; a value that cannot convert fails only at run time.
        ''' </summary>
        Private frequencyField As SearchEnumMultiSelectField
        
        Private inArrearsField As SearchBooleanField
        
        ''' <summary>
        ''' initialAmount is the only SearchDoubleField in the class. The whole-number criteria
        ''' recurrenceCount, repeatEvery and internalIdNumber use SearchLongField instead. Changing
        ''' a declared type changes the XML type the serializer expects for that element.
        ''' </summary>
        Private initialAmountField As SearchDoubleField
        
        ''' <summary>
        ''' initialTerms and recurrenceTerms are separate multi-select criteria. A selection placed
        ''' in one is sent only under that element and is not copied to the other.
        ''' </summary>
        Private initialTermsField As SearchMultiSelectField
        
        ''' <summary>
        ''' internalId and internalIdNumber reach the internal identifier in two ways, as a
        ''' multi-select and through SearchLongField. Like the external pair, they are independent
        ''' and may both be set in one request.
        ''' </summary>
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' isInactive, isPublic, applyToSubtotal and inArrears are boolean criteria. Leaving one as
        ''' Nothing omits its element entirely, which is a different request from assigning a
        ''' criterion that tests for False.
        ''' </summary>
        Private isInactiveField As SearchBooleanField
        
        Private isPublicField As SearchBooleanField
        
        ''' <summary>
        ''' name is a SearchStringField kept apart from externalIdString. A text criterion set on
        ''' one is never sent under the other element.
        ''' </summary>
        Private nameField As SearchStringField
        
        ''' <summary>
        ''' recurrenceCount and repeatEvery sit in their own fields, apart from recurrencePattern. A
        ''' criterion on the pattern alone leaves both numeric elements out of the request.
        ''' </summary>
        Private recurrenceCountField As SearchLongField
        
        Private recurrencePatternField As SearchEnumMultiSelectField
        
        Private recurrenceTermsField As SearchMultiSelectField
        
        Private repeatEveryField As SearchLongField
        
        ''' <summary>
        ''' typeField backs the property named type. The serialized element takes that lowercase
        ''' name, since nothing in the class renames it.
        ''' </summary>
        Private typeField As SearchEnumMultiSelectField
        
        '''<remarks/>
        Public Property applyToSubtotal() As SearchBooleanField
            Get
                ' Getters return the stored field with no defaulting. Reading an unset criterion
                ' yields Nothing, so a caller must check before using its members.
                Return Me.applyToSubtotalField
            End Get
            Set
                ' Setters store the value with no validation. Assigning Nothing is how a criterion
                ' is cleared, so the serializer drops its element.
                Me.applyToSubtotalField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalId() As SearchMultiSelectField
            Get
                ' No XmlElement attribute renames any property here, so each element name equals
                ' its property name. Renaming a property changes the XML the service receives.
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property frequency() As SearchEnumMultiSelectField
            Get
                ' Example: with only name and isInactive assigned, the serialized basic element
                ' carries those two children and the remaining fifteen criteria are omitted.
                Return Me.frequencyField
            End Get
            Set
                Me.frequencyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property inArrears() As SearchBooleanField
            Get
                ' The serializer generally writes elements in the order the properties are
                ' declared. Moving properties within a class can therefore reorder the elements in
                ' the request.
                Return Me.inArrearsField
            End Get
            Set
                Me.inArrearsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property initialAmount() As SearchDoubleField
            Get
                Return Me.initialAmountField
            End Get
            Set
                Me.initialAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property initialTerms() As SearchMultiSelectField
            Get
                Return Me.initialTermsField
            End Get
            Set
                Me.initialTermsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isInactive() As SearchBooleanField
            Get
                ' DebuggerStepThrough on the class makes the debugger step over these accessors
                ' rather than into them.
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isPublic() As SearchBooleanField
            Get
                ' The Serializable attribute lets the runtime's formatter-based serialization
                ' handle instances. This is separate from the XML serialization, which is driven
                ' by the XmlType and XmlAttribute attributes.
                Return Me.isPublicField
            End Get
            Set
                Me.isPublicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recurrenceCount() As SearchLongField
            Get
                Return Me.recurrenceCountField
            End Get
            Set
                Me.recurrenceCountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recurrencePattern() As SearchEnumMultiSelectField
            Get
                Return Me.recurrencePatternField
            End Get
            Set
                Me.recurrencePatternField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recurrenceTerms() As SearchMultiSelectField
            Get
                Return Me.recurrenceTermsField
            End Get
            Set
                Me.recurrenceTermsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property repeatEvery() As SearchLongField
            Get
                Return Me.repeatEveryField
            End Get
            Set
                Me.repeatEveryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property type() As SearchEnumMultiSelectField
            Get
                Return Me.typeField
            End Get
            Set
                ' Assigning a new value replaces the previous criterion object in the field
                ' outright; nothing here merges the old and new criteria.
                Me.typeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ItemRevisionSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Derives from SearchRecord, as does the criteria class it holds, so either can be passed
        ''' where a SearchRecord is expected. It gathers the filter, the columns row and two
        ''' saved-search identifiers under one request element.
        ''' </summary>
        Private criteriaField As ItemRevisionSearch
        
        ''' <summary>
        ''' columns is serialized as a child element next to criteria. The two are independent, so
        ''' either may be set without the other.
        ''' </summary>
        Private columnsField As ItemRevisionSearchRow
        
        ''' <summary>
        ''' savedSearchId and savedSearchScriptId carry XmlAttribute, so they are written as
        ''' attributes on the enclosing element, not as child elements. A Nothing string produces no
        ''' attribute at all.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Nothing here checks that only one identifier is set. If a caller assigns both strings,
        ''' both attributes appear in the output.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As ItemRevisionSearch
            Get
                ' Returns the criteria object as stored. Nothing means no criteria child element
                ' is written for this request.
                Return Me.criteriaField
            End Get
            Set
                ' Example: assigning criteria but leaving columns and both identifiers as Nothing
                ' yields one child element and no attributes on the serialized element.
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As ItemRevisionSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                ' The string is kept exactly as given, with no trimming or format check before it
                ' becomes an attribute value.
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ItemRevisionSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' basic holds criteria on this record itself, typed by ItemRevisionSearchBasic below. Its
        ''' XmlType namespace differs from this class's, and the serializer qualifies each class's
        ''' member elements with that class's own namespace.
        ''' </summary>
        Private basicField As ItemRevisionSearchBasic
        
        ''' <summary>
        ''' itemJoin reuses ItemSearchBasic and userJoin reuses EmployeeSearchBasic. Join filters
        ''' are therefore built from the same criterion classes those records use for their own
        ''' basic search.
        ''' </summary>
        Private itemJoinField As ItemSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As ItemRevisionSearchBasic
            Get
                ' basic is Nothing until set. To add criteria, a caller must create and assign an
                ' ItemRevisionSearchBasic before setting any of its fields.
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property itemJoin() As ItemSearchBasic
            Get
                ' itemJoin is independent of basic. If only itemJoin is set, the criteria
                ' element's only child is that join.
                Return Me.itemJoinField
            End Get
            Set
                Me.itemJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class ItemRevisionSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' effectiveDate and obsoleteDate are the only SearchDateField criteria in these classes.
        ''' Setting both sends two separate date criteria in one request.
        ''' </summary>
        Private effectiveDateField As SearchDateField
        
        ''' <summary>
        ''' The five identifier and name criteria here (externalId, externalIdString, internalId,
        ''' internalIdNumber and name) appear with the same types in every ...SearchBasic class in
        ''' this file.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' item is a single multi-select criterion inside the basic filter. It differs from
        ''' itemJoin on ItemRevisionSearch, which carries a whole ItemSearchBasic of its own.
        ''' </summary>
        Private itemField As SearchMultiSelectField
        
        ''' <summary>
        ''' Unlike the other basic classes here, this one has no isInactive criterion. A caller
        ''' cannot express that filter through this class.
        ''' </summary>
        Private nameField As SearchStringField
        
        Private obsoleteDateField As SearchDateField
        
        '''<remarks/>
        Public Property effectiveDate() As SearchDateField
            Get
                Return Me.effectiveDateField
            End Get
            Set
                Me.effectiveDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalId() As SearchMultiSelectField
            Get
                ' Setting externalId does not touch externalIdString; each property reads and
                ' writes only its own backing field.
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property item() As SearchMultiSelectField
            Get
                ' Returns the item criterion unchanged. Clearing it means assigning Nothing, which
                ' removes the item element from the basic filter.
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property obsoleteDate() As SearchDateField
            Get
                Return Me.obsoleteDateField
            End Get
            Set
                Me.obsoleteDateField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CurrencyRateSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Has the same four members as ItemRevisionSearchAdvanced, here bound to
        ''' CurrencyRateSearch and its row class. Null handling and attribute output follow the same
        ''' rules.
        ''' </summary>
        Private criteriaField As CurrencyRateSearch
        
        Private columnsField As CurrencyRateSearchRow
        
        ''' <summary>
        ''' As in the other Advanced classes, this string becomes an attribute, not an element,
        ''' because of the XmlAttribute on its property.
        ''' </summary>
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As CurrencyRateSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As CurrencyRateSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CurrencyRateSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' CurrencyRateSearch holds only its basic criteria and a userJoin, with no further join
        ''' property. A request built from it can carry at most those two children.
        ''' </summary>
        Private basicField As CurrencyRateSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As CurrencyRateSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                ' userJoin reuses EmployeeSearchBasic, the same class every ...Search type in this
                ' file uses for its userJoin.
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerMessageSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Same shape as the other Advanced classes: criteria typed CustomerMessageSearch, a row
        ''' for columns, and two identifiers written as attributes.
        ''' </summary>
        Private criteriaField As CustomerMessageSearch
        
        Private columnsField As CustomerMessageSearchRow
        
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As CustomerMessageSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As CustomerMessageSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerMessageSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Like CurrencyRateSearch, this pairs basic with userJoin and nothing else.
        ''' </summary>
        Private basicField As CustomerMessageSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As CustomerMessageSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CustomerMessageSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' description and name are both SearchStringField but are stored separately. A text
        ''' criterion on one never applies to the other element.
        ''' </summary>
        Private descriptionField As SearchStringField
        
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        Private isInactiveField As SearchBooleanField
        
        Private nameField As SearchStringField
        
        ''' <summary>
        ''' preferred and isInactive are the boolean criteria here. Each is left out of the request
        ''' while Nothing.
        ''' </summary>
        Private preferredField As SearchBooleanField
        
        '''<remarks/>
        Public Property description() As SearchStringField
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalId() As SearchMultiSelectField
            Get
                ' Returns the multi-select criterion or Nothing. No getter in these classes
                ' creates a default object on first read.
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property preferred() As SearchBooleanField
            Get
                Return Me.preferredField
            End Get
            Set
                ' Replacing preferred discards the earlier criterion object held by this field.
                Me.preferredField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class OtherNameCategorySearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' The same four-member Advanced shape again, bound to OtherNameCategorySearch. Its
        ''' saved-search strings are attributes, its criteria and columns are elements.
        ''' </summary>
        Private criteriaField As OtherNameCategorySearch
        
        Private columnsField As OtherNameCategorySearchRow
        
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As OtherNameCategorySearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As OtherNameCategorySearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class OtherNameCategorySearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' basic and userJoin are the only members, so an OtherNameCategorySearch can contribute at
        ''' most two child elements.
        ''' </summary>
        Private basicField As OtherNameCategorySearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As OtherNameCategorySearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class OtherNameCategorySearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Six criteria: the five identifier and name criteria shared by every basic class here,
        ''' plus isInactive. This makes it the smallest ...SearchBasic in the file.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' isInactive is the only criterion in this class that is not an identifier or a name.
        ''' </summary>
        Private isInactiveField As SearchBooleanField
        
        Private nameField As SearchStringField
        
        '''<remarks/>
        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isInactive() As SearchBooleanField
            Get
                ' Returns the boolean criterion as stored, or Nothing if none was assigned.
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class NexusSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Wraps NexusSearch as criteria alongside a NexusSearchRow for columns. The saved-search
        ''' identifiers follow the same attribute rule as the other Advanced classes.
        ''' </summary>
        Private criteriaField As NexusSearch
        
        Private columnsField As NexusSearchRow
        
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As NexusSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As NexusSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class NexusSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' NexusSearch holds basic plus userJoin only. Any other filtering must go through the
        ''' basic criteria object.
        ''' </summary>
        Private basicField As NexusSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As NexusSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class RevRecTemplateSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Advanced wrapper for RevRecTemplateSearch. Both criteria and columns may be Nothing, in
        ''' which case only any set identifier attributes are written.
        ''' </summary>
        Private criteriaField As RevRecTemplateSearch
        
        Private columnsField As RevRecTemplateSearchRow
        
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As RevRecTemplateSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As RevRecTemplateSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class RevRecTemplateSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Like the other two-member Search classes, this holds basic and userJoin. The basic class
        ''' below carries most of the criteria.
        ''' </summary>
        Private basicField As RevRecTemplateSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As RevRecTemplateSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class RevRecTemplateSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' RevRecTemplateSearchBasic has sixteen criteria, second only to
        ''' BillingScheduleSearchBasic's seventeen. amorMethod, amorTermSrc and amorType are its
        ''' enumeration multi-selects.
        ''' </summary>
        Private amorMethodField As SearchEnumMultiSelectField
        
        ''' <summary>
        ''' amorPeriod, amorStartOffset and periodOffset all use SearchLongField. They are separate
        ''' elements, so a criterion on one does not constrain the others.
        ''' </summary>
        Private amorPeriodField As SearchLongField
        
        Private amorStartOffsetField As SearchLongField
        
        Private amorTermSrcField As SearchEnumMultiSelectField
        
        Private amorTypeField As SearchEnumMultiSelectField
        
        ''' <summary>
        ''' contraAccount, deferralAccount and targetAccount are three separate multi-select
        ''' criteria. A value placed in one is sent only under that element.
        ''' </summary>
        Private contraAccountField As SearchMultiSelectField
        
        Private deferralAccountField As SearchMultiSelectField
        
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        Private isInactiveField As SearchBooleanField
        
        Private nameField As SearchStringField
        
        Private periodOffsetField As SearchLongField
        
        Private targetAccountField As SearchMultiSelectField
        
        ''' <summary>
        ''' useForeignAmounts and isInactive are the boolean criteria in this class. Each is omitted
        ''' from the request when Nothing.
        ''' </summary>
        Private useForeignAmountsField As SearchBooleanField
        
        '''<remarks/>
        Public Property amorMethod() As SearchEnumMultiSelectField
            Get
                ' Returns the amorMethod criterion as stored. Setting it does not affect amorType
                ' or amorTermSrc despite their shared field type.
                Return Me.amorMethodField
            End Get
            Set
                Me.amorMethodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property amorPeriod() As SearchLongField
            Get
                Return Me.amorPeriodField
            End Get
            Set
                Me.amorPeriodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property amorStartOffset() As SearchLongField
            Get
                Return Me.amorStartOffsetField
            End Get
            Set
                Me.amorStartOffsetField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property amorTermSrc() As SearchEnumMultiSelectField
            Get
                Return Me.amorTermSrcField
            End Get
            Set
                Me.amorTermSrcField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property amorType() As SearchEnumMultiSelectField
            Get
                Return Me.amorTypeField
            End Get
            Set
                Me.amorTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property contraAccount() As SearchMultiSelectField
            Get
                Return Me.contraAccountField
            End Get
            Set
                Me.contraAccountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property deferralAccount() As SearchMultiSelectField
            Get
                Return Me.deferralAccountField
            End Get
            Set
                Me.deferralAccountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property periodOffset() As SearchLongField
            Get
                ' periodOffset is read back exactly as assigned. No relation to amorStartOffset is
                ' kept or checked here.
                Return Me.periodOffsetField
            End Get
            Set
                Me.periodOffsetField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property targetAccount() As SearchMultiSelectField
            Get
                Return Me.targetAccountField
            End Get
            Set
                Me.targetAccountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property useForeignAmounts() As SearchBooleanField
            Get
                Return Me.useForeignAmountsField
            End Get
            Set
                Me.useForeignAmountsField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class RevRecScheduleSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Advanced wrapper for RevRecScheduleSearch, the criteria class with the most joins in
        ''' this file. The identifier attributes work as in every other Advanced class.
        ''' </summary>
        Private criteriaField As RevRecScheduleSearch
        
        Private columnsField As RevRecScheduleSearchRow
        
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As RevRecScheduleSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As RevRecScheduleSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class RevRecScheduleSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Holds basic plus five joins, the most of any ...Search class here. Each join is optional
        ''' and is serialized only when set.
        ''' </summary>
        Private basicField As RevRecScheduleSearchBasic
        
        ''' <summary>
        ''' appliedToTransactionJoin and transactionJoin share TransactionSearchBasic. Only the
        ''' property name, and so the element name, tells them apart; swapping them moves a
        ''' criterion to the other join.
        ''' </summary>
        Private appliedToTransactionJoinField As TransactionSearchBasic
        
        ''' <summary>
        ''' customerJoin uses CustomerSearchBasic, the only place these classes reference that type.
        ''' </summary>
        Private customerJoinField As CustomerSearchBasic
        
        ''' <summary>
        ''' itemJoin uses ItemSearchBasic, the same class as ItemRevisionSearch's itemJoin, so one
        ''' filter-building routine can serve both.
        ''' </summary>
        Private itemJoinField As ItemSearchBasic
        
        Private transactionJoinField As TransactionSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As RevRecScheduleSearchBasic
            Get
                ' Example: with only basic and customerJoin set, the criteria element has two
                ' children and the other four joins are omitted.
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property appliedToTransactionJoin() As TransactionSearchBasic
            Get
                Return Me.appliedToTransactionJoinField
            End Get
            Set
                ' Assigning the applied-to join leaves transactionJoin unchanged. The two fields
                ' are never synchronized.
                Me.appliedToTransactionJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property customerJoin() As CustomerSearchBasic
            Get
                Return Me.customerJoinField
            End Get
            Set
                Me.customerJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property itemJoin() As ItemSearchBasic
            Get
                Return Me.itemJoinField
            End Get
            Set
                Me.itemJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property transactionJoin() As TransactionSearchBasic
            Get
                Return Me.transactionJoinField
            End Get
            Set
                Me.transactionJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                ' Assigning a new EmployeeSearchBasic replaces the previous join criteria
                ' entirely; nothing here merges the old and new values.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
End Namespace
