' Describes the XML search requests for seven record kinds: sales roles, price levels, payment
' methods, partner categories, note types, expense categories and customer categories. Every kind
' uses the same three nested classes. An Advanced class holds a criteria object, a columns row and
' two saved-search attributes. The criteria class holds a Basic filter object and a userJoin of
' type EmployeeSearchBasic. The Basic class holds one typed search field for each filterable
' property. Callers build this graph from the top down and must create every level themselves,
' because no property creates an object when it is read. No member runs logic or validation. When
' the graph is serialized with System.Xml.Serialization, only members that are not Nothing are
' written.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SalesRoleSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Holds the filter part of an advanced sales role search. If this is left as Nothing, no
        ''' criteria element is written, so the request carries no filter from this object and only
        ''' the columns or saved-search attributes are sent.
        ''' </summary>
        Private criteriaField As SalesRoleSearch
        
        ''' <summary>
        ''' Holds the result columns, typed to SalesRoleSearchRow. Criteria and columns are stored
        ''' separately and nothing copies one into the other, so each must be assigned on its own if
        ''' both are wanted.
        ''' </summary>
        Private columnsField As SalesRoleSearchRow
        
        ''' <summary>
        ''' Its property carries XmlAttribute, so this string is written as an attribute of the
        ''' advanced search element, not as a child element. For example, a value of "42" is written
        ''' as savedSearchId="42", and Nothing leaves the attribute out.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Serialized in the same way as savedSearchIdField. Nothing in this class checks whether
        ''' both saved-search attributes are set together or whether they agree, so both can be sent
        ''' side by side.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As SalesRoleSearch
            Get
                ' Returns the stored reference and does not create one, so on a new instance this
                ' is Nothing. Create a SalesRoleSearch, fill it and assign it here before
                ' serializing, or the request is sent with no criteria and no error is raised.
                Return Me.criteriaField
            End Get
            Set
                ' Stores the given reference as it is. SalesRoleSearch is a class, so changes made
                ' to that object after this assignment still appear when this advanced search is
                ' serialized.
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As SalesRoleSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                ' Assigning Nothing removes the columns from the next serialization. There is no
                ' change tracking, so the value assigned last before serializing is the one that
                ' is sent.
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SalesRoleSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Filters on the sales role records themselves. This field and userJoinField are optional
        ''' siblings. Each is written as its own child element only when set, and setting one never
        ''' creates the other.
        ''' </summary>
        Private basicField As SalesRoleSearchBasic
        
        ''' <summary>
        ''' Typed EmployeeSearchBasic, which is the same type every criteria class in this file uses
        ''' for userJoin. An employee filter object built for one record kind therefore also fits
        ''' the others.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As SalesRoleSearchBasic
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
                ' A plain getter that creates no join object. Code that reads userJoin and then
                ' sets properties on the result must first assign an EmployeeSearchBasic, or it
                ' will dereference Nothing.
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SalesRoleSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' The advanced and criteria classes use the accounting lists namespace, but each Basic
        ''' class uses the common platform namespace in its XmlType. Keep that namespace when adding
        ''' members, or the qualified type name changes. Every field here is an optional filter that
        ''' is written only when it is not Nothing.
        ''' </summary>
        Private descriptionField As SearchStringField
        
        ''' <summary>
        ''' externalIdField and externalIdStringField are separate properties of different search
        ''' field types. Assigning one leaves the other unchanged, so both conditions are sent if
        ''' both are set.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        ''' <summary>
        ''' internalIdField takes a multi-select field and internalIdNumberField takes a long-valued
        ''' one. They are stored separately, so a request may carry either, both or neither.
        ''' </summary>
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' If this is left as Nothing, the request has no inactivity condition at all. That XML
        ''' differs from sending a SearchBooleanField object, whatever value the object holds.
        ''' </summary>
        Private isInactiveField As SearchBooleanField
        
        ''' <summary>
        ''' Setting only name and isInactive produces a basic element with exactly those two
        ''' children. Nothing is written for the other five fields, because each unset field is
        ''' Nothing.
        ''' </summary>
        Private nameField As SearchStringField
        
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PriceLevelSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Holds the criteria for an advanced price level search. It has the same four-part shape
        ''' as the other advanced classes here and differs only in its criteria and column types.
        ''' Code that fills one advanced search can be adapted by swapping those two types.
        ''' </summary>
        Private criteriaField As PriceLevelSearch
        
        ''' <summary>
        ''' Holds the columns, typed to PriceLevelSearchRow. It may be set without criteria; then
        ''' only the columns and any saved-search attributes are written.
        ''' </summary>
        Private columnsField As PriceLevelSearchRow
        
        ''' <summary>
        ''' Written as an attribute of the advanced search element, so it sits in the same element
        ''' as the criteria and columns children. Nothing writes no attribute.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Also an XML attribute, like savedSearchIdField. The two strings are independent, and
        ''' neither is trimmed, parsed or checked here.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As PriceLevelSearch
            Get
                ' Returns the live PriceLevelSearch, so setting basic on the returned object
                ' changes this advanced search directly, without assigning criteria again.
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As PriceLevelSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                ' A column row assigned here can also be assigned to another advanced search. Both
                ' requests then refer to the same object, and changing it affects both.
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PriceLevelSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' PriceLevelSearch inherits SearchRecord, as PriceLevelSearchAdvanced does, so either
        ''' object can be passed where a SearchRecord is expected. This simpler form carries only
        ''' filters, with no columns and no saved-search attributes.
        ''' </summary>
        Private basicField As PriceLevelSearchBasic
        
        ''' <summary>
        ''' An optional employee filter, written as a userJoin element beside basic. Nothing omits
        ''' it.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As PriceLevelSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                ' Assigning a different PriceLevelSearchBasic replaces the previous one
                ' completely. The two objects' fields are not merged.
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class PriceLevelSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' The only SearchDoubleField in this file, so this is the one filter here whose value
        ''' object is typed for double values. Like every field in this class, it is optional and
        ''' omitted when Nothing.
        ''' </summary>
        Private discountPctField As SearchDoubleField
        
        ''' <summary>
        ''' Typed SearchMultiSelectField, as in every other Basic class here, so an externalId
        ''' filter built for one record kind has the right type for another.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' isInactiveField and isOnlineField are separate boolean filters. A request can set one,
        ''' both or neither, and nothing here relates their values.
        ''' </summary>
        Private isInactiveField As SearchBooleanField
        
        Private isOnlineField As SearchBooleanField
        
        ''' <summary>
        ''' A price level filter may carry any subset of its eight fields. For example, setting only
        ''' discountPct and name produces a basic element with exactly those two children.
        ''' </summary>
        Private nameField As SearchStringField
        
        '''<remarks/>
        Public Property discountPct() As SearchDoubleField
            Get
                Return Me.discountPctField
            End Get
            Set
                Me.discountPctField = value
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
        Public Property isOnline() As SearchBooleanField
            Get
                Return Me.isOnlineField
            End Get
            Set
                Me.isOnlineField = value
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PaymentMethodSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Holds the criteria for an advanced payment method search. If this is Nothing and
        ''' savedSearchId is set, the request carries only the saved-search reference and any
        ''' columns.
        ''' </summary>
        Private criteriaField As PaymentMethodSearch
        
        ''' <summary>
        ''' Holds the columns, typed to PaymentMethodSearchRow. It is written as a columns child
        ''' element only when it is not Nothing.
        ''' </summary>
        Private columnsField As PaymentMethodSearchRow
        
        ''' <summary>
        ''' XmlAttribute on its property places this value in the start tag of the advanced search
        ''' element instead of in a child element.
        ''' </summary>
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As PaymentMethodSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As PaymentMethodSearchRow
            Get
                ' Returns the row itself, not a copy, so edits made through the returned object
                ' apply to this request.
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PaymentMethodSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Filters on payment method fields through PaymentMethodSearchBasic. userJoinField beside
        ''' it takes employee filters, and each of the two is written as a separate child element.
        ''' </summary>
        Private basicField As PaymentMethodSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As PaymentMethodSearchBasic
            Get
                ' This is Nothing on a new instance, so assign a PaymentMethodSearchBasic before
                ' setting filter fields through this property.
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class PaymentMethodSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' An account filter typed SearchMultiSelectField. Only this class and
        ''' ExpenseCategorySearchBasic have it, and, like every field here, it is optional.
        ''' </summary>
        Private accountField As SearchMultiSelectField
        
        ''' <summary>
        ''' creditCardField and isDebitCardField are independent boolean filters. Nothing here
        ''' prevents setting both, and each one is sent as its own element when set.
        ''' </summary>
        Private creditCardField As SearchBooleanField
        
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        ''' <summary>
        ''' internalIdField and internalIdNumberField are stored separately, so assigning one leaves
        ''' the other as it was.
        ''' </summary>
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        Private isDebitCardField As SearchBooleanField
        
        Private isInactiveField As SearchBooleanField
        
        ''' <summary>
        ''' The class has nine optional members in all. A filter that sets only account and
        ''' isInactive produces a basic element with those two children and nothing for the other
        ''' seven.
        ''' </summary>
        Private nameField As SearchStringField
        
        '''<remarks/>
        Public Property account() As SearchMultiSelectField
            Get
                Return Me.accountField
            End Get
            Set
                Me.accountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property creditCard() As SearchBooleanField
            Get
                Return Me.creditCardField
            End Get
            Set
                Me.creditCardField = value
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
        Public Property isDebitCard() As SearchBooleanField
            Get
                Return Me.isDebitCardField
            End Get
            Set
                Me.isDebitCardField = value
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PartnerCategorySearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Holds the criteria for an advanced partner category search. Like the other advanced
        ''' classes, it has no logic, so this class enforces no rule about which parts must be
        ''' present.
        ''' </summary>
        Private criteriaField As PartnerCategorySearch
        
        ''' <summary>
        ''' Holds the columns, typed to PartnerCategorySearchRow, and is written as a child element
        ''' only when set.
        ''' </summary>
        Private columnsField As PartnerCategorySearchRow
        
        ''' <summary>
        ''' A string serialized as an attribute. Setting it to Nothing after an earlier value
        ''' removes the attribute from the next serialization.
        ''' </summary>
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As PartnerCategorySearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As PartnerCategorySearchRow
            Get
                ' Returns the row stored by the setter, or Nothing if no row has been assigned.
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PartnerCategorySearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' A criteria object with two optional children, basic and userJoin. An instance with both
        ''' left as Nothing is serialized with neither child.
        ''' </summary>
        Private basicField As PartnerCategorySearchBasic
        
        ''' <summary>
        ''' The employee join, typed EmployeeSearchBasic, which is the type every criteria class
        ''' here uses.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As PartnerCategorySearchBasic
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class PartnerCategorySearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Seven optional filter fields. This is the only Basic class here with a parent field.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        Private isInactiveField As SearchBooleanField
        
        Private nameField As SearchStringField
        
        ''' <summary>
        ''' Typed SearchMultiSelectField, like externalId and internalId, and independent of the
        ''' other six fields. Setting it adds one more child element to basic.
        ''' </summary>
        Private parentField As SearchMultiSelectField
        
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
        Public Property parent() As SearchMultiSelectField
            Get
                ' Returns Nothing until a parent filter is assigned; reading this property does
                ' not create one.
                Return Me.parentField
            End Get
            Set
                Me.parentField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class NoteTypeSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Holds the criteria for an advanced note type search and is written as a criteria child
        ''' element when set.
        ''' </summary>
        Private criteriaField As NoteTypeSearch
        
        ''' <summary>
        ''' Holds the columns, typed to NoteTypeSearchRow. It does not depend on criteriaField, so
        ''' either one may be sent without the other.
        ''' </summary>
        Private columnsField As NoteTypeSearchRow
        
        ''' <summary>
        ''' Written as an attribute of the advanced search element through XmlAttribute. For
        ''' example, a value of "17" appears as savedSearchId="17".
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' The second saved-search attribute. It is stored and written independently of
        ''' savedSearchIdField.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As NoteTypeSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As NoteTypeSearchRow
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class NoteTypeSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Has the usual basic and userJoin pair. It lacks the customSearchJoin array that only the
        ''' expense category criteria carry.
        ''' </summary>
        Private basicField As NoteTypeSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As NoteTypeSearchBasic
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class NoteTypeSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Declares the same seven fields, with the same types, as SalesRoleSearchBasic, so
        ''' filter-building code for one can be mirrored for the other. Only the class name, and so
        ''' the serialized type name, differs.
        ''' </summary>
        Private descriptionField As SearchStringField
        
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        Private isInactiveField As SearchBooleanField
        
        ''' <summary>
        ''' A name filter typed SearchStringField. Like every member here, it is sent only when it
        ''' is not Nothing, and it never affects the other six fields.
        ''' </summary>
        Private nameField As SearchStringField
        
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ExpenseCategorySearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Holds the criteria for an advanced expense category search. ExpenseCategorySearch is the
        ''' only criteria type in this file with a customSearchJoin array, and that array is written
        ''' inside this criteria element.
        ''' </summary>
        Private criteriaField As ExpenseCategorySearch
        
        ''' <summary>
        ''' Holds the columns, typed to ExpenseCategorySearchRow, and is written as a columns child
        ''' element when set.
        ''' </summary>
        Private columnsField As ExpenseCategorySearchRow
        
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Like savedSearchIdField, this goes into the start tag of the advanced search element as
        ''' an attribute and is left out when Nothing.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As ExpenseCategorySearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As ExpenseCategorySearchRow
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ExpenseCategorySearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Filters on expense category fields. This is the only criteria class here that also
        ''' carries a custom join array next to basic and userJoin.
        ''' </summary>
        Private basicField As ExpenseCategorySearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        ''' <summary>
        ''' XmlElement on its property makes each array item a repeated customSearchJoin element
        ''' placed directly inside the criteria element, with no wrapper. For example, a two-item
        ''' array produces two sibling customSearchJoin elements, and Nothing produces none.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin
        
        '''<remarks/>
        Public Property basic() As ExpenseCategorySearchBasic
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchJoin()
            Get
                ' Returns the stored array reference, not a copy. Replacing an entry of the
                ' returned array changes what is serialized next.
                Return Me.customSearchJoinField
            End Get
            Set
                ' Stores the array reference. .NET arrays have a fixed length, so to add a join
                ' you build a larger array and assign it here.
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class ExpenseCategorySearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' With eleven members, this is the largest Basic class here. It is the only one with
        ''' rateRequired, subsidiary and customFieldList, and it shares account with
        ''' PaymentMethodSearchBasic.
        ''' </summary>
        Private accountField As SearchMultiSelectField
        
        Private descriptionField As SearchStringField
        
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        Private isInactiveField As SearchBooleanField
        
        Private nameField As SearchStringField
        
        ''' <summary>
        ''' A boolean filter found only in this class. Leaving it Nothing sends no condition on it
        ''' at all.
        ''' </summary>
        Private rateRequiredField As SearchBooleanField
        
        ''' <summary>
        ''' Typed SearchMultiSelectField. It is stored and sent independently of account and the
        ''' other multi-select fields.
        ''' </summary>
        Private subsidiaryField As SearchMultiSelectField
        
        ''' <summary>
        ''' XmlArrayItem wraps the array in a customFieldList element and writes each item as a
        ''' customField element in the core namespace, not this class's common namespace. With
        ''' IsNullable false, a Nothing entry in the array is skipped and no nil element is written.
        ''' For example, a three-item array with one Nothing entry produces two customField
        ''' children.
        ''' </summary>
        Private customFieldListField() As SearchCustomField
        
        '''<remarks/>
        Public Property account() As SearchMultiSelectField
            Get
                Return Me.accountField
            End Get
            Set
                Me.accountField = value
            End Set
        End Property
        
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
        Public Property rateRequired() As SearchBooleanField
            Get
                Return Me.rateRequiredField
            End Get
            Set
                Me.rateRequiredField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subsidiary() As SearchMultiSelectField
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchCustomField()
            Get
                ' Returns the same array that was assigned, so changes to its entries appear in
                ' the next serialization.
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerCategorySearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Holds the criteria for an advanced customer category search, with the same layout as the
        ''' other six advanced classes in this file.
        ''' </summary>
        Private criteriaField As CustomerCategorySearch
        
        ''' <summary>
        ''' Holds the columns, typed to CustomerCategorySearchRow. It is optional and independent of
        ''' criteriaField.
        ''' </summary>
        Private columnsField As CustomerCategorySearchRow
        
        ''' <summary>
        ''' A string written as an attribute through XmlAttribute, and left out when Nothing.
        ''' </summary>
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As CustomerCategorySearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As CustomerCategorySearchRow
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerCategorySearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' A criteria object with optional basic and userJoin children. Each child is written only
        ''' when it has been assigned.
        ''' </summary>
        Private basicField As CustomerCategorySearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As CustomerCategorySearchBasic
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CustomerCategorySearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' These six fields are the core set that every Basic class in this file declares with the
        ''' same types. A filter that uses only them needs no change when you move it to another
        ''' record kind, apart from the class itself.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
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
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As SearchStringField
            Get
                ' A name filter typed SearchStringField. It is returned as stored, and it is
                ' Nothing until assigned.
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
End Namespace
