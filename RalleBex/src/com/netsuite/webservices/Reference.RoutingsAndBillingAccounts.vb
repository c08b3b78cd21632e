' Holds XML-serializable data for manufacturing routings with their steps and components,
' operation-task predecessors, cost templates, vendor and customer subsidiary relationships,
' billing accounts and job statuses. Each class is only private fields behind plain get/set
' properties. Callers set the properties, and XmlSerializer reads them to write elements or fills
' them when reading XML. A routing nests its steps and components inside list objects that carry a
' replaceAll attribute, and links to other records travel as RecordRef values. A value-typed
' member is written only when its XmlIgnore'd Specified partner is True, so callers must set both;
' a reference-typed member is written only when it is not Nothing.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' The XmlType namespace qualifies this type's child elements in the supply-chain lists
    ''' namespace. DebuggerStepThrough makes the debugger skip the one-line property bodies, and
    ''' Serializable lets runtime serializers copy the private fields as they are.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ManufacturingOperationTaskPredecessor
        
        ''' <summary>
        ''' RecordRef is a reference type, so it needs no Specified flag: when it is Nothing the
        ''' task element is left out, and any non-null value is written in full.
        ''' </summary>
        Private taskField As RecordRef
        
        ''' <summary>
        ''' An enum field is a value type and defaults to its zero value even when never assigned,
        ''' so only typeFieldSpecified tells the serializer whether the caller meant to send a type.
        ''' </summary>
        Private typeField As ManufacturingOperationTaskPredecessorPredecessorType
        
        ''' <summary>
        ''' Stays False until a caller sets it or deserialization finds a type element. While it is
        ''' False, the type element is skipped even if typeField holds a deliberate value.
        ''' </summary>
        Private typeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Date defaults to DateTime.MinValue, which without startDateFieldSpecified could not be
        ''' told apart from a real date. When written, it is an xs:dateTime whose offset depends on
        ''' the value's Kind.
        ''' </summary>
        Private startDateField As Date
        
        ''' <summary>
        ''' Controls whether startDate is emitted; it is independent of endDateFieldSpecified, so
        ''' either date may be sent alone.
        ''' </summary>
        Private startDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Nothing here compares endDate with startDate, so an end before the start is stored and
        ''' sent unchanged.
        ''' </summary>
        Private endDateField As Date
        
        Private endDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Shares its enum type with the lag fields of ManufacturingRoutingRoutingStep, so both
        ''' classes write the same set of lag type values.
        ''' </summary>
        Private lagTypeField As ManufacturingLagType
        
        Private lagTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Example: lagAmount = 0 with lagAmountFieldSpecified False sends no lagAmount element,
        ''' while the same 0 with the flag True sends an explicit zero.
        ''' </summary>
        Private lagAmountField As Long
        
        Private lagAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Plain text with no Specified flag. No code here checks it against lagType or lagAmount,
        ''' so the three lag members can disagree.
        ''' </summary>
        Private lagUnitsField As String
        
        '''<remarks/>
        Public Property task() As RecordRef
            Get
                ' Returns the stored RecordRef itself, not a copy, so changes made through the
                ' returned object change what this instance serializes.
                Return Me.taskField
            End Get
            Set
                ' Stores the reference without validation. Assigning Nothing is how a caller drops
                ' task from the output.
                Me.taskField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property type() As ManufacturingOperationTaskPredecessorPredecessorType
            Get
                ' Returns typeField even when typeSpecified is False, so a reader must check the
                ' flag before trusting this value after deserialization.
                Return Me.typeField
            End Get
            Set
                ' Assigning type does not touch typeSpecified; a caller that sets a value must
                ' also set typeSpecified = True or the value is silently left out of the XML.
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property typeSpecified() As Boolean
            Get
                ' XmlSerializer reads this getter while writing to decide whether the type element
                ' appears at all.
                Return Me.typeFieldSpecified
            End Get
            Set
                ' Deserialization calls this setter with True when a type element is present,
                ' which is how readers tell a sent value from the zero default.
                Me.typeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property startDate() As Date
            Get
                ' Returns MinValue when no date was ever set or read; check startDateSpecified
                ' first.
                Return Me.startDateField
            End Get
            Set
                ' Sets only the date. startDateSpecified must be set to True separately for it to
                ' be emitted.
                Me.startDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property startDateSpecified() As Boolean
            Get
                Return Me.startDateFieldSpecified
            End Get
            Set
                ' Because of the XmlIgnore attribute on this property, the flag itself never shows
                ' up as an element; it only gates startDate.
                Me.startDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                ' Any time-of-day and Kind on the assigned value are kept and affect the text that
                ' is written.
                Me.endDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property endDateSpecified() As Boolean
            Get
                Return Me.endDateFieldSpecified
            End Get
            Set
                ' Setting this to False after a value was read suppresses endDate on the next
                ' write without clearing endDateField.
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lagType() As ManufacturingLagType
            Get
                Return Me.lagTypeField
            End Get
            Set
                ' Same pairing rule as type: the value is emitted only while lagTypeSpecified is
                ' True.
                Me.lagTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lagTypeSpecified() As Boolean
            Get
                Return Me.lagTypeFieldSpecified
            End Get
            Set
                ' Reset to False to stop sending lagType while keeping the last value in memory.
                Me.lagTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lagAmount() As Long
            Get
                ' A Long, so it is written as an integer with no fractional part; fractional lag
                ' amounts cannot be carried by this member.
                Return Me.lagAmountField
            End Get
            Set
                ' No range check: negative values are stored and sent as given when
                ' lagAmountSpecified is True.
                Me.lagAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lagAmountSpecified() As Boolean
            Get
                Return Me.lagAmountFieldSpecified
            End Get
            Set
                ' The gate for lagAmount, used the same way as lagTypeSpecified and independent of
                ' it.
                Me.lagAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lagUnits() As String
            Get
                Return Me.lagUnitsField
            End Get
            Set
                ' Nothing assigned here leaves lagUnits out of the output; an empty string is
                ' written as an empty element.
                Me.lagUnitsField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ManufacturingRouting
        Inherits Record
        
        ''' <summary>
        ''' ManufacturingRouting derives from Record, so any serializable members declared by Record
        ''' come before these in the XML. These members are then written in the order their
        ''' properties appear below.
        ''' </summary>
        Private customFormField As RecordRef
        
        ''' <summary>
        ''' Holds only a reference to a bill of materials record, not the record itself, so
        ''' serialization stays shallow here.
        ''' </summary>
        Private billOfMaterialsField As RecordRef
        
        Private subsidiaryField As RecordRef
        
        Private itemField As RecordRef
        
        ''' <summary>
        ''' Written as a locationList wrapper holding one recordRef element per entry in the core
        ''' namespace. Nothing in the array omits the wrapper entirely, an empty array writes an
        ''' empty wrapper, and null entries are skipped instead of being written as nil.
        ''' </summary>
        Private locationListField() As RecordRef
        
        ''' <summary>
        ''' Nothing here enforces uniqueness or non-emptiness; a Nothing name is simply not written.
        ''' </summary>
        Private nameField As String
        
        Private memoField As String
        
        ''' <summary>
        ''' Boolean's default False is itself a meaningful value, so isDefaultFieldSpecified is what
        ''' separates sending false from sending nothing.
        ''' </summary>
        Private isDefaultField As Boolean
        
        ''' <summary>
        ''' Example: isDefault = False with this flag True writes an explicit false element, while
        ''' the flag False writes no isDefault element at all.
        ''' </summary>
        Private isDefaultFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same value-plus-flag pair as isDefault, and independent of it, so either can be sent
        ''' alone.
        ''' </summary>
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' Another value-plus-flag pair; a True value is dropped unless
        ''' autoCalculateLagFieldSpecified is also True.
        ''' </summary>
        Private autoCalculateLagField As Boolean
        
        Private autoCalculateLagFieldSpecified As Boolean
        
        ''' <summary>
        ''' A wrapper object rather than a bare array, so the step collection can carry its own
        ''' replaceAll attribute alongside the items.
        ''' </summary>
        Private routingStepListField As ManufacturingRoutingRoutingStepList
        
        ''' <summary>
        ''' Works like routingStepListField with a separate replaceAll, so steps and components can
        ''' be sent with different replaceAll values in one routing.
        ''' </summary>
        Private routingComponentListField As ManufacturingRoutingRoutingComponentList
        
        ''' <summary>
        ''' Written as a customFieldList wrapper of customField elements in the core namespace, with
        ''' the same Nothing, empty and null-entry handling as locationListField.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Because of XmlAttribute, internalId is written as an attribute on the routing's own
        ''' element rather than as a child, and is omitted when Nothing.
        ''' </summary>
        Private internalIdField As String
        
        ''' <summary>
        ''' Also an attribute, and independent of internalId; either, both or neither can be
        ''' present.
        ''' </summary>
        Private externalIdField As String
        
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
        Public Property billOfMaterials() As RecordRef
            Get
                Return Me.billOfMaterialsField
            End Get
            Set
                Me.billOfMaterialsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property locationList() As RecordRef()
            Get
                ' Returns the stored array itself, so editing its elements changes what this
                ' routing will serialize.
                Return Me.locationListField
            End Get
            Set
                ' Stores the caller's array without copying, so later changes the caller makes to
                ' that array show up in the next serialization.
                Me.locationListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isDefault() As Boolean
            Get
                Return Me.isDefaultField
            End Get
            Set
                ' Remember to set isDefaultSpecified = True after assigning; otherwise the value
                ' is not sent.
                Me.isDefaultField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isDefaultSpecified() As Boolean
            Get
                Return Me.isDefaultFieldSpecified
            End Get
            Set
                ' Deserialization sets this to True when an isDefault element is read, even when
                ' the element says false.
                Me.isDefaultFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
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
                Me.isInactiveFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property autoCalculateLag() As Boolean
            Get
                Return Me.autoCalculateLagField
            End Get
            Set
                ' The value sits unused by the serializer until autoCalculateLagSpecified is True.
                Me.autoCalculateLagField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property autoCalculateLagSpecified() As Boolean
            Get
                Return Me.autoCalculateLagFieldSpecified
            End Get
            Set
                Me.autoCalculateLagFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property routingStepList() As ManufacturingRoutingRoutingStepList
            Get
                Return Me.routingStepListField
            End Get
            Set
                ' Replacing the list object also replaces its replaceAll setting, since that
                ' attribute lives on the list.
                Me.routingStepListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property routingComponentList() As ManufacturingRoutingRoutingComponentList
            Get
                Return Me.routingComponentListField
            End Get
            Set
                Me.routingComponentListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                ' Returns nothing special for a missing list: after reading XML without
                ' customFieldList, this stays Nothing rather than becoming an empty array.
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
                ' No format check on the id string; whatever is assigned is written verbatim as
                ' the attribute value.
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
                ' Setting Nothing removes the externalId attribute from the output.
                Me.externalIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ManufacturingRoutingRoutingStepList
        
        ''' <summary>
        ''' Because of XmlElement instead of XmlArray, each step is written as a repeated
        ''' manufacturingRoutingRoutingStep element directly inside the list element, with no extra
        ''' wrapper. Nothing writes no step elements but still writes the list element itself when
        ''' the parent holds this object.
        ''' </summary>
        Private manufacturingRoutingRoutingStepField() As ManufacturingRoutingRoutingStep
        
        ''' <summary>
        ''' Initialised to True to match DefaultValue(True), so a new list, or one read from XML
        ''' without the attribute, reports True. The serializer writes the attribute only when the
        ''' value differs from True.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("manufacturingRoutingRoutingStep")>  _
        Public Property manufacturingRoutingRoutingStep() As ManufacturingRoutingRoutingStep()
            Get
                ' Returns the array itself; step order in the XML follows array order, not
                ' operationSequence.
                Return Me.manufacturingRoutingRoutingStepField
            End Get
            Set
                ' Assigning an empty array writes no step elements, which in XML looks the same as
                ' Nothing.
                Me.manufacturingRoutingRoutingStepField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' Reads True by default, because of the field initializer.
                Return Me.replaceAllField
            End Get
            Set
                ' Example: setting False makes the output carry replaceAll="false"; setting True
                ' again removes the attribute, because it equals the declared default.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ManufacturingRoutingRoutingStep
        
        ''' <summary>
        ''' A Long with a Specified partner. Nothing checks that sequences are unique or ascending
        ''' across the steps of one list.
        ''' </summary>
        Private operationSequenceField As Long
        
        Private operationSequenceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reference-typed text with no flag; Nothing omits it.
        ''' </summary>
        Private operationNameField As String
        
        ''' <summary>
        ''' Links a step to a work center record by reference only.
        ''' </summary>
        Private manufacturingWorkCenterField As RecordRef
        
        ''' <summary>
        ''' Double values are written as xs:double. Example: 2.5 with machineResourcesFieldSpecified
        ''' True is sent, but with the flag False nothing is sent even though 2.5 stays in the
        ''' field.
        ''' </summary>
        Private machineResourcesField As Double
        
        Private machineResourcesFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same value-plus-flag pattern as machineResources, and independent of it.
        ''' </summary>
        Private laborResourcesField As Double
        
        Private laborResourcesFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds only a reference, even though ManufacturingCostTemplate is defined in this
        ''' namespace as a full record class.
        ''' </summary>
        Private manufacturingCostTemplateField As RecordRef
        
        ''' <summary>
        ''' Set setupTimeFieldSpecified together with this, or a zero default and an unset value
        ''' look the same to the serializer.
        ''' </summary>
        Private setupTimeField As Double
        
        Private setupTimeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Independent of setupTime; either can be sent without the other.
        ''' </summary>
        Private runRateField As Double
        
        Private runRateFieldSpecified As Boolean
        
        ''' <summary>
        ''' The same lag trio as in ManufacturingOperationTaskPredecessor, with the same types and
        ''' flags but no shared code, so a change to one must be repeated by hand in the other.
        ''' </summary>
        Private lagTypeField As ManufacturingLagType
        
        Private lagTypeFieldSpecified As Boolean
        
        Private lagAmountField As Long
        
        Private lagAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Text only, with no flag; it is not checked against lagType.
        ''' </summary>
        Private lagUnitsField As String
        
        '''<remarks/>
        Public Property operationSequence() As Long
            Get
                Return Me.operationSequenceField
            End Get
            Set
                ' Stores the number only; remember to set operationSequenceSpecified = True.
                Me.operationSequenceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property operationSequenceSpecified() As Boolean
            Get
                Return Me.operationSequenceFieldSpecified
            End Get
            Set
                ' True after reading XML that contains operationSequence, which lets callers tell
                ' a sent zero from none.
                Me.operationSequenceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property operationName() As String
            Get
                Return Me.operationNameField
            End Get
            Set
                Me.operationNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property manufacturingWorkCenter() As RecordRef
            Get
                Return Me.manufacturingWorkCenterField
            End Get
            Set
                Me.manufacturingWorkCenterField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property machineResources() As Double
            Get
                Return Me.machineResourcesField
            End Get
            Set
                ' No range check, so negative or fractional resource counts are accepted and sent.
                Me.machineResourcesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property machineResourcesSpecified() As Boolean
            Get
                Return Me.machineResourcesFieldSpecified
            End Get
            Set
                ' Gate for machineResources on output.
                Me.machineResourcesFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property laborResources() As Double
            Get
                Return Me.laborResourcesField
            End Get
            Set
                Me.laborResourcesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property laborResourcesSpecified() As Boolean
            Get
                Return Me.laborResourcesFieldSpecified
            End Get
            Set
                Me.laborResourcesFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property manufacturingCostTemplate() As RecordRef
            Get
                Return Me.manufacturingCostTemplateField
            End Get
            Set
                Me.manufacturingCostTemplateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property setupTime() As Double
            Get
                Return Me.setupTimeField
            End Get
            Set
                ' Assigning a value does not mark it for sending; set setupTimeSpecified too.
                Me.setupTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property setupTimeSpecified() As Boolean
            Get
                Return Me.setupTimeFieldSpecified
            End Get
            Set
                Me.setupTimeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property runRate() As Double
            Get
                Return Me.runRateField
            End Get
            Set
                ' Same rule: the value travels only while runRateSpecified is True.
                Me.runRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property runRateSpecified() As Boolean
            Get
                Return Me.runRateFieldSpecified
            End Get
            Set
                Me.runRateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lagType() As ManufacturingLagType
            Get
                Return Me.lagTypeField
            End Get
            Set
                Me.lagTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lagTypeSpecified() As Boolean
            Get
                Return Me.lagTypeFieldSpecified
            End Get
            Set
                Me.lagTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lagAmount() As Long
            Get
                Return Me.lagAmountField
            End Get
            Set
                ' Whole numbers only, because of the Long type.
                Me.lagAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lagAmountSpecified() As Boolean
            Get
                Return Me.lagAmountFieldSpecified
            End Get
            Set
                Me.lagAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lagUnits() As String
            Get
                Return Me.lagUnitsField
            End Get
            Set
                Me.lagUnitsField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ManufacturingRoutingRoutingComponentList
        
        ''' <summary>
        ''' Same flattened layout as the step list: each component is a repeated
        ''' manufacturingRoutingRoutingComponent element directly inside this list's element.
        ''' </summary>
        Private manufacturingRoutingRoutingComponentField() As ManufacturingRoutingRoutingComponent
        
        ''' <summary>
        ''' Defaults to True, as in the step list, and is written only when False.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("manufacturingRoutingRoutingComponent")>  _
        Public Property manufacturingRoutingRoutingComponent() As ManufacturingRoutingRoutingComponent()
            Get
                Return Me.manufacturingRoutingRoutingComponentField
            End Get
            Set
                ' Stores the caller's array without copying; element order in the XML follows
                ' array order.
                Me.manufacturingRoutingRoutingComponentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Independent of the step list's replaceAll, so the two collections can be sent
                ' with different settings.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ManufacturingRoutingRoutingComponent
        
        ''' <summary>
        ''' Plain text field; Nothing omits the element.
        ''' </summary>
        Private itemNameField As String
        
        Private revisionField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Double with a Specified partner; the value is written only while yieldFieldSpecified is
        ''' True, and no range is enforced.
        ''' </summary>
        Private yieldField As Double
        
        Private yieldFieldSpecified As Boolean
        
        ''' <summary>
        ''' Carried separately from quantityField; nothing here derives one from the other, so both
        ''' must be set by the caller if both are wanted.
        ''' </summary>
        Private bomQuantityField As Double
        
        Private bomQuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same value-plus-flag pattern as bomQuantity.
        ''' </summary>
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' Free text with no link to the quantities enforced here.
        ''' </summary>
        Private unitsField As String
        
        ''' <summary>
        ''' Typed as a RecordRef despite its name, so it carries a record reference rather than
        ''' display text.
        ''' </summary>
        Private operationDisplayTextField As RecordRef
        
        ''' <summary>
        ''' Nothing here ties this number to a step's operationSequence; keeping the two in step is
        ''' up to the caller.
        ''' </summary>
        Private operationSequenceNumberField As Long
        
        Private operationSequenceNumberFieldSpecified As Boolean
        
        Private componentField As String
        
        ''' <summary>
        ''' A String here, while ManufacturingRouting.item is a RecordRef, so code that moves values
        ''' between the two cannot assign one to the other directly.
        ''' </summary>
        Private itemField As String
        
        '''<remarks/>
        Public Property itemName() As String
            Get
                Return Me.itemNameField
            End Get
            Set
                Me.itemNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property revision() As String
            Get
                Return Me.revisionField
            End Get
            Set
                Me.revisionField = value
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
        Public Property yield() As Double
            Get
                Return Me.yieldField
            End Get
            Set
                ' Setting yield does not set yieldSpecified.
                Me.yieldField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property yieldSpecified() As Boolean
            Get
                Return Me.yieldFieldSpecified
            End Get
            Set
                Me.yieldFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bomQuantity() As Double
            Get
                Return Me.bomQuantityField
            End Get
            Set
                ' Remember the matching bomQuantitySpecified, or the value stays local.
                Me.bomQuantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property bomQuantitySpecified() As Boolean
            Get
                Return Me.bomQuantityFieldSpecified
            End Get
            Set
                Me.bomQuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
                ' Assigning quantity leaves quantitySpecified unchanged.
                Me.quantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantitySpecified() As Boolean
            Get
                Return Me.quantityFieldSpecified
            End Get
            Set
                Me.quantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property units() As String
            Get
                Return Me.unitsField
            End Get
            Set
                Me.unitsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property operationDisplayText() As RecordRef
            Get
                Return Me.operationDisplayTextField
            End Get
            Set
                Me.operationDisplayTextField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property operationSequenceNumber() As Long
            Get
                Return Me.operationSequenceNumberField
            End Get
            Set
                ' Needs operationSequenceNumberSpecified = True to be sent.
                Me.operationSequenceNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property operationSequenceNumberSpecified() As Boolean
            Get
                Return Me.operationSequenceNumberFieldSpecified
            End Get
            Set
                Me.operationSequenceNumberFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property component() As String
            Get
                Return Me.componentField
            End Get
            Set
                Me.componentField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property item() As String
            Get
                Return Me.itemField
            End Get
            Set
                ' Stored as text with no parsing or validation.
                Me.itemField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ManufacturingCostTemplate
        Inherits Record
        
        ''' <summary>
        ''' ManufacturingCostTemplate is another Record subclass, so any members declared by Record
        ''' are written before these.
        ''' </summary>
        Private customFormField As RecordRef
        
        Private subsidiaryField As RecordRef
        
        Private nameField As String
        
        Private memoField As String
        
        ''' <summary>
        ''' A value-plus-flag pair: isInactive is written only while isInactiveFieldSpecified is
        ''' True, which lets a caller send an explicit false.
        ''' </summary>
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' A single object, not an array; when it is Nothing the costDetailList element is left out
        ''' entirely.
        ''' </summary>
        Private costDetailListField As ManufacturingCostDetailList
        
        ''' <summary>
        ''' Same customFieldList wrapper and customField item layout as ManufacturingRouting.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Written as an attribute on the template's element, like the other records' internalId.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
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
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                ' Set isInactiveSpecified = True too, or the change is not sent.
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
                Me.isInactiveFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property costDetailList() As ManufacturingCostDetailList
            Get
                Return Me.costDetailListField
            End Get
            Set
                ' Stores the reference as given; edits made to that object later show up in the
                ' next write.
                Me.costDetailListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class VendorSubsidiaryRelationship
        Inherits Record
        
        ''' <summary>
        ''' This class and the ones after it use the relationships lists namespace instead of supply
        ''' chain, so their child elements are qualified differently from the classes above.
        ''' </summary>
        Private baseCurrencyField As RecordRef
        
        ''' <summary>
        ''' Example: creditLimit = 0 with creditLimitFieldSpecified False sends no limit, while 0
        ''' with the flag True sends an explicit zero limit.
        ''' </summary>
        Private creditLimitField As Double
        
        Private creditLimitFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reference to the other side of the relationship; Nothing omits the entity element.
        ''' </summary>
        Private entityField As RecordRef
        
        ''' <summary>
        ''' A value-plus-flag pair; sending isPrimarySub = False requires the flag to be True as
        ''' well.
        ''' </summary>
        Private isPrimarySubField As Boolean
        
        Private isPrimarySubFieldSpecified As Boolean
        
        ''' <summary>
        ''' baseCurrencyField and primaryCurrencyField are separate references, and nothing here
        ''' compares them.
        ''' </summary>
        Private primaryCurrencyField As RecordRef
        
        Private subsidiaryField As RecordRef
        
        ''' <summary>
        ''' Reference-only member; when it is Nothing the element is left out.
        ''' </summary>
        Private taxItemField As RecordRef
        
        Private customFieldListField() As CustomFieldRef
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property baseCurrency() As RecordRef
            Get
                Return Me.baseCurrencyField
            End Get
            Set
                Me.baseCurrencyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property creditLimit() As Double
            Get
                Return Me.creditLimitField
            End Get
            Set
                ' Setting creditLimit leaves creditLimitSpecified as it was.
                Me.creditLimitField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property creditLimitSpecified() As Boolean
            Get
                Return Me.creditLimitFieldSpecified
            End Get
            Set
                Me.creditLimitFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isPrimarySub() As Boolean
            Get
                Return Me.isPrimarySubField
            End Get
            Set
                ' Pair with isPrimarySubSpecified = True to send the value.
                Me.isPrimarySubField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isPrimarySubSpecified() As Boolean
            Get
                Return Me.isPrimarySubFieldSpecified
            End Get
            Set
                Me.isPrimarySubFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property primaryCurrency() As RecordRef
            Get
                Return Me.primaryCurrencyField
            End Get
            Set
                Me.primaryCurrencyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property taxItem() As RecordRef
            Get
                Return Me.taxItemField
            End Get
            Set
                Me.taxItemField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerSubsidiaryRelationship
        Inherits Record
        
        ''' <summary>
        ''' Has fewer members than VendorSubsidiaryRelationship (no baseCurrency, creditLimit or
        ''' taxItem), and the two classes share no code.
        ''' </summary>
        Private entityField As RecordRef
        
        Private subsidiaryField As RecordRef
        
        ''' <summary>
        ''' Same isPrimarySub pattern as the vendor relationship: the value travels only while
        ''' isPrimarySubFieldSpecified is True.
        ''' </summary>
        Private isPrimarySubField As Boolean
        
        Private isPrimarySubFieldSpecified As Boolean
        
        Private primaryCurrencyField As RecordRef
        
        Private customFieldListField() As CustomFieldRef
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isPrimarySub() As Boolean
            Get
                Return Me.isPrimarySubField
            End Get
            Set
                ' Assigning here does not mark the value for output.
                Me.isPrimarySubField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isPrimarySubSpecified() As Boolean
            Get
                Return Me.isPrimarySubFieldSpecified
            End Get
            Set
                Me.isPrimarySubFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property primaryCurrency() As RecordRef
            Get
                Return Me.primaryCurrencyField
            End Get
            Set
                Me.primaryCurrencyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class BillingAccount
        Inherits Record
        
        ''' <summary>
        ''' BillingAccount is the largest record here; like the others, it writes any Record members
        ''' first, then these.
        ''' </summary>
        Private customFormField As RecordRef
        
        Private idNumberField As String
        
        ''' <summary>
        ''' A value-plus-flag pair; customerDefaultFieldSpecified must be True for either True or
        ''' False to be sent.
        ''' </summary>
        Private customerDefaultField As Boolean
        
        Private customerDefaultFieldSpecified As Boolean
        
        Private customerField As RecordRef
        
        Private subsidiaryField As RecordRef
        
        Private nameField As String
        
        ''' <summary>
        ''' Named inactive here, not isInactive as in the other classes, so the XML element name
        ''' differs too.
        ''' </summary>
        Private inactiveField As Boolean
        
        Private inactiveFieldSpecified As Boolean
        
        Private memoField As String
        
        ''' <summary>
        ''' Date plus flag; without the flag a read-back value of MinValue means no createdDate was
        ''' present.
        ''' </summary>
        Private createdDateField As Date
        
        Private createdDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Plain text here, while customer and subsidiary are RecordRefs.
        ''' </summary>
        Private createdByField As String
        
        Private currencyField As RecordRef
        
        ''' <summary>
        ''' Backs the [class] property, whose XML element is named class.
        ''' </summary>
        Private classField As RecordRef
        
        Private departmentField As RecordRef
        
        Private locationField As RecordRef
        
        Private billingScheduleField As RecordRef
        
        ''' <summary>
        ''' An enum with a Specified partner; the zero value is sent only when
        ''' frequencyFieldSpecified is True.
        ''' </summary>
        Private frequencyField As BillingAccountFrequency
        
        Private frequencyFieldSpecified As Boolean
        
        ''' <summary>
        ''' Each of the four dates from here on has its own flag, and nothing here checks their
        ''' order, for example that lastBillCycleDate falls before nextBillCycleDate.
        ''' </summary>
        Private startDateField As Date
        
        Private startDateFieldSpecified As Boolean
        
        Private lastBillDateField As Date
        
        Private lastBillDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Independent of lastBillDateField; either can be sent without the other.
        ''' </summary>
        Private lastBillCycleDateField As Date
        
        Private lastBillCycleDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Example: assigning nextBillCycleDate without setting nextBillCycleDateSpecified = True
        ''' leaves it out of the XML, so the field holds a value that is never sent.
        ''' </summary>
        Private nextBillCycleDateField As Date
        
        Private nextBillCycleDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' invoiceFormField and cashSaleFormField are separate references, and both may be set at
        ''' once.
        ''' </summary>
        Private invoiceFormField As RecordRef
        
        Private cashSaleFormField As RecordRef
        
        Private customFieldListField() As CustomFieldRef
        
        Private internalIdField As String
        
        Private externalIdField As String
        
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
        Public Property idNumber() As String
            Get
                Return Me.idNumberField
            End Get
            Set
                Me.idNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property customerDefault() As Boolean
            Get
                Return Me.customerDefaultField
            End Get
            Set
                ' Also set customerDefaultSpecified, or the choice is not sent.
                Me.customerDefaultField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property customerDefaultSpecified() As Boolean
            Get
                Return Me.customerDefaultFieldSpecified
            End Get
            Set
                Me.customerDefaultFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property customer() As RecordRef
            Get
                Return Me.customerField
            End Get
            Set
                Me.customerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property inactive() As Boolean
            Get
                Return Me.inactiveField
            End Get
            Set
                ' Setting inactive does not set inactiveSpecified.
                Me.inactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property inactiveSpecified() As Boolean
            Get
                Return Me.inactiveFieldSpecified
            End Get
            Set
                Me.inactiveFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                ' Setting a date does not mark it for sending.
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
                Me.createdDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property createdBy() As String
            Get
                Return Me.createdByField
            End Get
            Set
                Me.createdByField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property currency() As RecordRef
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property [class]() As RecordRef
            Get
                ' The brackets escape the Class keyword for Visual Basic; the property name, and
                ' so the element name, is still class.
                Return Me.classField
            End Get
            Set
                Me.classField = value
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
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property billingSchedule() As RecordRef
            Get
                Return Me.billingScheduleField
            End Get
            Set
                Me.billingScheduleField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property frequency() As BillingAccountFrequency
            Get
                Return Me.frequencyField
            End Get
            Set
                ' Pair with frequencySpecified = True to send the value.
                Me.frequencyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property frequencySpecified() As Boolean
            Get
                Return Me.frequencyFieldSpecified
            End Get
            Set
                Me.frequencyFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property startDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
                ' Requires startDateSpecified = True to be sent.
                Me.startDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property startDateSpecified() As Boolean
            Get
                Return Me.startDateFieldSpecified
            End Get
            Set
                Me.startDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lastBillDate() As Date
            Get
                Return Me.lastBillDateField
            End Get
            Set
                ' Requires lastBillDateSpecified = True.
                Me.lastBillDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastBillDateSpecified() As Boolean
            Get
                Return Me.lastBillDateFieldSpecified
            End Get
            Set
                Me.lastBillDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lastBillCycleDate() As Date
            Get
                Return Me.lastBillCycleDateField
            End Get
            Set
                ' Requires lastBillCycleDateSpecified = True.
                Me.lastBillCycleDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastBillCycleDateSpecified() As Boolean
            Get
                Return Me.lastBillCycleDateFieldSpecified
            End Get
            Set
                Me.lastBillCycleDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property nextBillCycleDate() As Date
            Get
                Return Me.nextBillCycleDateField
            End Get
            Set
                ' Requires nextBillCycleDateSpecified = True.
                Me.nextBillCycleDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property nextBillCycleDateSpecified() As Boolean
            Get
                Return Me.nextBillCycleDateFieldSpecified
            End Get
            Set
                Me.nextBillCycleDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property invoiceForm() As RecordRef
            Get
                Return Me.invoiceFormField
            End Get
            Set
                ' Stored by reference; Nothing omits invoiceForm.
                Me.invoiceFormField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cashSaleForm() As RecordRef
            Get
                Return Me.cashSaleFormField
            End Get
            Set
                Me.cashSaleFormField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class JobStatus
        Inherits Record
        
        ''' <summary>
        ''' JobStatus is the smallest Record subclass here: three data members plus the id
        ''' attributes, with no custom field list.
        ''' </summary>
        Private nameField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Value-plus-flag pair, as in the other records; an explicit false needs
        ''' isInactiveFieldSpecified = True.
        ''' </summary>
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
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
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                ' Setting isInactive leaves isInactiveSpecified unchanged.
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
                Me.isInactiveFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                ' Written as an attribute on the job status element; Nothing omits it.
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
                ' Independent of internalId; either id may be sent alone.
                Me.externalIdField = value
            End Set
        End Property
    End Class
    
End Namespace
