' Plain data classes describe accounting list records and their nested lists so that XmlSerializer
' can turn them into XML in the accounting lists namespace and read them back. A units type record
' holds a list of units of measure. Two location list containers hold regions and business hours.
' Classification and Department records share one member layout. None of the classes has logic
' beyond property accessors, so the XML shape comes entirely from the attributes. The one rule
' callers must follow is that a value-type member is written only when its companion Specified
' flag is also set to True.
Option Strict Off
Option Explicit On


Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' XmlType puts this type in the accounting lists namespace. Serializable permits runtime
    ''' serialization. DebuggerStepThrough makes the debugger step over the accessors.
    ''' DesignerCategory("code") keeps the IDE from opening the class in a designer. The same
    ''' attribute set is repeated on every class below. Because the class inherits Record, an
    ''' instance can stand where a Record is expected.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class UnitsType
        Inherits Record
        
        ''' <summary>
        ''' A String can be Nothing, so a null name simply leaves the name element out of the output
        ''' and needs no Specified flag.
        ''' </summary>
        Private nameField As String
        
        ''' <summary>
        ''' A Boolean cannot be null, so its default of False on its own cannot show whether the
        ''' caller meant False or set nothing; the flag that follows makes that distinction.
        ''' </summary>
        Private isInactiveField As Boolean
        
        ''' <summary>
        ''' XmlSerializer finds this flag through its property named isInactive plus "Specified" and
        ''' writes the isInactive element only when it is True. For example, setting isInactive =
        ''' True while leaving this flag False writes no element at all. When reading, the
        ''' serializer sets the flag to True if the element was present.
        ''' </summary>
        Private isInactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' When this is Nothing the whole uomList element is omitted, and the units list is then
        ''' neither sent nor replaced.
        ''' </summary>
        Private uomListField As UnitsTypeUomList
        
        ''' <summary>
        ''' Because of the XmlAttribute marking on its property, this is written as an attribute of
        ''' the record element rather than as a child element; when it is null, no attribute is
        ''' written.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML; it only steers whether isInactive is
        ''' emitted.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property
        
        Public Property uomList() As UnitsTypeUomList
            Get
                Return Me.uomListField
            End Get
            Set
                Me.uomListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is an attribute on the enclosing element, for example internalId="…", not a nested
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like internalId, this is an attribute and is left out when null.
        ''' </summary>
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
    
    ''' <summary>
    ''' A wrapper for the units of measure, pairing the repeated uom items with a replaceAll
    ''' attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class UnitsTypeUomList
        
        ''' <summary>
        ''' The array is not copied by the accessors below, so changes to the caller's array after
        ''' assignment are what gets serialized.
        ''' </summary>
        Private uomField() As UnitsTypeUom
        
        ''' <summary>
        ''' The field starts at true so that a new list matches the DefaultValue declared on
        ''' replaceAll and a read without the attribute still yields true.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' XmlElement on an array flattens it: each item becomes a sibling &lt;uom&gt; element
        ''' directly inside &lt;uomList&gt;, with no extra inner wrapper. An array of three units
        ''' gives three &lt;uom&gt; children, while a null or empty array gives none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("uom")>  _
        Public Property uom() As UnitsTypeUom()
            Get
                Return Me.uomField
            End Get
            Set
                Me.uomField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DefaultValue(true) tells XmlSerializer to skip writing the attribute whenever the value
        ''' equals true. As a result, replaceAll="false" appears in the XML only when the caller
        ''' sets it to False.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One unit of measure inside a units type list. Its string members are omitted when null, and
    ''' its two value members each use a Specified flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class UnitsTypeUom
        
        ''' <summary>
        ''' With no XmlAttribute marking, this internalId is written as a child element, unlike the
        ''' attribute of the same name on the record classes.
        ''' </summary>
        Private internalIdField As String
        
        Private unitNameField As String
        
        Private pluralNameField As String
        
        Private abbreviationField As String
        
        Private pluralAbbreviationField As String
        
        ''' <summary>
        ''' A Double defaults to 0, so the value alone cannot tell an unset rate from an explicit
        ''' zero.
        ''' </summary>
        Private conversionRateField As Double
        
        ''' <summary>
        ''' Only when this is True is conversionRate written. For example, a rate of 12 with this
        ''' flag True writes 12, but the same rate with the flag False writes no element.
        ''' </summary>
        Private conversionRateFieldSpecified As Boolean
        
        ''' <summary>
        ''' This class does nothing to check how many units in a list are marked as the base unit.
        ''' </summary>
        Private baseUnitField As Boolean
        
        ''' <summary>
        ''' baseUnit is written only when this is True, so the value False must be paired with this
        ''' flag to be sent at all.
        ''' </summary>
        Private baseUnitFieldSpecified As Boolean
        
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        Public Property unitName() As String
            Get
                Return Me.unitNameField
            End Get
            Set
                Me.unitNameField = value
            End Set
        End Property
        
        Public Property pluralName() As String
            Get
                Return Me.pluralNameField
            End Get
            Set
                Me.pluralNameField = value
            End Set
        End Property
        
        Public Property abbreviation() As String
            Get
                Return Me.abbreviationField
            End Get
            Set
                Me.abbreviationField = value
            End Set
        End Property
        
        Public Property pluralAbbreviation() As String
            Get
                Return Me.pluralAbbreviationField
            End Get
            Set
                Me.pluralAbbreviationField = value
            End Set
        End Property
        
        Public Property conversionRate() As Double
            Get
                Return Me.conversionRateField
            End Get
            Set
                Me.conversionRateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property conversionRateSpecified() As Boolean
            Get
                Return Me.conversionRateFieldSpecified
            End Get
            Set
                Me.conversionRateFieldSpecified = value
            End Set
        End Property
        
        Public Property baseUnit() As Boolean
            Get
                Return Me.baseUnitField
            End Get
            Set
                Me.baseUnitField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property baseUnitSpecified() As Boolean
            Get
                Return Me.baseUnitFieldSpecified
            End Get
            Set
                Me.baseUnitFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same wrapper pattern as UnitsTypeUomList: repeated items plus a replaceAll attribute that is
    ''' omitted while it stays true.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class LocationRegionsList
        
        ''' <summary>
        ''' The items are flattened into repeated &lt;locationRegions&gt; elements by the XmlElement
        ''' marking below. A null array writes none.
        ''' </summary>
        Private locationRegionsField() As LocationRegions
        
        ''' <summary>
        ''' The field starts at true to match the DefaultValue, so the attribute appears only when
        ''' the caller sets it to False.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        <System.Xml.Serialization.XmlElementAttribute("locationRegions")>  _
        Public Property locationRegions() As LocationRegions()
            Get
                Return Me.locationRegionsField
            End Get
            Set
                Me.locationRegionsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Because the value is compared against DefaultValue(true), only False is written out.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a single region reference. When region is Nothing the item is written as an empty
    ''' &lt;locationRegions/&gt; element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class LocationRegions
        
        ''' <summary>
        ''' RecordRef is a reference type, so Nothing omits the region element without needing a
        ''' Specified flag.
        ''' </summary>
        Private regionField As RecordRef
        
        Public Property region() As RecordRef
            Get
                Return Me.regionField
            End Get
            Set
                Me.regionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wrapper for business-hours entries, using the same flattening and replaceAll rules as the
    ''' other list classes here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class LocationBusinessHoursList
        
        Private locationBusinessHoursField() As LocationBusinessHours
        
        ''' <summary>
        ''' The field starts at true to match the DefaultValue on replaceAll, so a missing attribute
        ''' reads back as true.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Each array item becomes its own &lt;locationBusinessHours&gt; element inside the list
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("locationBusinessHours")>  _
        Public Property locationBusinessHours() As LocationBusinessHours()
            Get
                Return Me.locationBusinessHoursField
            End Get
            Set
                Me.locationBusinessHoursField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One business-hours entry: a start and end time, seven weekday flags and a pickup cut-off
    ''' time. Every member is a value type paired with a Specified flag, so a member is written only
    ''' when the caller sets both the value and its flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class LocationBusinessHours
        
        ''' <summary>
        ''' No DataType is given on the property, so XmlSerializer writes the Date in its default
        ''' xs:dateTime form, a full date and time even if only the time of day matters.
        ''' </summary>
        Private startTimeField As Date
        
        ''' <summary>
        ''' When left False, startTime is not written, and Date's default value in the field is
        ''' never sent.
        ''' </summary>
        Private startTimeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Follows the same rule as startTime: it is written only with endTimeSpecified set to
        ''' True.
        ''' </summary>
        Private endTimeField As Date
        
        Private endTimeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Each day is a Boolean and Specified pair, so a day can be sent as true, sent as false,
        ''' or left out entirely. For example, to send Monday as open, set isMonday = True and
        ''' isMondaySpecified = True. A Sunday left unspecified writes neither value.
        ''' </summary>
        Private isSundayField As Boolean
        
        Private isSundayFieldSpecified As Boolean
        
        Private isMondayField As Boolean
        
        Private isMondayFieldSpecified As Boolean
        
        Private isTuesdayField As Boolean
        
        Private isTuesdayFieldSpecified As Boolean
        
        Private isWednesdayField As Boolean
        
        Private isWednesdayFieldSpecified As Boolean
        
        Private isThursdayField As Boolean
        
        Private isThursdayFieldSpecified As Boolean
        
        Private isFridayField As Boolean
        
        Private isFridayFieldSpecified As Boolean
        
        Private isSaturdayField As Boolean
        
        Private isSaturdayFieldSpecified As Boolean
        
        ''' <summary>
        ''' Serialized like startTime, in the default dateTime form, and only when its Specified
        ''' flag is True.
        ''' </summary>
        Private sameDayPickupCutOffTimeField As Date
        
        ''' <summary>
        ''' If this stays False, sameDayPickupCutOffTime is left out of the entry even when the
        ''' field holds a value.
        ''' </summary>
        Private sameDayPickupCutOffTimeFieldSpecified As Boolean
        
        Public Property startTime() As Date
            Get
                Return Me.startTimeField
            End Get
            Set
                Me.startTimeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag out of the XML; XmlSerializer matches it to startTime by its
        ''' name.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property startTimeSpecified() As Boolean
            Get
                Return Me.startTimeFieldSpecified
            End Get
            Set
                Me.startTimeFieldSpecified = value
            End Set
        End Property
        
        Public Property endTime() As Date
            Get
                Return Me.endTimeField
            End Get
            Set
                Me.endTimeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property endTimeSpecified() As Boolean
            Get
                Return Me.endTimeFieldSpecified
            End Get
            Set
                Me.endTimeFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is written only together with isSundaySpecified; the same holds for each weekday
        ''' property below.
        ''' </summary>
        Public Property isSunday() As Boolean
            Get
                Return Me.isSundayField
            End Get
            Set
                Me.isSundayField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isSundaySpecified() As Boolean
            Get
                Return Me.isSundayFieldSpecified
            End Get
            Set
                Me.isSundayFieldSpecified = value
            End Set
        End Property
        
        Public Property isMonday() As Boolean
            Get
                Return Me.isMondayField
            End Get
            Set
                Me.isMondayField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isMondaySpecified() As Boolean
            Get
                Return Me.isMondayFieldSpecified
            End Get
            Set
                Me.isMondayFieldSpecified = value
            End Set
        End Property
        
        Public Property isTuesday() As Boolean
            Get
                Return Me.isTuesdayField
            End Get
            Set
                Me.isTuesdayField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isTuesdaySpecified() As Boolean
            Get
                Return Me.isTuesdayFieldSpecified
            End Get
            Set
                Me.isTuesdayFieldSpecified = value
            End Set
        End Property
        
        Public Property isWednesday() As Boolean
            Get
                Return Me.isWednesdayField
            End Get
            Set
                Me.isWednesdayField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isWednesdaySpecified() As Boolean
            Get
                Return Me.isWednesdayFieldSpecified
            End Get
            Set
                Me.isWednesdayFieldSpecified = value
            End Set
        End Property
        
        Public Property isThursday() As Boolean
            Get
                Return Me.isThursdayField
            End Get
            Set
                Me.isThursdayField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isThursdaySpecified() As Boolean
            Get
                Return Me.isThursdayFieldSpecified
            End Get
            Set
                Me.isThursdayFieldSpecified = value
            End Set
        End Property
        
        Public Property isFriday() As Boolean
            Get
                Return Me.isFridayField
            End Get
            Set
                Me.isFridayField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isFridaySpecified() As Boolean
            Get
                Return Me.isFridayFieldSpecified
            End Get
            Set
                Me.isFridayFieldSpecified = value
            End Set
        End Property
        
        Public Property isSaturday() As Boolean
            Get
                Return Me.isSaturdayField
            End Get
            Set
                Me.isSaturdayField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isSaturdaySpecified() As Boolean
            Get
                Return Me.isSaturdayFieldSpecified
            End Get
            Set
                Me.isSaturdayFieldSpecified = value
            End Set
        End Property
        
        Public Property sameDayPickupCutOffTime() As Date
            Get
                Return Me.sameDayPickupCutOffTimeField
            End Get
            Set
                Me.sameDayPickupCutOffTimeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property sameDayPickupCutOffTimeSpecified() As Boolean
            Get
                Return Me.sameDayPickupCutOffTimeFieldSpecified
            End Get
            Set
                Me.sameDayPickupCutOffTimeFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A classification record with a name, an optional parent reference, translations, a
    ''' subsidiary list and custom fields. Value-type members use Specified flags, and the list
    ''' members use wrapper elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class Classification
        Inherits Record
        
        Private nameField As String
        
        ''' <summary>
        ''' Written only when includeChildrenSpecified is True, following the same rule as
        ''' isInactive.
        ''' </summary>
        Private includeChildrenField As Boolean
        
        Private includeChildrenFieldSpecified As Boolean
        
        ''' <summary>
        ''' A reference to another record; Nothing omits the parent element.
        ''' </summary>
        Private parentField As RecordRef
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private classTranslationListField As ClassTranslationList
        
        ''' <summary>
        ''' Serialized through the XmlArrayItem marking on subsidiaryList. A null array omits the
        ''' element, while an empty array still writes an empty &lt;subsidiaryList/&gt; wrapper.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        ''' <summary>
        ''' Custom field values are written with the same wrapper-and-item layout as the subsidiary
        ''' list.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property includeChildren() As Boolean
            Get
                Return Me.includeChildrenField
            End Get
            Set
                Me.includeChildrenField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property includeChildrenSpecified() As Boolean
            Get
                Return Me.includeChildrenFieldSpecified
            End Get
            Set
                Me.includeChildrenFieldSpecified = value
            End Set
        End Property
        
        Public Property parent() As RecordRef
            Get
                Return Me.parentField
            End Get
            Set
                Me.parentField = value
            End Set
        End Property
        
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property
        
        Public Property classTranslationList() As ClassTranslationList
            Get
                Return Me.classTranslationListField
            End Get
            Set
                Me.classTranslationListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArrayItem writes a &lt;subsidiaryList&gt; wrapper whose children are
        ''' &lt;recordRef&gt; elements in the core platform namespace, not the accounting namespace.
        ''' IsNullable:=false means that null entries are not emitted as xsi:nil elements.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property subsidiaryList() As RecordRef()
            Get
                Return Me.subsidiaryListField
            End Get
            Set
                Me.subsidiaryListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each entry becomes a &lt;customField&gt; child in the core platform namespace inside a
        ''' &lt;customFieldList&gt; wrapper.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an attribute on the classification element, and omitted when null.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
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
    
    ''' <summary>
    ''' Department has exactly the same member layout and XML mapping as Classification, including
    ''' the ClassTranslationList type. An edit to one class is not carried over to the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class Department
        Inherits Record
        
        Private nameField As String
        
        ''' <summary>
        ''' Written only when includeChildrenSpecified is True.
        ''' </summary>
        Private includeChildrenField As Boolean
        
        Private includeChildrenFieldSpecified As Boolean
        
        Private parentField As RecordRef
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private classTranslationListField As ClassTranslationList
        
        ''' <summary>
        ''' Serialized as a &lt;subsidiaryList&gt; wrapper of core-namespace &lt;recordRef&gt;
        ''' items, as in Classification.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        Private customFieldListField() As CustomFieldRef
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property includeChildren() As Boolean
            Get
                Return Me.includeChildrenField
            End Get
            Set
                Me.includeChildrenField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property includeChildrenSpecified() As Boolean
            Get
                Return Me.includeChildrenFieldSpecified
            End Get
            Set
                Me.includeChildrenFieldSpecified = value
            End Set
        End Property
        
        Public Property parent() As RecordRef
            Get
                Return Me.parentField
            End Get
            Set
                Me.parentField = value
            End Set
        End Property
        
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property
        
        Public Property classTranslationList() As ClassTranslationList
            Get
                Return Me.classTranslationListField
            End Get
            Set
                Me.classTranslationListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Null array entries are skipped instead of being written as nil elements, because
        ''' IsNullable is false.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property subsidiaryList() As RecordRef()
            Get
                Return Me.subsidiaryListField
            End Get
            Set
                Me.subsidiaryListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each custom field is written as a &lt;customField&gt; item in the core platform
        ''' namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is an attribute on the department element and is omitted when null.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like internalId, this is written as an attribute and left out when null.
        ''' </summary>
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
