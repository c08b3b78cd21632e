' Defines data classes that XmlSerializer maps to and from web-service XML for several list
' records: an item group with its member, translation and hierarchy-version sublists, plus
' other-name categories, customer messages and nexus records. The classes only store values, and
' the attributes on their properties decide what the XML looks like. Each value-type property is
' paired with an ignored Boolean Specified flag that decides whether its element is written. Each
' property of a reference type is written only when it is not Nothing, and record ids travel as
' XML attributes. The three sublist classes set replaceAll to true both in the constructor and
' through DefaultValue, so an absent attribute reads back as true.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' XmlType puts this class's own child elements in the accounting-lists namespace, while the
    ''' array items below override it with the core namespace, so one serialized item group mixes
    ''' both. DebuggerStepThrough makes the debugger step over these plain accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ItemGroup
        Inherits Record
        
        ''' <summary>
        ''' Holds DateTime.MinValue until it is assigned; that default is never written unless
        ''' createdDateSpecified is True.
        ''' </summary>
        Private createdDateField As System.DateTime
        
        ''' <summary>
        ''' XmlSerializer reads this flag before it writes createdDate, and sets it to True when it
        ''' reads the element back. This is the only way to tell an absent date from a real one.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        Private lastModifiedDateField As System.DateTime
        
        Private lastModifiedDateFieldSpecified As Boolean
        
        Private customFormField As RecordRef
        
        Private includeStartEndLinesField As Boolean
        
        ''' <summary>
        ''' Paired with includeStartEndLinesField: a Boolean cannot be Nothing, so False alone
        ''' cannot mean "not sent".
        ''' </summary>
        Private includeStartEndLinesFieldSpecified As Boolean
        
        Private isVsoeBundleField As Boolean
        
        Private isVsoeBundleFieldSpecified As Boolean
        
        Private defaultItemShipMethodField As RecordRef
        
        Private availableToPartnersField As Boolean
        
        Private availableToPartnersFieldSpecified As Boolean
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private itemIdField As String
        
        Private upcCodeField As String
        
        Private displayNameField As String
        
        Private vendorNameField As String
        
        Private issueProductField As RecordRef
        
        Private parentField As RecordRef
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Nothing leaves the whole subsidiaryList element out, while an assigned array, even an
        ''' empty one, produces the wrapper element.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        Private includeChildrenField As Boolean
        
        Private includeChildrenFieldSpecified As Boolean
        
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Holds the enum's zero value until it is assigned; with itemCarrierFieldSpecified False
        ''' no element is written, so that zero value is never sent by accident.
        ''' </summary>
        Private itemCarrierField As ShippingCarrier
        
        Private itemCarrierFieldSpecified As Boolean
        
        Private itemShipMethodListField() As RecordRef
        
        Private printItemsField As Boolean
        
        Private printItemsFieldSpecified As Boolean
        
        ''' <summary>
        ''' A single ItemMemberList object rather than an array, so the member rows and their
        ''' replaceAll attribute are written together under one memberList element.
        ''' </summary>
        Private memberListField As ItemMemberList
        
        Private translationsListField As TranslationList
        
        Private hierarchyVersionsListField As ItemGroupHierarchyVersionsList
        
        ''' <summary>
        ''' Written as one customFieldList wrapper holding a customField element in the core
        ''' namespace for each entry.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        ''' <summary>
        ''' Example: with createdDate set to a date and createdDateSpecified left False, the
        ''' serialized item group has no createdDate element at all.
        ''' </summary>
        Public Property createdDate() As System.DateTime
            Get
                Return Me.createdDateField
            End Get
            Set
                Me.createdDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag from becoming an element of its own; it only decides whether
        ''' createdDate is written. Reading XML that lacks createdDate leaves it False and the date
        ''' at MinValue.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property createdDateSpecified() As Boolean
            Get
                Return Me.createdDateFieldSpecified
            End Get
            Set
                Me.createdDateFieldSpecified = value
            End Set
        End Property
        
        Public Property lastModifiedDate() As System.DateTime
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        Public Property customForm() As RecordRef
            Get
                Return Me.customFormField
            End Get
            Set
                Me.customFormField = value
            End Set
        End Property
        
        Public Property includeStartEndLines() As Boolean
            Get
                Return Me.includeStartEndLinesField
            End Get
            Set
                Me.includeStartEndLinesField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting includeStartEndLines to True is not enough: this flag must also be True, or the
        ''' element is dropped and the receiver gets no value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property includeStartEndLinesSpecified() As Boolean
            Get
                Return Me.includeStartEndLinesFieldSpecified
            End Get
            Set
                Me.includeStartEndLinesFieldSpecified = value
            End Set
        End Property
        
        Public Property isVsoeBundle() As Boolean
            Get
                Return Me.isVsoeBundleField
            End Get
            Set
                Me.isVsoeBundleField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Controls isVsoeBundle the same way; after deserialization, True here with isVsoeBundle
        ''' False means False was sent, not that the element was missing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isVsoeBundleSpecified() As Boolean
            Get
                Return Me.isVsoeBundleFieldSpecified
            End Get
            Set
                Me.isVsoeBundleFieldSpecified = value
            End Set
        End Property
        
        Public Property defaultItemShipMethod() As RecordRef
            Get
                Return Me.defaultItemShipMethodField
            End Get
            Set
                Me.defaultItemShipMethodField = value
            End Set
        End Property
        
        Public Property availableToPartners() As Boolean
            Get
                Return Me.availableToPartnersField
            End Get
            Set
                Me.availableToPartnersField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property availableToPartnersSpecified() As Boolean
            Get
                Return Me.availableToPartnersFieldSpecified
            End Get
            Set
                Me.availableToPartnersFieldSpecified = value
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
        ''' isInactive and this flag together give three states: (False, False) absent, (False,
        ''' True) active sent, (True, True) inactive sent.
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
        
        ''' <summary>
        ''' String properties need no Specified flag: Nothing omits the element, while an empty
        ''' string still writes an empty element.
        ''' </summary>
        Public Property itemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
            End Set
        End Property
        
        Public Property upcCode() As String
            Get
                Return Me.upcCodeField
            End Get
            Set
                Me.upcCodeField = value
            End Set
        End Property
        
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property
        
        Public Property vendorName() As String
            Get
                Return Me.vendorNameField
            End Get
            Set
                Me.vendorNameField = value
            End Set
        End Property
        
        Public Property issueProduct() As RecordRef
            Get
                Return Me.issueProductField
            End Get
            Set
                Me.issueProductField = value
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
        
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArrayItem names each entry recordRef in the core namespace inside a subsidiaryList
        ''' wrapper; because IsNullable is false, a Nothing entry gets no xsi:nil placeholder.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property subsidiaryList() As RecordRef()
            Get
                Return Me.subsidiaryListField
            End Get
            Set
                Me.subsidiaryListField = value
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
        
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The brackets escape the Visual Basic keyword Class; the XML element is still named
        ''' class, taken from the property name.
        ''' </summary>
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                Me.classField = value
            End Set
        End Property
        
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' An enum is a value type, so like the Booleans it depends on itemCarrierSpecified to be
        ''' written at all.
        ''' </summary>
        Public Property itemCarrier() As ShippingCarrier
            Get
                Return Me.itemCarrierField
            End Get
            Set
                Me.itemCarrierField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property itemCarrierSpecified() As Boolean
            Get
                Return Me.itemCarrierFieldSpecified
            End Get
            Set
                Me.itemCarrierFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized the same way as subsidiaryList: a wrapper element, then one core-namespace
        ''' recordRef per non-Nothing entry.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property itemShipMethodList() As RecordRef()
            Get
                Return Me.itemShipMethodListField
            End Get
            Set
                Me.itemShipMethodListField = value
            End Set
        End Property
        
        Public Property printItems() As Boolean
            Get
                Return Me.printItemsField
            End Get
            Set
                Me.printItemsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property printItemsSpecified() As Boolean
            Get
                Return Me.printItemsFieldSpecified
            End Get
            Set
                Me.printItemsFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing omits memberList. An assigned ItemMemberList writes the element even when its
        ''' itemMember array is Nothing.
        ''' </summary>
        Public Property memberList() As ItemMemberList
            Get
                Return Me.memberListField
            End Get
            Set
                Me.memberListField = value
            End Set
        End Property
        
        Public Property translationsList() As TranslationList
            Get
                Return Me.translationsListField
            End Get
            Set
                Me.translationsListField = value
            End Set
        End Property
        
        Public Property hierarchyVersionsList() As ItemGroupHierarchyVersionsList
            Get
                Return Me.hierarchyVersionsListField
            End Get
            Set
                Me.hierarchyVersionsListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each CustomFieldRef entry becomes a customField element; the serializer writes each
        ''' entry under its own runtime type only if that type is declared to it, which this code
        ''' does not show.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlAttribute makes internalId an attribute on the record's element rather than a child
        ''' element; Nothing leaves the attribute off.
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
        ''' Same attribute mapping as internalId; the two ids are independent, and either, both or
        ''' neither may be present.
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
    ''' Wraps the item group's member rows. The replaceAll attribute sits on the wrapper element,
    ''' beside the rows it applies to.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ItemMemberList
        
        ''' <summary>
        ''' With XmlElement on the array property, the rows are written as repeated itemMember
        ''' elements directly inside memberList, with no extra wrapper; Nothing writes no rows.
        ''' </summary>
        Private itemMemberField() As ItemMember
        
        Private replaceAllField As Boolean
        
        ''' <summary>
        ''' The constructor sets replaceAll to True so that a deserialized list whose XML lacks the
        ''' attribute ends up True, matching the DefaultValue below.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.replaceAllField = true
        End Sub
        
        <System.Xml.Serialization.XmlElementAttribute("itemMember")>  _
        Public Property itemMember() As ItemMember()
            Get
                Return Me.itemMemberField
            End Get
            Set
                Me.itemMemberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DefaultValue(true) tells XmlSerializer to skip the attribute when the value is True. So
        ''' replaceAll="false" is written only after it is set to False, and leaving it True sends
        ''' nothing. Changing either this default or the constructor value without the other would
        ''' make omitted attributes read back wrongly.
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
    ''' Same shape as ItemMemberList, holding translation rows instead of member rows.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class TranslationList
        
        ''' <summary>
        ''' Written as repeated translation elements directly under translationsList; the order of
        ''' the array is the order in the XML.
        ''' </summary>
        Private translationField() As Translation
        
        Private replaceAllField As Boolean
        
        ''' <summary>
        ''' Must stay True to agree with DefaultValue(true), since the serializer leaves this
        ''' constructor value in place when the attribute is absent.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.replaceAllField = true
        End Sub
        
        <System.Xml.Serialization.XmlElementAttribute("translation")>  _
        Public Property translation() As Translation()
            Get
                Return Me.translationField
            End Get
            Set
                Me.translationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Only a False value reaches the XML as an attribute; True is always omitted and restored
        ''' on reading by the constructor.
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
    ''' Same shape as the other two sublists, holding hierarchy-version rows for the item group.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ItemGroupHierarchyVersionsList
        
        ''' <summary>
        ''' Each row becomes an itemGroupHierarchyVersions element directly under
        ''' hierarchyVersionsList; a Nothing array writes an empty list element if the list object
        ''' itself is assigned.
        ''' </summary>
        Private itemGroupHierarchyVersionsField() As ItemGroupHierarchyVersions
        
        Private replaceAllField As Boolean
        
        ''' <summary>
        ''' Sets replaceAll to True for the same reason as the other lists: the attribute is omitted
        ''' on write when True and absent on read.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.replaceAllField = true
        End Sub
        
        <System.Xml.Serialization.XmlElementAttribute("itemGroupHierarchyVersions")>  _
        Public Property itemGroupHierarchyVersions() As ItemGroupHierarchyVersions()
            Get
                Return Me.itemGroupHierarchyVersionsField
            End Get
            Set
                Me.itemGroupHierarchyVersionsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: constructing this list, adding rows and serializing without touching replaceAll
        ''' writes no replaceAll attribute; setting it to False writes replaceAll="false".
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
    ''' One hierarchy-version row; all three value-type members (isIncluded, startDate, endDate)
    ''' carry their own Specified flags.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ItemGroupHierarchyVersions
        
        Private isIncludedField As Boolean
        
        ''' <summary>
        ''' Must be set to True alongside isIncluded, or a row meant to exclude or include the item
        ''' is sent without that choice.
        ''' </summary>
        Private isIncludedFieldSpecified As Boolean
        
        Private hierarchyVersionField As RecordRef
        
        ''' <summary>
        ''' Stays DateTime.MinValue until it is assigned; it is written only when
        ''' startDateFieldSpecified is True.
        ''' </summary>
        Private startDateField As System.DateTime
        
        Private startDateFieldSpecified As Boolean
        
        Private endDateField As System.DateTime
        
        Private endDateFieldSpecified As Boolean
        
        Private hierarchyNodeField As RecordRef
        
        Public Property isIncluded() As Boolean
            Get
                Return Me.isIncludedField
            End Get
            Set
                Me.isIncludedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isIncludedSpecified() As Boolean
            Get
                Return Me.isIncludedFieldSpecified
            End Get
            Set
                Me.isIncludedFieldSpecified = value
            End Set
        End Property
        
        Public Property hierarchyVersion() As RecordRef
            Get
                Return Me.hierarchyVersionField
            End Get
            Set
                Me.hierarchyVersionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: a row with startDate assigned but startDateSpecified False serializes with
        ''' hierarchyVersion and hierarchyNode, if set, and no startDate element.
        ''' </summary>
        Public Property startDate() As System.DateTime
            Get
                Return Me.startDateField
            End Get
            Set
                Me.startDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of endDateSpecified: a row may carry a start date, an end date, both or
        ''' neither.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property startDateSpecified() As Boolean
            Get
                Return Me.startDateFieldSpecified
            End Get
            Set
                Me.startDateFieldSpecified = value
            End Set
        End Property
        
        Public Property endDate() As System.DateTime
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' When XML without endDate is read, this stays False and endDate stays MinValue, so
        ''' callers should check this flag before treating endDate as a real date.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property endDateSpecified() As Boolean
            Get
                Return Me.endDateFieldSpecified
            End Get
            Set
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' RecordRef is a reference type, so Nothing here simply omits hierarchyNode with no flag
        ''' needed.
        ''' </summary>
        Public Property hierarchyNode() As RecordRef
            Get
                Return Me.hierarchyNodeField
            End Get
            Set
                Me.hierarchyNodeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A small record with a name, an inactive flag and the two id attributes, serialized in the
    ''' accounting-lists namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class OtherNameCategory
        Inherits Record
        
        ''' <summary>
        ''' Nothing omits the name element; an empty string writes an empty one.
        ''' </summary>
        Private nameField As String
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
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
        ''' Gates isInactive: after a read, False here means the element was absent, whatever
        ''' isInactive holds.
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
        
        ''' <summary>
        ''' Written as an attribute of the record element, as in the other record classes in this
        ''' file.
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
    ''' A record with a name, a description and two independently flagged Booleans, preferred and
    ''' isInactive.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerMessage
        Inherits Record
        
        Private nameField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Both preferredField and preferredFieldSpecified must be set for the preferred element to
        ''' be sent.
        ''' </summary>
        Private preferredField As Boolean
        
        Private preferredFieldSpecified As Boolean
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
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
        
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        Public Property preferred() As Boolean
            Get
                Return Me.preferredField
            End Get
            Set
                Me.preferredField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: preferred = True with this flag False sends no preferred element; flag True
        ''' with preferred False sends an explicit false.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property preferredSpecified() As Boolean
            Get
                Return Me.preferredFieldSpecified
            End Get
            Set
                Me.preferredFieldSpecified = value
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
        ''' Separate from preferredSpecified, so one Boolean can be sent while the other is left
        ''' out.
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
        
        ''' <summary>
        ''' Nothing leaves the internalId attribute off the element; an empty string writes an empty
        ''' attribute.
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
    ''' A record mixing an enum-typed country, several RecordRef links, a description and two
    ''' flagged Booleans.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class Nexus
        Inherits Record
        
        ''' <summary>
        ''' An enum field, so until it is assigned it holds the zero value of Country, and only
        ''' countryFieldSpecified keeps that value out of the XML.
        ''' </summary>
        Private countryField As Country
        
        Private countryFieldSpecified As Boolean
        
        Private stateField As RecordRef
        
        Private taxAgencyField As RecordRef
        
        Private taxAgencyPstField As RecordRef
        
        Private taxCodeField As RecordRef
        
        Private descriptionField As String
        
        Private parentNexusField As RecordRef
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private taxDateFromFulfillmentField As Boolean
        
        Private taxDateFromFulfillmentFieldSpecified As Boolean
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        ''' <summary>
        ''' Setting country alone is not enough to send it: countrySpecified must also be True.
        ''' </summary>
        Public Property country() As Country
            Get
                Return Me.countryField
            End Get
            Set
                Me.countryField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set to True by XmlSerializer when a country element is read; False after a read means no
        ''' country was supplied.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property countrySpecified() As Boolean
            Get
                Return Me.countryFieldSpecified
            End Get
            Set
                Me.countryFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' State, tax agencies, tax code and parent nexus are all RecordRef links, each omitted
        ''' when Nothing.
        ''' </summary>
        Public Property state() As RecordRef
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        Public Property taxAgency() As RecordRef
            Get
                Return Me.taxAgencyField
            End Get
            Set
                Me.taxAgencyField = value
            End Set
        End Property
        
        Public Property taxAgencyPst() As RecordRef
            Get
                Return Me.taxAgencyPstField
            End Get
            Set
                Me.taxAgencyPstField = value
            End Set
        End Property
        
        Public Property taxCode() As RecordRef
            Get
                Return Me.taxCodeField
            End Get
            Set
                Me.taxCodeField = value
            End Set
        End Property
        
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Refers to another record through a RecordRef; this class itself never checks what it
        ''' points to.
        ''' </summary>
        Public Property parentNexus() As RecordRef
            Get
                Return Me.parentNexusField
            End Get
            Set
                Me.parentNexusField = value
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
        
        ''' <summary>
        ''' A Boolean whose element is written only when taxDateFromFulfillmentSpecified is True.
        ''' </summary>
        Public Property taxDateFromFulfillment() As Boolean
            Get
                Return Me.taxDateFromFulfillmentField
            End Get
            Set
                Me.taxDateFromFulfillmentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Because of XmlIgnore, this flag never appears in the XML; it only decides whether
        ''' taxDateFromFulfillment is written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxDateFromFulfillmentSpecified() As Boolean
            Get
                Return Me.taxDateFromFulfillmentFieldSpecified
            End Get
            Set
                Me.taxDateFromFulfillmentFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an attribute of the nexus element; Nothing omits it.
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
        ''' Serialized as an attribute like internalId; the two are set and read independently of
        ''' each other.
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
