' Plain data holders that XmlSerializer maps to and from elements of the
' urn:core_2023_2.platform.webservices.netsuite.com namespace. They carry the arguments and
' results of get-style calls: budget exchange rates, item availability, select values, record
' initialization, customization ids, saved searches, get-all lookups and custom search joins. Each
' class keeps its state only in private backing fields behind get/set properties that do no
' checking, so values pass unchanged between the caller and the XML. Result classes pair a Status
' with an array of items and sometimes record counts, while filter and description classes carry
' the references and strings sent in a request. A value-type member that may be absent has a
' companion Specified flag; callers must set that flag together with the value for the value to be
' sent.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' Every class in this namespace carries this same attribute set. Serializable allows runtime
    ''' serialization, and DebuggerStepThrough makes the debugger step over the trivial accessors.
    ''' XmlType places each type in the core namespace so the serializer qualifies it there.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class BudgetExchangeRate
        
        ''' <summary>
        ''' The three RecordRef members identify which period and which subsidiary pair a rate
        ''' applies to. When one of them is left as Nothing, the serializer writes no element for
        ''' it, because none of them is declared nullable.
        ''' </summary>
        Private periodField As RecordRef
        
        Private fromSubsidiaryField As RecordRef
        
        Private toSubsidiaryField As RecordRef
        
        ''' <summary>
        ''' A Double cannot be Nothing, so an unset rate reads as 0. The paired Specified flag is
        ''' the only way to tell an explicit zero from a missing value.
        ''' </summary>
        Private currentRateField As Double
        
        ''' <summary>
        ''' This flag defaults to False, so assigning currentRate alone does not send it. For
        ''' example, setting currentRate = 1.25 while the flag stays False produces no currentRate
        ''' element. The serializer sets the flag to True when it reads the element.
        ''' </summary>
        Private currentRateFieldSpecified As Boolean
        
        Private averageRateField As Double
        
        Private averageRateFieldSpecified As Boolean
        
        Private historicalRateField As Double
        
        Private historicalRateFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property period() As RecordRef
            Get
                Return Me.periodField
            End Get
            Set
                ' The setter accepts any reference, including Nothing, and does no validation; the
                ' same holds for every setter in this file.
                Me.periodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fromSubsidiary() As RecordRef
            Get
                Return Me.fromSubsidiaryField
            End Get
            Set
                Me.fromSubsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property toSubsidiary() As RecordRef
            Get
                Return Me.toSubsidiaryField
            End Get
            Set
                Me.toSubsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property currentRate() As Double
            Get
                Return Me.currentRateField
            End Get
            Set
                Me.currentRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property currentRateSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag itself out of the XML. The serializer recognises it by
                ' its name, the member name followed by Specified, and uses it as the
                ' include-or-omit switch for currentRate.
                Return Me.currentRateFieldSpecified
            End Get
            Set
                Me.currentRateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property averageRate() As Double
            Get
                ' averageRate follows the same rule as currentRate: on read, check
                ' averageRateSpecified before treating a returned 0 as a real average.
                Return Me.averageRateField
            End Get
            Set
                Me.averageRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property averageRateSpecified() As Boolean
            Get
                Return Me.averageRateFieldSpecified
            End Get
            Set
                Me.averageRateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property historicalRate() As Double
            Get
                Return Me.historicalRateField
            End Get
            Set
                Me.historicalRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property historicalRateSpecified() As Boolean
            Get
                ' historicalRateSpecified works the same way. Each of the three rates has its own
                ' flag, so a response can carry any subset of them.
                Return Me.historicalRateFieldSpecified
            End Get
            Set
                Me.historicalRateFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetBudgetExchangeRateResult
        
        ''' <summary>
        ''' The status object travels beside the data array, so callers read it before they trust
        ''' the list. A missing status element leaves the field as Nothing.
        ''' </summary>
        Private statusField As Status
        
        ''' <summary>
        ''' The array is held by reference. The getter hands back this same array, so editing its
        ''' elements changes this result object too.
        ''' </summary>
        Private budgetExchangeRateListField() As BudgetExchangeRate
        
        '''<remarks/>
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("budgetExchangeRate", IsNullable:=false)>  _
        Public Property budgetExchangeRateList() As BudgetExchangeRate()
            Get
                ' XmlArrayItem makes the serializer write a budgetExchangeRateList wrapper holding
                ' one budgetExchangeRate child per entry. A Nothing array omits the wrapper, and
                ' with IsNullable false any Nothing entries are not written as nil elements.
                Return Me.budgetExchangeRateListField
            End Get
            Set
                Me.budgetExchangeRateListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class BudgetExchangeRateFilter
        
        ''' <summary>
        ''' The filter holds the same three references as BudgetExchangeRate but no rates. Any
        ''' reference left as Nothing is simply not sent, which leaves that criterion out of the
        ''' request.
        ''' </summary>
        Private periodField As RecordRef
        
        Private fromSubsidiaryField As RecordRef
        
        Private toSubsidiaryField As RecordRef
        
        '''<remarks/>
        Public Property period() As RecordRef
            Get
                Return Me.periodField
            End Get
            Set
                Me.periodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fromSubsidiary() As RecordRef
            Get
                Return Me.fromSubsidiaryField
            End Get
            Set
                Me.fromSubsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property toSubsidiary() As RecordRef
            Get
                Return Me.toSubsidiaryField
            End Get
            Set
                Me.toSubsidiaryField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetItemAvailabilityResult
        
        ''' <summary>
        ''' Same result shape as GetBudgetExchangeRateResult: a Status plus an array that serializes
        ''' as a wrapper with repeated child elements.
        ''' </summary>
        Private statusField As Status
        
        Private itemAvailabilityListField() As ItemAvailability
        
        '''<remarks/>
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("itemAvailability", IsNullable:=false)>  _
        Public Property itemAvailabilityList() As ItemAvailability()
            Get
                ' Items appear in XML as itemAvailability children of an itemAvailabilityList
                ' wrapper. An absent wrapper leaves this property as Nothing, so check for Nothing
                ' before iterating.
                Return Me.itemAvailabilityListField
            End Get
            Set
                Me.itemAvailabilityListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetSelectValueResult
        
        ''' <summary>
        ''' This result alone carries both a record total and a page total alongside the returned
        ''' references, and each total has its own Specified flag.
        ''' </summary>
        Private statusField As Status
        
        ''' <summary>
        ''' totalRecords is an Integer and defaults to 0, so its meaning depends on
        ''' totalRecordsSpecified.
        ''' </summary>
        Private totalRecordsField As Integer
        
        Private totalRecordsFieldSpecified As Boolean
        
        Private totalPagesField As Integer
        
        Private totalPagesFieldSpecified As Boolean
        
        Private baseRefListField() As BaseRef
        
        '''<remarks/>
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property totalRecords() As Integer
            Get
                ' For example, if a response has a totalRecords element of 40 but no totalPages
                ' element, totalRecords reads 40 with its flag True, while totalPages reads 0 with
                ' its flag False.
                Return Me.totalRecordsField
            End Get
            Set
                Me.totalRecordsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalRecordsSpecified() As Boolean
            Get
                Return Me.totalRecordsFieldSpecified
            End Get
            Set
                Me.totalRecordsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property totalPages() As Integer
            Get
                ' Check totalPagesSpecified before using this value as a page count or a loop
                ' bound. A 0 that was never sent looks the same as a real 0.
                Return Me.totalPagesField
            End Get
            Set
                Me.totalPagesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalPagesSpecified() As Boolean
            Get
                Return Me.totalPagesFieldSpecified
            End Get
            Set
                Me.totalPagesFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("baseRef", IsNullable:=false)>  _
        Public Property baseRefList() As BaseRef()
            Get
                ' The references are written as baseRef children under a baseRefList wrapper. The
                ' array holds BaseRef, the declared item type.
                Return Me.baseRefListField
            End Get
            Set
                Me.baseRefListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetSelectFilterByFieldValue
        
        ''' <summary>
        ''' The three strings name a sublist, a field and an internal id to filter by. Each string
        ''' left as Nothing is omitted from the XML, and the class does not check that the three
        ''' agree.
        ''' </summary>
        Private sublistField As String
        
        Private fieldField As String
        
        Private internalIdField As String
        
        '''<remarks/>
        Public Property sublist() As String
            Get
                Return Me.sublistField
            End Get
            Set
                Me.sublistField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property field() As String
            Get
                Return Me.fieldField
            End Get
            Set
                Me.fieldField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetSelectValueFilter
        
        ''' <summary>
        ''' filterValue is written as element content, while operator below is written as an XML
        ''' attribute of the same filter element.
        ''' </summary>
        Private filterValueField As String
        
        ''' <summary>
        ''' Because operator has no Specified flag, the serializer always writes it. When no value
        ''' was assigned, it writes the enum's default value.
        ''' </summary>
        Private operatorField As GetSelectValueFilterOperator
        
        '''<remarks/>
        Public Property filterValue() As String
            Get
                Return Me.filterValueField
            End Get
            Set
                Me.filterValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property [operator]() As GetSelectValueFilterOperator
            Get
                ' The brackets escape the Visual Basic keyword Operator; the serialized attribute
                ' name is still operator.
                Return Me.operatorField
            End Get
            Set
                Me.operatorField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetSelectValueFieldDescription
        
        ''' <summary>
        ''' recordType is an enum, so it has a Specified flag and is sent only when that flag is
        ''' True. The RecordRef and string members that follow are sent whenever they are not
        ''' Nothing.
        ''' </summary>
        Private recordTypeField As RecordType
        
        Private recordTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' customRecordType and customTransactionType are separate optional references next to
        ''' recordType. The class itself does not require or exclude any of them.
        ''' </summary>
        Private customRecordTypeField As RecordRef
        
        Private customTransactionTypeField As RecordRef
        
        Private sublistField As String
        
        Private fieldField As String
        
        Private customFormField As RecordRef
        
        ''' <summary>
        ''' The nested filter object is serialized as a child element with its own filterValue
        ''' content and operator attribute. Leaving it Nothing omits the whole filter.
        ''' </summary>
        Private filterField As GetSelectValueFilter
        
        ''' <summary>
        ''' Each entry carries the sublist, field and internal id of another field's value to narrow
        ''' the results.
        ''' </summary>
        Private filterByValueListField() As GetSelectFilterByFieldValue
        
        '''<remarks/>
        Public Property recordType() As RecordType
            Get
                Return Me.recordTypeField
            End Get
            Set
                Me.recordTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property recordTypeSpecified() As Boolean
            Get
                Return Me.recordTypeFieldSpecified
            End Get
            Set
                Me.recordTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property customRecordType() As RecordRef
            Get
                Return Me.customRecordTypeField
            End Get
            Set
                Me.customRecordTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property customTransactionType() As RecordRef
            Get
                Return Me.customTransactionTypeField
            End Get
            Set
                Me.customTransactionTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sublist() As String
            Get
                Return Me.sublistField
            End Get
            Set
                Me.sublistField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property field() As String
            Get
                Return Me.fieldField
            End Get
            Set
                Me.fieldField = value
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
        Public Property filter() As GetSelectValueFilter
            Get
                Return Me.filterField
            End Get
            Set
                Me.filterField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("filterBy", IsNullable:=false)>  _
        Public Property filterByValueList() As GetSelectFilterByFieldValue()
            Get
                ' Entries are written as filterBy elements, not under the class name
                ' GetSelectFilterByFieldValue, inside a filterByValueList wrapper. Nothing entries
                ' are skipped.
                Return Me.filterByValueListField
            End Get
            Set
                Me.filterByValueListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class InitializeRecord
        
        ''' <summary>
        ''' type, reference and auxReference are single members. referenceList adds an array of
        ''' further InitializeRef values, written as initializeRef children of a referenceList
        ''' wrapper.
        ''' </summary>
        Private typeField As InitializeType
        
        Private referenceField As InitializeRef
        
        Private auxReferenceField As InitializeAuxRef
        
        Private referenceListField() As InitializeRef
        
        '''<remarks/>
        Public Property type() As InitializeType
            Get
                ' type has no Specified flag, unlike the enum-typed members elsewhere in this
                ' file.
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property reference() As InitializeRef
            Get
                Return Me.referenceField
            End Get
            Set
                Me.referenceField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property auxReference() As InitializeAuxRef
            Get
                Return Me.auxReferenceField
            End Get
            Set
                Me.auxReferenceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("initializeRef", IsNullable:=false)>  _
        Public Property referenceList() As InitializeRef()
            Get
                ' reference and referenceList both hold InitializeRef values. The class neither
                ' merges them nor checks them against each other; both are serialized
                ' independently.
                Return Me.referenceListField
            End Get
            Set
                Me.referenceListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetCustomizationIdResult
        
        ''' <summary>
        ''' This result has a record total but no page total, unlike GetSelectValueResult.
        ''' totalRecords depends on its Specified flag in the same way.
        ''' </summary>
        Private statusField As Status
        
        Private totalRecordsField As Integer
        
        Private totalRecordsFieldSpecified As Boolean
        
        Private customizationRefListField() As CustomizationRef
        
        '''<remarks/>
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property totalRecords() As Integer
            Get
                Return Me.totalRecordsField
            End Get
            Set
                Me.totalRecordsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalRecordsSpecified() As Boolean
            Get
                Return Me.totalRecordsFieldSpecified
            End Get
            Set
                Me.totalRecordsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customizationRef", IsNullable:=false)>  _
        Public Property customizationRefList() As CustomizationRef()
            Get
                ' References come back as customizationRef children of a customizationRefList
                ' wrapper. The totalRecords count is a separate member, so this array's length is
                ' not used to derive it.
                Return Me.customizationRefListField
            End Get
            Set
                Me.customizationRefListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CustomizationType
        
        ''' <summary>
        ''' getCustomizationType is written as an XML attribute rather than a child element.
        ''' </summary>
        Private getCustomizationTypeField As GetCustomizationType
        
        ''' <summary>
        ''' When this flag is False, the attribute is left out entirely, so the element is written
        ''' with no getCustomizationType attribute at all.
        ''' </summary>
        Private getCustomizationTypeFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property getCustomizationType() As GetCustomizationType
            Get
                Return Me.getCustomizationTypeField
            End Get
            Set
                Me.getCustomizationTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property getCustomizationTypeSpecified() As Boolean
            Get
                Return Me.getCustomizationTypeFieldSpecified
            End Get
            Set
                Me.getCustomizationTypeFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetSavedSearchResult
        
        ''' <summary>
        ''' Same pattern as GetCustomizationIdResult: a status, an optional total and a list, here
        ''' holding RecordRef items.
        ''' </summary>
        Private statusField As Status
        
        Private totalRecordsField As Integer
        
        Private totalRecordsFieldSpecified As Boolean
        
        Private recordRefListField() As RecordRef
        
        '''<remarks/>
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property totalRecords() As Integer
            Get
                Return Me.totalRecordsField
            End Get
            Set
                Me.totalRecordsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalRecordsSpecified() As Boolean
            Get
                Return Me.totalRecordsFieldSpecified
            End Get
            Set
                Me.totalRecordsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", IsNullable:=false)>  _
        Public Property recordRefList() As RecordRef()
            Get
                ' Each entry is written as a recordRef child of a recordRefList wrapper. A
                ' response without that wrapper leaves the property as Nothing rather than an
                ' empty array.
                Return Me.recordRefListField
            End Get
            Set
                Me.recordRefListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetSavedSearchRecord
        
        ''' <summary>
        ''' searchType is sent as an attribute, and only while searchTypeSpecified is True. If the
        ''' flag is left False, the element carries no search type.
        ''' </summary>
        Private searchTypeField As SearchRecordType
        
        Private searchTypeFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property searchType() As SearchRecordType
            Get
                Return Me.searchTypeField
            End Get
            Set
                Me.searchTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property searchTypeSpecified() As Boolean
            Get
                Return Me.searchTypeFieldSpecified
            End Get
            Set
                Me.searchTypeFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetAllResult
        
        ''' <summary>
        ''' recordList is typed as Record, the declared item type; the serializer writes the entries
        ''' as record children of a recordList wrapper.
        ''' </summary>
        Private statusField As Status
        
        Private totalRecordsField As Integer
        
        Private totalRecordsFieldSpecified As Boolean
        
        Private recordListField() As Record
        
        '''<remarks/>
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property totalRecords() As Integer
            Get
                ' As in the other results, a missing totalRecords element reads as 0 with
                ' totalRecordsSpecified False, so check the flag before trusting the count.
                Return Me.totalRecordsField
            End Get
            Set
                Me.totalRecordsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalRecordsSpecified() As Boolean
            Get
                Return Me.totalRecordsFieldSpecified
            End Get
            Set
                Me.totalRecordsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("record", IsNullable:=false)>  _
        Public Property recordList() As Record()
            Get
                Return Me.recordListField
            End Get
            Set
                Me.recordListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetAllRecord
        
        ''' <summary>
        ''' recordType is written as an XML attribute. Set recordTypeSpecified to True along with
        ''' it, or the attribute is not sent.
        ''' </summary>
        Private recordTypeField As GetAllRecordType
        
        Private recordTypeFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property recordType() As GetAllRecordType
            Get
                Return Me.recordTypeField
            End Get
            Set
                Me.recordTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property recordTypeSpecified() As Boolean
            Get
                Return Me.recordTypeFieldSpecified
            End Get
            Set
                Me.recordTypeFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CustomSearchJoin
        
        ''' <summary>
        ''' The join pairs a CustomizationRef with a SearchRecordBasic. Each is an independent
        ''' reference, and either one left as Nothing is omitted from the XML.
        ''' </summary>
        Private customizationRefField As CustomizationRef
        
        Private searchRecordBasicField As SearchRecordBasic
        
        '''<remarks/>
        Public Property customizationRef() As CustomizationRef
            Get
                Return Me.customizationRefField
            End Get
            Set
                Me.customizationRefField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property searchRecordBasic() As SearchRecordBasic
            Get
                ' The getter returns the stored object itself, so changes made through the
                ' returned object show up in this join as well.
                Return Me.searchRecordBasicField
            End Get
            Set
                Me.searchRecordBasicField = value
            End Set
        End Property
    End Class
End Namespace
