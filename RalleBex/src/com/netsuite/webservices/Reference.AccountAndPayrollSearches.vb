' Defines the XML-serializable request objects for searching classification, department, account,
' budget, paycheck and time-sheet records, with plain accessors and no logic. Where an Advanced
' class is shown, its criteria property holds the matching Search object and its columns property
' holds a row type. Each Search object holds one basic filter set plus zero or more join filter
' sets. The Basic classes at the bottom hold one search-field object per criterion.
' XmlTypeAttribute fixes the XML namespace of each type: the Search and Advanced types use
' record-specific namespaces, and the Basic types share the common platform namespace. Nothing is
' validated or defaulted, so a property left as Nothing is omitted when serialized, and callers
' set only the criteria they want sent.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ClassificationSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Filter set for the classification record itself; if it is left as Nothing, XmlSerializer
        ''' writes no basic element for this search.
        ''' </summary>
        Private basicField As ClassificationSearchBasic
        
        ''' <summary>
        ''' Filter set for a join to employee fields, written under the element name userJoin.
        ''' DepartmentSearch and AccountSearch use the same EmployeeSearchBasic type in the same
        ''' role, and PaycheckSearch and TimeSheetSearch use it as employeeJoin, so a change to that
        ''' type affects all five searches.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        ''' <summary>
        ''' The property's XmlElementAttribute writes each array entry as its own customSearchJoin
        ''' element directly inside the search, with no wrapping list element. An empty array writes
        ''' nothing, as does Nothing, and Nothing entries inside the array are skipped because
        ''' IsNullable defaults to false.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin
        
        '''<remarks/>
        Public Property basic() As ClassificationSearchBasic
            Get
                ' Returns the stored reference itself, so edits made through the returned object
                ' change this search without calling the setter.
                Return Me.basicField
            End Get
            Set
                ' Accepts Nothing without complaint; doing so removes the basic element from the
                ' serialized output.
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
                ' Returns the stored array rather than a copy, so replacing an element of the
                ' returned array changes what this search will serialize.
                Return Me.customSearchJoinField
            End Get
            Set
                ' No copy or length check is made here; the caller keeps a live reference to the
                ' same array after assigning it.
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class DepartmentSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Which department records match; it is a DepartmentSearch, so its basic and join filter
        ''' sets are nested one level below the criteria element.
        ''' </summary>
        Private criteriaField As DepartmentSearch
        
        ''' <summary>
        ''' Row object naming the result columns. It is independent of criteria, so which records
        ''' match and what is returned for them are set separately.
        ''' </summary>
        Private columnsField As DepartmentSearchRow
        
        ''' <summary>
        ''' The XmlAttributeAttribute on the property writes this as an attribute on this object's
        ''' own element, not as a child element. Nothing omits the attribute entirely.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Second attribute alongside savedSearchId. The two are independent strings here, and
        ''' nothing in this class prevents both from being set at once or checks either value.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As DepartmentSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As DepartmentSearchRow
            Get
                ' Like every getter in this file, it returns the field untouched; a freshly
                ' constructed object therefore returns Nothing here until a value is assigned.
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
    Partial Public Class DepartmentSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Same shape as ClassificationSearch: one basic filter set, an employee user join and
        ''' repeated custom joins. Only the type of basic differs, and that type sets which
        ''' department criteria are available.
        ''' </summary>
        Private basicField As DepartmentSearchBasic
        
        ''' <summary>
        ''' Written as a userJoin element in the accounting lists namespace of this class, and the
        ''' employee filter fields it holds are declared by EmployeeSearchBasic.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        ''' <summary>
        ''' Serialized flat, like ClassificationSearch's array: two entries give two sibling
        ''' customSearchJoin elements after the userJoin element.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin
        
        '''<remarks/>
        Public Property basic() As DepartmentSearchBasic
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
                ' Hands back the live array, so callers that want to append must build a longer
                ' array and pass it to the setter.
                Return Me.customSearchJoinField
            End Get
            Set
                ' Assigning replaces the whole collection. Existing entries are kept only if the
                ' caller copies them into the new array.
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class AccountSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Criteria for matching account records, carried as an AccountSearch whose basic and
        ''' userJoin filter sets are serialized beneath a criteria element.
        ''' </summary>
        Private criteriaField As AccountSearch
        
        ''' <summary>
        ''' Result columns for the account search, set independently of criteria and omitted from
        ''' the output while Nothing.
        ''' </summary>
        Private columnsField As AccountSearchRow
        
        ''' <summary>
        ''' Written as an XML attribute. For example, if this is set to "42" and columns is left as
        ''' Nothing, the element carries savedSearchId="42" and contains only a criteria child.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Written as a sibling attribute of savedSearchId; if both are Nothing, neither attribute
        ''' appears and only the child elements are sent.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As AccountSearch
            Get
                ' Returns the nested AccountSearch by reference, so one AccountSearch shared by
                ' two advanced searches is changed for both by an edit through either.
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As AccountSearchRow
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
    Partial Public Class AccountSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Basic filter set for account records; its type, AccountSearchBasic, sets which account
        ''' criteria can be expressed.
        ''' </summary>
        Private basicField As AccountSearchBasic
        
        ''' <summary>
        ''' Employee join for account searches, serialized as userJoin exactly as in the department
        ''' and classification searches.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        ''' <summary>
        ''' Repeated custom joins, flattened into sibling customSearchJoin elements with no wrapper,
        ''' like the other searches in this file.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin
        
        '''<remarks/>
        Public Property basic() As AccountSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                ' Assigning a different AccountSearchBasic swaps the whole filter set; individual
                ' criteria are not merged with the previous one.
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
                Return Me.customSearchJoinField
            End Get
            Set
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:financial_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class BudgetSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Criteria for budget records. This class sits in the financial transactions namespace
        ''' rather than the accounting lists namespace used by the account and department classes.
        ''' </summary>
        Private criteriaField As BudgetSearch
        
        ''' <summary>
        ''' Budget result columns, held separately from criteria so the returned fields can change
        ''' without touching the filters.
        ''' </summary>
        Private columnsField As BudgetSearchRow
        
        ''' <summary>
        ''' Written as an attribute of this element, not a child, so it appears before any criteria
        ''' or columns content in the serialized element.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Independent companion attribute to savedSearchId; no rule here ties the two together.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As BudgetSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As BudgetSearchRow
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:financial_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class BudgetSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Unlike the account, department and classification searches, BudgetSearch has no
        ''' userJoin. Only this basic filter set and the custom joins below can be sent.
        ''' </summary>
        Private basicField As BudgetSearchBasic
        
        ''' <summary>
        ''' Flat repeated customSearchJoin elements. Three entries, for example, give three sibling
        ''' elements after basic.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin
        
        '''<remarks/>
        Public Property basic() As BudgetSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                ' Nothing here clears the basic element from the output, leaving custom joins as
                ' the only possible content.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class BudgetSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Each field in this class is a separate criterion object. XmlSerializer writes only the
        ''' non-Nothing ones, so one set field gives one child element.
        ''' </summary>
        Private accountField As SearchMultiSelectField
        
        ''' <summary>
        ''' Multi-select criterion of the same type as account, written under its own element name
        ''' accountingBook.
        ''' </summary>
        Private accountingBookField As SearchMultiSelectField
        
        ''' <summary>
        ''' The only double-typed criterion in this class. Budget amounts are compared through
        ''' SearchDoubleField rather than chosen from a multi-select list.
        ''' </summary>
        Private amountField As SearchDoubleField
        
        Private categoryField As SearchMultiSelectField
        
        ''' <summary>
        ''' The property for this field is declared as [class] because Class is a Visual Basic
        ''' keyword. The brackets only escape the name, so the serializer still writes the element
        ''' as class.
        ''' </summary>
        Private classField As SearchMultiSelectField
        
        Private currencyField As SearchMultiSelectField
        
        Private customerField As SearchMultiSelectField
        
        Private departmentField As SearchMultiSelectField
        
        ''' <summary>
        ''' Backing field for the [global] property, escaped for the same reason as [class]. It is
        ''' serialized as an element named global holding a SearchBooleanField.
        ''' </summary>
        Private globalField As SearchBooleanField
        
        ''' <summary>
        ''' internalId and internalIdNumber below are separate criteria of different field types. If
        ''' both are set, both elements are written.
        ''' </summary>
        Private internalIdField As SearchMultiSelectField
        
        ''' <summary>
        ''' Numeric criterion held as SearchLongField, independent of the multi-select internalId
        ''' field above it.
        ''' </summary>
        Private internalIdNumberField As SearchLongField
        
        Private itemField As SearchMultiSelectField
        
        Private locationField As SearchMultiSelectField
        
        Private subsidiaryField As SearchMultiSelectField
        
        ''' <summary>
        ''' year and year2 are two independent multi-select criteria of the same type. Each is
        ''' written under its own element name, and setting one does not affect the other.
        ''' </summary>
        Private yearField As SearchMultiSelectField
        
        Private year2Field As SearchMultiSelectField
        
        ''' <summary>
        ''' The XmlArrayItemAttribute on its property wraps the entries in one customFieldList
        ''' element. Each entry is written as a customField element in the core namespace, not this
        ''' class's common namespace. With IsNullable false, an array of three whose middle entry is
        ''' Nothing writes two customField elements.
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
        Public Property accountingBook() As SearchMultiSelectField
            Get
                Return Me.accountingBookField
            End Get
            Set
                Me.accountingBookField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property amount() As SearchDoubleField
            Get
                Return Me.amountField
            End Get
            Set
                Me.amountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property category() As SearchMultiSelectField
            Get
                Return Me.categoryField
            End Get
            Set
                Me.categoryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property [class]() As SearchMultiSelectField
            Get
                ' Accessor of the keyword-escaped property; code must call it as basic.[class] in
                ' Visual Basic, while the XML name stays class.
                Return Me.classField
            End Get
            Set
                Me.classField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property currency() As SearchMultiSelectField
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property customer() As SearchMultiSelectField
            Get
                Return Me.customerField
            End Get
            Set
                Me.customerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property department() As SearchMultiSelectField
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property [global]() As SearchBooleanField
            Get
                ' Accessor of the escaped [global] property; callers write .[global] to reach it.
                Return Me.globalField
            End Get
            Set
                Me.globalField = value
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
        Public Property subsidiary() As SearchMultiSelectField
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property year() As SearchMultiSelectField
            Get
                Return Me.yearField
            End Get
            Set
                Me.yearField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property year2() As SearchMultiSelectField
            Get
                Return Me.year2Field
            End Get
            Set
                Me.year2Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchCustomField()
            Get
                ' Returns the stored array itself; edits to its entries show up in the next
                ' serialization of this filter set.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class PaycheckSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Criteria for paycheck records, placed in the employees transactions namespace shared
        ''' with the time-sheet classes.
        ''' </summary>
        Private criteriaField As PaycheckSearch
        
        ''' <summary>
        ''' Paycheck result columns, serialized as a columns element when not Nothing.
        ''' </summary>
        Private columnsField As PaycheckSearchRow
        
        ''' <summary>
        ''' Attribute on this element, not a child, because of XmlAttributeAttribute; Nothing omits
        ''' it.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Independent companion attribute; either, both or neither of the two saved-search
        ''' attributes may be set.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As PaycheckSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As PaycheckSearchRow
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class PaycheckSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Basic paycheck filter set, serialized first among this class's elements.
        ''' </summary>
        Private basicField As PaycheckSearchBasic
        
        ''' <summary>
        ''' Employee join, written under the name employeeJoin rather than userJoin, so the element
        ''' name differs from the account and department searches even though the type is the same.
        ''' </summary>
        Private employeeJoinField As EmployeeSearchBasic
        
        ''' <summary>
        ''' Join into payroll items, filled from PayrollItemSearchBasic, which is declared further
        ''' down. This class has no customSearchJoin property, so custom joins cannot be attached to
        ''' a paycheck search through this type.
        ''' </summary>
        Private payrollItemJoinField As PayrollItemSearchBasic
        
        '''<remarks/>
        Public Property basic() As PaycheckSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property employeeJoin() As EmployeeSearchBasic
            Get
                Return Me.employeeJoinField
            End Get
            Set
                ' Assigning Nothing removes the employeeJoin element; the basic and
                ' payrollItemJoin elements are unaffected.
                Me.employeeJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property payrollItemJoin() As PayrollItemSearchBasic
            Get
                Return Me.payrollItemJoinField
            End Get
            Set
                ' Replaces the payroll-item join filter set as a whole; the previous object is not
                ' modified.
                Me.payrollItemJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class PaycheckSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Paycheck criteria; unlike BudgetSearchBasic and PayrollItemSearchBasic, this class has
        ''' no customFieldList, so custom fields cannot be filtered here.
        ''' </summary>
        Private accountField As SearchMultiSelectField
        
        ''' <summary>
        ''' Batch number criterion held as SearchLongField rather than a multi-select list.
        ''' </summary>
        Private batchNumberField As SearchLongField
        
        ''' <summary>
        ''' The only date-typed criterion in this class.
        ''' </summary>
        Private checkDateField As SearchDateField
        
        Private employeeField As SearchMultiSelectField
        
        ''' <summary>
        ''' externalId and externalIdString below are separate criteria of different field types, a
        ''' multi-select and a string field, and both are written if both are set.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        ''' <summary>
        ''' Boolean criterion, serialized as a hasGLImpact element holding a SearchBooleanField.
        ''' </summary>
        Private hasGLImpactField As SearchBooleanField
        
        ''' <summary>
        ''' Multi-select internal id criterion, independent of the numeric internalIdNumber below.
        ''' </summary>
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' payrollItem and payrollItemType are two separate multi-select criteria; neither
        ''' constrains the other here.
        ''' </summary>
        Private payrollItemField As SearchMultiSelectField
        
        Private payrollItemTypeField As SearchMultiSelectField
        
        '''<remarks/>
        Public Property account() As SearchMultiSelectField
            Get
                Return Me.accountField
            End Get
            Set
                ' Plain assignment with no check; the same SearchMultiSelectField instance may be
                ' shared with another filter set, and changes through either then reach both.
                Me.accountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property batchNumber() As SearchLongField
            Get
                Return Me.batchNumberField
            End Get
            Set
                Me.batchNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property checkDate() As SearchDateField
            Get
                Return Me.checkDateField
            End Get
            Set
                Me.checkDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property employee() As SearchMultiSelectField
            Get
                Return Me.employeeField
            End Get
            Set
                Me.employeeField = value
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
        Public Property hasGLImpact() As SearchBooleanField
            Get
                Return Me.hasGLImpactField
            End Get
            Set
                Me.hasGLImpactField = value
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
        Public Property payrollItem() As SearchMultiSelectField
            Get
                Return Me.payrollItemField
            End Get
            Set
                Me.payrollItemField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property payrollItemType() As SearchMultiSelectField
            Get
                Return Me.payrollItemTypeField
            End Get
            Set
                Me.payrollItemTypeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class PayrollItemSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Filter set for payroll items, used by PaycheckSearch.payrollItemJoin in this file.
        ''' expenseAccount and liabilityAccount are separate multi-select criteria.
        ''' </summary>
        Private expenseAccountField As SearchMultiSelectField
        
        ''' <summary>
        ''' Multi-select external id criterion, paired with the string-typed externalIdString below
        ''' as a separate element.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        ''' <summary>
        ''' Numeric counterpart to internalId, held as SearchLongField.
        ''' </summary>
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' The only SearchEnumMultiSelectField in this file; every other selection criterion here
        ''' uses SearchMultiSelectField.
        ''' </summary>
        Private itemTypeNoHierarchyField As SearchEnumMultiSelectField
        
        Private liabilityAccountField As SearchMultiSelectField
        
        ''' <summary>
        ''' String criterion on the payroll item's name, held as SearchStringField.
        ''' </summary>
        Private nameField As SearchStringField
        
        ''' <summary>
        ''' subsidiary and vendor are independent multi-select criteria, each written under its own
        ''' element name.
        ''' </summary>
        Private subsidiaryField As SearchMultiSelectField
        
        Private vendorField As SearchMultiSelectField
        
        ''' <summary>
        ''' Same wrapping as the budget customFieldList: one customFieldList element containing
        ''' customField items in the core namespace, with Nothing entries skipped.
        ''' </summary>
        Private customFieldListField() As SearchCustomField
        
        '''<remarks/>
        Public Property expenseAccount() As SearchMultiSelectField
            Get
                Return Me.expenseAccountField
            End Get
            Set
                Me.expenseAccountField = value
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
        Public Property itemTypeNoHierarchy() As SearchEnumMultiSelectField
            Get
                Return Me.itemTypeNoHierarchyField
            End Get
            Set
                ' Plain assignment; the field type accepts enumerated selections, so swapping it
                ' for a plain SearchMultiSelectField would not compile under this property's
                ' declared type.
                Me.itemTypeNoHierarchyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property liabilityAccount() As SearchMultiSelectField
            Get
                Return Me.liabilityAccountField
            End Get
            Set
                Me.liabilityAccountField = value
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
        Public Property subsidiary() As SearchMultiSelectField
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vendor() As SearchMultiSelectField
            Get
                Return Me.vendorField
            End Get
            Set
                Me.vendorField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class TimeSheetSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Criteria for time-sheet records, in the employees transactions namespace like the
        ''' paycheck classes.
        ''' </summary>
        Private criteriaField As TimeSheetSearch
        
        ''' <summary>
        ''' Time-sheet result columns, independent of the criteria.
        ''' </summary>
        Private columnsField As TimeSheetSearchRow
        
        ''' <summary>
        ''' Written as an attribute; for example, a value of "7" appears as savedSearchId="7" on
        ''' this object's element.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Companion attribute to savedSearchId, omitted while Nothing.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As TimeSheetSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As TimeSheetSearchRow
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class TimeSheetSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Basic time-sheet filter set. This class has more joins than any other search in this
        ''' file: three typed joins plus custom joins.
        ''' </summary>
        Private basicField As TimeSheetSearchBasic
        
        ''' <summary>
        ''' Employee join named employeeJoin, matching PaycheckSearch rather than the userJoin name
        ''' used by the account searches.
        ''' </summary>
        Private employeeJoinField As EmployeeSearchBasic
        
        ''' <summary>
        ''' Join into time-bill fields through TimeBillSearchBasic.
        ''' </summary>
        Private timeBillJoinField As TimeBillSearchBasic
        
        ''' <summary>
        ''' Join into time-entry fields through TimeEntrySearchBasic; it sits beside the time-bill
        ''' join, and both may be set at once.
        ''' </summary>
        Private timeEntryJoinField As TimeEntrySearchBasic
        
        ''' <summary>
        ''' Flat repeated customSearchJoin elements, written after the three typed joins.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin
        
        '''<remarks/>
        Public Property basic() As TimeSheetSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property employeeJoin() As EmployeeSearchBasic
            Get
                Return Me.employeeJoinField
            End Get
            Set
                Me.employeeJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property timeBillJoin() As TimeBillSearchBasic
            Get
                Return Me.timeBillJoinField
            End Get
            Set
                Me.timeBillJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property timeEntryJoin() As TimeEntrySearchBasic
            Get
                Return Me.timeEntryJoinField
            End Get
            Set
                Me.timeEntryJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchJoin()
            Get
                Return Me.customSearchJoinField
            End Get
            Set
                ' Replaces the whole custom-join array; the previously stored array is no longer
                ' referenced by this search.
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
    Partial Public Class TimeSheetSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Multi-select criterion on approval status, serialized as approvalStatus.
        ''' </summary>
        Private approvalStatusField As SearchMultiSelectField
        
        ''' <summary>
        ''' Multi-select employee criterion inside the basic set. It is distinct from the
        ''' employeeJoin filter set on TimeSheetSearch, and each is written in its own place.
        ''' </summary>
        Private employeeField As SearchMultiSelectField
        
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        ''' <summary>
        ''' id and internalIdNumber are both SearchLongField criteria in this class but separate
        ''' properties, written under separate element names.
        ''' </summary>
        Private idField As SearchLongField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' Date criterion on the time sheet, held as SearchDateField.
        ''' </summary>
        Private timeSheetDateField As SearchDateField
        
        ''' <summary>
        ''' Double-typed criterion, like amount in BudgetSearchBasic.
        ''' </summary>
        Private totalHoursField As SearchDoubleField
        
        ''' <summary>
        ''' Custom field criteria, serialized in a customFieldList wrapper with core-namespace
        ''' customField items, like the budget and payroll item filter sets.
        ''' </summary>
        Private customFieldListField() As SearchCustomField
        
        '''<remarks/>
        Public Property approvalStatus() As SearchMultiSelectField
            Get
                Return Me.approvalStatusField
            End Get
            Set
                Me.approvalStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property employee() As SearchMultiSelectField
            Get
                Return Me.employeeField
            End Get
            Set
                Me.employeeField = value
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
        Public Property id() As SearchLongField
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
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
        Public Property timeSheetDate() As SearchDateField
            Get
                Return Me.timeSheetDateField
            End Get
            Set
                Me.timeSheetDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property totalHours() As SearchDoubleField
            Get
                Return Me.totalHoursField
            End Get
            Set
                Me.totalHoursField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchCustomField()
            Get
                ' Returns the live array; its length is the number of customField entries written,
                ' less any Nothing entries, which are skipped.
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
End Namespace
