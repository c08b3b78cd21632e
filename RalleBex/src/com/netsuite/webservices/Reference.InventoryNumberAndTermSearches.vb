' Defines serializable data classes that describe searches over inventory numbers, pricing groups,
' units types, win/loss reasons, vendor categories and terms, in the shape the XML serializer
' writes into web-service messages. Each record kind uses the same three levels. An Advanced class
' pairs a criteria object with a result-row object and two saved-search attributes. The criteria
' class holds one Basic object plus join objects, and the Basic class holds one typed search field
' per filterable value. Every property only stores and returns its backing field, so the XML shape
' comes entirely from the serialization attributes. Callers build the tree from the top down and
' set only what they want sent.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class InventoryNumberSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Filter side of the advanced search. It is a separate object rather than inline fields,
        ''' so the same InventoryNumberSearch type can also be used on its own, since it too
        ''' inherits SearchRecord. Left as Nothing, the serializer writes no criteria element.
        ''' </summary>
        Private criteriaField As InventoryNumberSearch
        
        ''' <summary>
        ''' Result-row description paired with the criteria. It is independent of criteriaField, so
        ''' either one may be set without the other, and neither setter checks that the two agree.
        ''' </summary>
        Private columnsField As InventoryNumberSearchRow
        
        ''' <summary>
        ''' Serialized as an XML attribute of the enclosing element, not as a child element, because
        ''' of the XmlAttribute marker on its property. A Nothing value leaves the attribute out
        ''' entirely.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' A second saved-search identifier, also written as an attribute. The class sets no rule
        ''' between it and savedSearchIdField, so both can be set at once and both will be
        ''' serialized.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As InventoryNumberSearch
            Get
                ' Returns the stored reference with no lazy creation. Reading criteria on a fresh
                ' instance yields Nothing, so a caller must construct an InventoryNumberSearch and
                ' assign it before filling in its members.
                Return Me.criteriaField
            End Get
            Set
                ' Stores whatever is passed, including Nothing, with no validation. Assigning
                ' Nothing is how an existing criteria object is dropped from the outgoing message.
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As InventoryNumberSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                ' Like criteria, this stores the reference as given. Later edits to the assigned
                ' row object are seen on the next read and at serialization time.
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
                ' Accepts any string without trimming or format checks. Whatever is stored is what
                ' the serializer emits as the savedSearchId attribute.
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
    Partial Public Class InventoryNumberSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Plain filters on the inventory-number record itself. Its type is declared below under
        ''' the common platform XML namespace, while this class sits in the accounting lists
        ''' namespace. Each type is therefore qualified by its own namespace when serialized.
        ''' </summary>
        Private basicField As InventoryNumberSearchBasic
        
        ''' <summary>
        ''' Join criteria on the related item, expressed with ItemSearchBasic. This lets a search
        ''' filter inventory numbers by properties of their items in the same request.
        ''' </summary>
        Private itemJoinField As ItemSearchBasic
        
        ''' <summary>
        ''' Join criteria on a related employee, typed EmployeeSearchBasic. Every criteria class in
        ''' this file has this same userJoin slot.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        ''' <summary>
        ''' Array of custom joins. Because its property carries XmlElement rather than XmlArray,
        ''' entries are written as sibling customSearchJoin elements directly inside the criteria
        ''' element, with no wrapper. A two-entry array gives two consecutive customSearchJoin
        ''' elements. Nothing or a zero-length array gives none.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin
        
        '''<remarks/>
        Public Property basic() As InventoryNumberSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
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
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchJoin()
            Get
                ' Returns the array object itself, not a copy. Replacing an entry through the
                ' returned array changes what will be serialized without calling the setter.
                Return Me.customSearchJoinField
            End Get
            Set
                ' Replaces the whole array reference. There is no append operation, so adding a
                ' join means building a longer array and assigning it here.
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class InventoryNumberSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Date-based filter on the inventory number. Like every filter field in this class, it
        ''' stays Nothing until assigned, and a Nothing field contributes no element to the request.
        ''' </summary>
        Private expirationDateField As SearchDateField
        
        ''' <summary>
        ''' Multi-select form of the external id filter. externalIdStringField below is a separate
        ''' text form. Both can be set together, and each is serialized as its own element.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        ''' <summary>
        ''' Text-match form of the external id filter. It is independent of externalIdField, and no
        ''' property here keeps the two consistent.
        ''' </summary>
        Private externalIdStringField As SearchStringField
        
        ''' <summary>
        ''' Multi-select internal id filter, paired with the numeric internalIdNumberField below in
        ''' the same way the two external id fields are paired.
        ''' </summary>
        Private internalIdField As SearchMultiSelectField
        
        ''' <summary>
        ''' Numeric form of the internal id filter, typed SearchLongField so the id can be compared
        ''' as a number rather than picked from a list.
        ''' </summary>
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' Text filter on the inventory number value itself.
        ''' </summary>
        Private inventoryNumberField As SearchStringField
        
        ''' <summary>
        ''' Boolean filter. It is the only true/false criterion in this class.
        ''' </summary>
        Private isOnHandField As SearchBooleanField
        
        ''' <summary>
        ''' Multi-select filter on the owning item. It sits beside itemJoinField in
        ''' InventoryNumberSearch: this one filters by which item, while the join filters by the
        ''' item's own fields.
        ''' </summary>
        Private itemField As SearchMultiSelectField
        
        ''' <summary>
        ''' Multi-select filter on location. Like item, it takes a SearchMultiSelectField and not a
        ''' single value.
        ''' </summary>
        Private locationField As SearchMultiSelectField
        
        Private memoField As SearchStringField
        
        ''' <summary>
        ''' First of four quantity filters, all typed SearchDoubleField. Each is set separately, so
        ''' filtering on available and on-hand quantity together needs two assigned objects.
        ''' </summary>
        Private quantityAvailableField As SearchDoubleField
        
        Private quantityInTransitField As SearchDoubleField
        
        Private quantityOnHandField As SearchDoubleField
        
        ''' <summary>
        ''' The last quantity filter. None of the four quantity fields is derived from another; each
        ''' is sent only as assigned.
        ''' </summary>
        Private quantityOnOrderField As SearchDoubleField
        
        ''' <summary>
        ''' Custom-field filters. The XmlArrayItem marker wraps them in one customFieldList element
        ''' whose children are named customField in the core platform namespace. IsNullable false
        ''' makes the serializer skip Nothing entries instead of writing nil elements. For example,
        ''' three entries with one Nothing yield a wrapper holding two customField children.
        ''' </summary>
        Private customFieldListField() As SearchCustomField
        
        '''<remarks/>
        Public Property expirationDate() As SearchDateField
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = value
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
        Public Property inventoryNumber() As SearchStringField
            Get
                Return Me.inventoryNumberField
            End Get
            Set
                Me.inventoryNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isOnHand() As SearchBooleanField
            Get
                Return Me.isOnHandField
            End Get
            Set
                Me.isOnHandField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property item() As SearchMultiSelectField
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property location() As SearchMultiSelectField
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property memo() As SearchStringField
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quantityAvailable() As SearchDoubleField
            Get
                Return Me.quantityAvailableField
            End Get
            Set
                Me.quantityAvailableField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quantityInTransit() As SearchDoubleField
            Get
                Return Me.quantityInTransitField
            End Get
            Set
                Me.quantityInTransitField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quantityOnHand() As SearchDoubleField
            Get
                Return Me.quantityOnHandField
            End Get
            Set
                Me.quantityOnHandField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quantityOnOrder() As SearchDoubleField
            Get
                Return Me.quantityOnOrderField
            End Get
            Set
                Me.quantityOnOrderField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchCustomField()
            Get
                ' Hands back the live array, so edits to its slots affect the next serialization.
                ' A Nothing array omits the customFieldList wrapper altogether.
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PricingGroupSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Same criteria, columns and saved-search layout as InventoryNumberSearchAdvanced, but
        ''' typed to the pricing-group classes. A PricingGroupSearch cannot be assigned here in
        ''' place of another record's criteria type.
        ''' </summary>
        Private criteriaField As PricingGroupSearch
        
        Private columnsField As PricingGroupSearchRow
        
        ''' <summary>
        ''' Written as an attribute because of the XmlAttribute marker on its property, exactly as
        ''' in the other Advanced classes.
        ''' </summary>
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As PricingGroupSearch
            Get
                ' Returns Nothing until a PricingGroupSearch is assigned. Nothing here creates one
                ' on demand.
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As PricingGroupSearchRow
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
    Partial Public Class PricingGroupSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Pricing-group criteria hold only basic and userJoin. Unlike InventoryNumberSearch, there
        ''' is no item join and no custom-join array, so those filters cannot be expressed for this
        ''' record here.
        ''' </summary>
        Private basicField As PricingGroupSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As PricingGroupSearchBasic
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
    Partial Public Class PricingGroupSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Six filters in all: two id pairs plus inactive and name flags. The layout matches
        ''' WinLossReasonSearchBasic field for field. The two remain distinct types, so neither can
        ''' fill the other's basic property.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        ''' <summary>
        ''' SearchLongField form of the internal id. It is a separate element from the multi-select
        ''' internalIdField above it.
        ''' </summary>
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' Boolean filter on the inactive state, typed SearchBooleanField.
        ''' </summary>
        Private isInactiveField As SearchBooleanField
        
        ''' <summary>
        ''' Text filter on the record name.
        ''' </summary>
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
    Partial Public Class UnitsTypeSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Units-type advanced search with the same four members as the other Advanced classes.
        ''' columnsField is typed UnitsTypeSearchRow, which ties result rows to this record kind.
        ''' </summary>
        Private criteriaField As UnitsTypeSearch
        
        Private columnsField As UnitsTypeSearchRow
        
        ''' <summary>
        ''' Attribute-serialized saved-search id. Nothing omits it from the element.
        ''' </summary>
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As UnitsTypeSearch
            Get
                ' Plain reference return, with no copying or defaulting.
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As UnitsTypeSearchRow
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
    Partial Public Class UnitsTypeSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Units-type criteria carry basic and userJoin only, matching the pricing-group layout
        ''' rather than the inventory-number one.
        ''' </summary>
        Private basicField As UnitsTypeSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As UnitsTypeSearchBasic
            Get
                ' Returns the stored UnitsTypeSearchBasic reference, or Nothing if none was
                ' assigned.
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
    Partial Public Class WinLossReasonSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Win/loss reason advanced search. It has the same member set as the other Advanced
        ''' classes, and every setter stores without checks.
        ''' </summary>
        Private criteriaField As WinLossReasonSearch
        
        Private columnsField As WinLossReasonSearchRow
        
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Script-id form of the saved-search reference. It is also an attribute and is independent
        ''' of savedSearchIdField.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As WinLossReasonSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As WinLossReasonSearchRow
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
    Partial Public Class WinLossReasonSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Win/loss reason criteria: one basic filter object plus the employee join that appears in
        ''' every criteria class here.
        ''' </summary>
        Private basicField As WinLossReasonSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As WinLossReasonSearchBasic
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
    Partial Public Class WinLossReasonSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Win/loss reason filters, declared under the common platform namespace like the other
        ''' Basic classes while their criteria class uses the lists namespace.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' Boolean inactive-state filter. It is sent only when assigned.
        ''' </summary>
        Private isInactiveField As SearchBooleanField
        
        ''' <summary>
        ''' Name text filter. It is the last of the six filters in this class.
        ''' </summary>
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
    Partial Public Class VendorCategorySearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Vendor-category advanced search following the shared Advanced layout.
        ''' </summary>
        Private criteriaField As VendorCategorySearch
        
        Private columnsField As VendorCategorySearchRow
        
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As VendorCategorySearch
            Get
                ' Returns Nothing until a VendorCategorySearch has been stored.
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As VendorCategorySearchRow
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
    Partial Public Class VendorCategorySearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Vendor-category criteria hold the basic filters and the employee join, with no
        ''' custom-join array.
        ''' </summary>
        Private basicField As VendorCategorySearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As VendorCategorySearchBasic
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
    Partial Public Class VendorCategorySearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Vendor-category filters. These are the pricing-group set plus one extra boolean,
        ''' isTaxAgencyField, for seven fields in all.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        Private isInactiveField As SearchBooleanField
        
        ''' <summary>
        ''' The one filter this Basic class adds beyond the shared id, inactive and name set. It is
        ''' typed SearchBooleanField like isInactiveField.
        ''' </summary>
        Private isTaxAgencyField As SearchBooleanField
        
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
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isTaxAgency() As SearchBooleanField
            Get
                Return Me.isTaxAgencyField
            End Get
            Set
                ' Stores the flag filter as given. Leaving it Nothing keeps it out of the
                ' serialized element.
                Me.isTaxAgencyField = value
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
    Partial Public Class TermSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Term advanced search with the same criteria, columns and two saved-search attributes as
        ''' the other Advanced classes.
        ''' </summary>
        Private criteriaField As TermSearch
        
        Private columnsField As TermSearchRow
        
        ''' <summary>
        ''' Written as an XML attribute on the enclosing element, not as a child.
        ''' </summary>
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As TermSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As TermSearchRow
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
    Partial Public Class TermSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Term criteria: basic filters plus the employee join, the same two-member layout used by
        ''' the pricing-group, units-type, win/loss and vendor-category criteria.
        ''' </summary>
        Private basicField As TermSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As TermSearchBasic
            Get
                ' Returns the stored TermSearchBasic reference unchanged. A fresh instance yields
                ' Nothing here.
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
                ' Accepts Nothing, which removes the employee join from the outgoing criteria.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
End Namespace
