' Defines the data classes that XmlSerializer uses to read and write tax types, tax groups, bins,
' contact roles and serialized inventory item hierarchy versions in the web service's accounting
' lists namespace. Each public property maps to one child element, except members marked as
' attributes or ignored. Optional Boolean, Date and Double values, and country, are each paired
' with an ignored Specified flag, and the serializer writes the element only when that flag is
' true, so callers must set both. Child collections are wrapped in list classes whose replaceAll
' attribute defaults to true. The record classes derive from Record and carry internalId and
' externalId as attributes.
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
    Partial Public Class SerializedInventoryItemHierarchyVersionsList
        
        ''' <summary>
        ''' Backing array for the repeated entries. When serializing, a null array and an empty
        ''' array both produce no child elements, so the XML alone cannot tell them apart.
        ''' </summary>
        Private serializedInventoryItemHierarchyVersionsField() As SerializedInventoryItemHierarchyVersions
        
        ''' <summary>
        ''' Starts as true so that a list read from XML without a replaceAll attribute reports true,
        ''' which matches the DefaultValue declared on the property below.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' XmlElement on an array property writes each entry as a sibling element named
        ''' serializedInventoryItemHierarchyVersions directly inside the list element, with no inner
        ''' wrapper; two entries give two same-named elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("serializedInventoryItemHierarchyVersions")>  _
        Public Property serializedInventoryItemHierarchyVersions() As SerializedInventoryItemHierarchyVersions()
            Get
                Return Me.serializedInventoryItemHierarchyVersionsField
            End Get
            Set
                Me.serializedInventoryItemHierarchyVersionsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Because DefaultValue is true, XmlSerializer writes this attribute only when the value
        ''' differs from it. For example, replaceAll = False emits replaceAll="false", while True
        ''' emits nothing and a reader falls back to the field's initial true.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class SerializedInventoryItemHierarchyVersions
        
        ''' <summary>
        ''' A Boolean cannot be null, so its value alone cannot say whether it was set; the
        ''' isIncludedFieldSpecified flag below carries that.
        ''' </summary>
        Private isIncludedField As Boolean
        
        ''' <summary>
        ''' Set to true by XmlSerializer when an isIncluded element is read; callers must set it
        ''' themselves before writing.
        ''' </summary>
        Private isIncludedFieldSpecified As Boolean
        
        ''' <summary>
        ''' RecordRef is a reference type, so leaving it Nothing is enough to omit the element, and
        ''' no Specified flag is needed.
        ''' </summary>
        Private hierarchyVersionField As RecordRef
        
        ''' <summary>
        ''' Holds DateTime.MinValue until assigned; whether the element is written depends on
        ''' startDateFieldSpecified, not on this value.
        ''' </summary>
        Private startDateField As Date
        
        Private startDateFieldSpecified As Boolean
        
        Private endDateField As Date
        
        Private endDateFieldSpecified As Boolean
        
        Private hierarchyNodeField As RecordRef
        
        ''' <summary>
        ''' XmlSerializer writes isIncluded only when isIncludedSpecified is true. Assigning False
        ''' or True here while the flag stays False sends no element at all.
        ''' </summary>
        Public Property isIncluded() As Boolean
            Get
                Return Me.isIncludedField
            End Get
            Set
                Me.isIncludedField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer recognises the name
        ''' pattern of a property followed by Specified and uses it as the write condition for
        ''' isIncluded.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isIncludedSpecified() As Boolean
            Get
                Return Me.isIncludedFieldSpecified
            End Get
            Set
                Me.isIncludedFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as a child element when not Nothing; its inner content follows RecordRef's own
        ''' mapping.
        ''' </summary>
        Public Property hierarchyVersion() As RecordRef
            Get
                Return Me.hierarchyVersionField
            End Get
            Set
                Me.hierarchyVersionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized as an XML dateTime value, but only when startDateSpecified is true.
        ''' </summary>
        Public Property startDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
                Me.startDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: assigning startDate while leaving this False drops the startDate element from
        ''' the request, and the receiving side sees the field as absent rather than as a date.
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
        
        ''' <summary>
        ''' No check in these classes keeps endDate later than startDate; each date is written
        ''' independently, gated by its own Specified flag.
        ''' </summary>
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same write gate as startDateSpecified, applied to endDate; after reading, it is true
        ''' only if an endDate element was present.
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
        ''' Reference typed, so it is written whenever it is not Nothing, independently of the
        ''' Boolean and Date flags in this class.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class TaxType
        Inherits Record
        
        ''' <summary>
        ''' Strings need no Specified flag; a Nothing value omits the element, while an empty string
        ''' still writes an empty element.
        ''' </summary>
        Private nameField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Value-typed field whose output is controlled by doesNotAddToTotalFieldSpecified.
        ''' </summary>
        Private doesNotAddToTotalField As Boolean
        
        Private doesNotAddToTotalFieldSpecified As Boolean
        
        Private postToItemCostField As Boolean
        
        Private postToItemCostFieldSpecified As Boolean
        
        Private taxInNetAmountField As Boolean
        
        Private taxInNetAmountFieldSpecified As Boolean
        
        Private reverseChargeField As Boolean
        
        Private reverseChargeFieldSpecified As Boolean
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' Wrapper object rather than a bare array, so the list can carry its own replaceAll
        ''' attribute; Nothing omits the whole nexusAccountsList element.
        ''' </summary>
        Private nexusAccountsListField As TaxTypeNexusAccountsList
        
        Private nexusesTaxListField As TaxTypeNexusesTaxList
        
        ''' <summary>
        ''' Paired with countryFieldSpecified, so an assigned country is written only when that flag
        ''' is also set.
        ''' </summary>
        Private countryField As Country
        
        Private countryFieldSpecified As Boolean
        
        ''' <summary>
        ''' Exposed through an XmlAttribute property, so it appears as an attribute on the record
        ''' element, not as a child; Nothing omits it.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        ''' <summary>
        ''' XmlSerializer writes the child elements in the order the properties are declared, so
        ''' reordering these members changes the element order in the XML.
        ''' </summary>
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
        
        ''' <summary>
        ''' Written only when doesNotAddToTotalSpecified is true; False alone is not sent.
        ''' </summary>
        Public Property doesNotAddToTotal() As Boolean
            Get
                Return Me.doesNotAddToTotalField
            End Get
            Set
                Me.doesNotAddToTotalField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set true by the reader when the element was present and false otherwise, letting callers
        ''' tell an explicit False from a missing value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property doesNotAddToTotalSpecified() As Boolean
            Get
                Return Me.doesNotAddToTotalFieldSpecified
            End Get
            Set
                Me.doesNotAddToTotalFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same flag pattern: postToItemCost is serialized only together with
        ''' postToItemCostSpecified = True.
        ''' </summary>
        Public Property postToItemCost() As Boolean
            Get
                Return Me.postToItemCostField
            End Get
            Set
                Me.postToItemCostField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property postToItemCostSpecified() As Boolean
            Get
                Return Me.postToItemCostFieldSpecified
            End Get
            Set
                Me.postToItemCostFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when taxInNetAmountSpecified is true.
        ''' </summary>
        Public Property taxInNetAmount() As Boolean
            Get
                Return Me.taxInNetAmountField
            End Get
            Set
                Me.taxInNetAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxInNetAmountSpecified() As Boolean
            Get
                Return Me.taxInNetAmountFieldSpecified
            End Get
            Set
                Me.taxInNetAmountFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when reverseChargeSpecified is true.
        ''' </summary>
        Public Property reverseCharge() As Boolean
            Get
                Return Me.reverseChargeField
            End Get
            Set
                Me.reverseChargeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property reverseChargeSpecified() As Boolean
            Get
                Return Me.reverseChargeFieldSpecified
            End Get
            Set
                Me.reverseChargeFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when isInactiveSpecified is true; assigning True without the flag leaves
        ''' the record's inactive state unsent.
        ''' </summary>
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
        ''' Assign a TaxTypeNexusAccountsList whose replaceAll attribute describes how its entries
        ''' are applied; leaving it Nothing sends no list.
        ''' </summary>
        Public Property nexusAccountsList() As TaxTypeNexusAccountsList
            Get
                Return Me.nexusAccountsListField
            End Get
            Set
                Me.nexusAccountsListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same wrapper pattern as nexusAccountsList, holding TaxTypeNexusesTax entries.
        ''' </summary>
        Public Property nexusesTaxList() As TaxTypeNexusesTaxList
            Get
                Return Me.nexusesTaxListField
            End Get
            Set
                Me.nexusesTaxListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike the reference-typed properties, this needs countrySpecified as well, or the
        ''' element is skipped.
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
        ''' Flag for country; XmlIgnore keeps it out of the XML and XmlSerializer reads it as the
        ''' write condition.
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
        ''' Written as an attribute named internalId on the TaxType element.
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
        ''' Written as an attribute named externalId; both identifiers are plain strings with no
        ''' format check here.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class TaxTypeNexusAccountsList
        
        ''' <summary>
        ''' Entries appear as repeated taxTypeNexusAccounts elements inside the list element.
        ''' </summary>
        Private taxTypeNexusAccountsField() As TaxTypeNexusAccounts
        
        ''' <summary>
        ''' Initial true mirrors the DefaultValue on replaceAll, so an absent attribute reads as
        ''' true.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Each array entry becomes one taxTypeNexusAccounts element with no extra wrapper; a null
        ''' array writes none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("taxTypeNexusAccounts")>  _
        Public Property taxTypeNexusAccounts() As TaxTypeNexusAccounts()
            Get
                Return Me.taxTypeNexusAccountsField
            End Get
            Set
                Me.taxTypeNexusAccountsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Only False is written, as replaceAll="false"; True is the default and is omitted.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class TaxTypeNexusAccounts
        
        ''' <summary>
        ''' All three members of this class are RecordRef references, so none needs a Specified
        ''' flag; each is omitted when Nothing.
        ''' </summary>
        Private nexusField As RecordRef
        
        Private payablesAccountField As RecordRef
        
        Private receivablesAccountField As RecordRef
        
        ''' <summary>
        ''' Serialized as the nexus child element of a taxTypeNexusAccounts entry.
        ''' </summary>
        Public Property nexus() As RecordRef
            Get
                Return Me.nexusField
            End Get
            Set
                Me.nexusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Omitted when Nothing; nothing here requires it to be set together with
        ''' receivablesAccount.
        ''' </summary>
        Public Property payablesAccount() As RecordRef
            Get
                Return Me.payablesAccountField
            End Get
            Set
                Me.payablesAccountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Omitted when Nothing, independently of payablesAccount.
        ''' </summary>
        Public Property receivablesAccount() As RecordRef
            Get
                Return Me.receivablesAccountField
            End Get
            Set
                Me.receivablesAccountField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class TaxTypeNexusesTaxList
        
        ''' <summary>
        ''' Entries appear as repeated nexusesTax elements inside the list element.
        ''' </summary>
        Private nexusesTaxField() As TaxTypeNexusesTax
        
        ''' <summary>
        ''' Initial true mirrors the DefaultValue on replaceAll, so an absent attribute reads as
        ''' true.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' The element name for each entry is nexusesTax, not the class name TaxTypeNexusesTax.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("nexusesTax")>  _
        Public Property nexusesTax() As TaxTypeNexusesTax()
            Get
                Return Me.nexusesTaxField
            End Get
            Set
                Me.nexusesTaxField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Only False is written; True is the default and is left out of the XML.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class TaxTypeNexusesTax
        
        ''' <summary>
        ''' This class has only references and strings, so every member is omitted simply by leaving
        ''' it Nothing.
        ''' </summary>
        Private nexusField As RecordRef
        
        Private descriptionField As String
        
        Private saleTaxAcctField As RecordRef
        
        Private purchTaxAcctField As RecordRef
        
        Public Property nexus() As RecordRef
            Get
                Return Me.nexusField
            End Get
            Set
                Me.nexusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Free text with no length or content check in this class.
        ''' </summary>
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as saleTaxAcct when not Nothing.
        ''' </summary>
        Public Property saleTaxAcct() As RecordRef
            Get
                Return Me.saleTaxAcctField
            End Get
            Set
                Me.saleTaxAcctField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as purchTaxAcct when not Nothing.
        ''' </summary>
        Public Property purchTaxAcct() As RecordRef
            Get
                Return Me.purchTaxAcctField
            End Get
            Set
                Me.purchTaxAcctField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class TaxGroup
        Inherits Record
        
        ''' <summary>
        ''' Plain string, omitted when Nothing and written as an empty element when empty.
        ''' </summary>
        Private itemIdField As String
        
        Private descriptionField As String
        
        Private stateField As String
        
        ''' <summary>
        ''' Backing array for subsidiaryList, serialized with a wrapper element as described on the
        ''' property.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        Private taxitem1Field As RecordRef
        
        ''' <summary>
        ''' Kept as text, so nothing here parses or checks it as a number.
        ''' </summary>
        Private unitprice1Field As String
        
        Private taxitem2Field As RecordRef
        
        Private unitprice2Field As String
        
        Private piggybackField As Boolean
        
        Private piggybackFieldSpecified As Boolean
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' Double default is 0, so a zero rate and an unset rate look the same here;
        ''' rateFieldSpecified tells them apart.
        ''' </summary>
        Private rateField As Double
        
        Private rateFieldSpecified As Boolean
        
        ''' <summary>
        ''' A RecordRef here, whereas TaxGroupTaxItem declares its taxType as a String; values
        ''' cannot be copied between the two directly.
        ''' </summary>
        Private taxTypeField As RecordRef
        
        Private includeChildrenField As Boolean
        
        Private includeChildrenFieldSpecified As Boolean
        
        Private countyField As String
        
        Private cityField As String
        
        Private zipField As String
        
        Private nexusCountryField As RecordRef
        
        Private isDefaultField As Boolean
        
        Private isDefaultFieldSpecified As Boolean
        
        ''' <summary>
        ''' Wrapper for the group's item entries, carrying its own replaceAll attribute.
        ''' </summary>
        Private taxItemListField As TaxGroupTaxItemList
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        ''' <summary>
        ''' Written as the itemId element when not Nothing.
        ''' </summary>
        Public Property itemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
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
        ''' Plain string, with no format check in this class.
        ''' </summary>
        Public Property state() As String
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArrayItem writes a subsidiaryList wrapper element containing one recordRef element
        ''' per entry, in the core namespace instead of this class's namespace. IsNullable false
        ''' means Nothing entries are not written as nil elements.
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
        ''' First of two RecordRef and price pairs; each property is written independently, with no
        ''' check that the pairs are filled together.
        ''' </summary>
        Public Property taxitem1() As RecordRef
            Get
                Return Me.taxitem1Field
            End Get
            Set
                Me.taxitem1Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as text exactly as assigned; Option Strict Off permits implicit conversion on
        ''' assignment, so a numeric value would be stored through its string form.
        ''' </summary>
        Public Property unitprice1() As String
            Get
                Return Me.unitprice1Field
            End Get
            Set
                Me.unitprice1Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' Second RecordRef, omitted when Nothing.
        ''' </summary>
        Public Property taxitem2() As RecordRef
            Get
                Return Me.taxitem2Field
            End Get
            Set
                Me.taxitem2Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same text handling as unitprice1.
        ''' </summary>
        Public Property unitprice2() As String
            Get
                Return Me.unitprice2Field
            End Get
            Set
                Me.unitprice2Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when piggybackSpecified is true.
        ''' </summary>
        Public Property piggyback() As Boolean
            Get
                Return Me.piggybackField
            End Get
            Set
                Me.piggybackField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set by the reader when a piggyback element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property piggybackSpecified() As Boolean
            Get
                Return Me.piggybackFieldSpecified
            End Get
            Set
                Me.piggybackFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when isInactiveSpecified is true.
        ''' </summary>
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
        ''' Example: rate = 8.25 with rateSpecified left False produces no rate element; set
        ''' rateSpecified = True to send 8.25. A rate of 0 is sent the same way, only with the flag.
        ''' </summary>
        Public Property rate() As Double
            Get
                Return Me.rateField
            End Get
            Set
                Me.rateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Write gate for rate; after deserializing, true only if the element existed.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property rateSpecified() As Boolean
            Get
                Return Me.rateFieldSpecified
            End Get
            Set
                Me.rateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reference to another record; omitted when Nothing.
        ''' </summary>
        Public Property taxType() As RecordRef
            Get
                Return Me.taxTypeField
            End Get
            Set
                Me.taxTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when includeChildrenSpecified is true.
        ''' </summary>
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
        
        ''' <summary>
        ''' county, city and zip are independent strings, each omitted when Nothing.
        ''' </summary>
        Public Property county() As String
            Get
                Return Me.countyField
            End Get
            Set
                Me.countyField = value
            End Set
        End Property
        
        Public Property city() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        Public Property zip() As String
            Get
                Return Me.zipField
            End Get
            Set
                Me.zipField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A RecordRef rather than the Country type that TaxType uses for its country.
        ''' </summary>
        Public Property nexusCountry() As RecordRef
            Get
                Return Me.nexusCountryField
            End Get
            Set
                Me.nexusCountryField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when isDefaultSpecified is true; the class does not prevent several groups
        ''' from having it set.
        ''' </summary>
        Public Property isDefault() As Boolean
            Get
                Return Me.isDefaultField
            End Get
            Set
                Me.isDefaultField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isDefaultSpecified() As Boolean
            Get
                Return Me.isDefaultFieldSpecified
            End Get
            Set
                Me.isDefaultFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assign a TaxGroupTaxItemList; Nothing omits the whole taxItemList element.
        ''' </summary>
        Public Property taxItemList() As TaxGroupTaxItemList
            Get
                Return Me.taxItemListField
            End Get
            Set
                Me.taxItemListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Attribute on the TaxGroup element rather than a child element.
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
        ''' Attribute on the TaxGroup element; omitted when Nothing.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class TaxGroupTaxItemList
        
        ''' <summary>
        ''' Entries appear as repeated taxItem elements inside the list element.
        ''' </summary>
        Private taxItemField() As TaxGroupTaxItem
        
        ''' <summary>
        ''' Initial true mirrors the DefaultValue on replaceAll.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Each array entry becomes one taxItem element with no extra wrapper.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("taxItem")>  _
        Public Property taxItem() As TaxGroupTaxItem()
            Get
                Return Me.taxItemField
            End Get
            Set
                Me.taxItemField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only as replaceAll="false"; the default True is omitted.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class TaxGroupTaxItem
        
        ''' <summary>
        ''' Reference to a record; omitted when Nothing.
        ''' </summary>
        Private taxNameField As RecordRef
        
        ''' <summary>
        ''' Double with a Specified flag, so 0 and unset can be told apart only through
        ''' rateFieldSpecified.
        ''' </summary>
        Private rateField As Double
        
        Private rateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same pairing as rate: basisFieldSpecified decides whether basis is sent.
        ''' </summary>
        Private basisField As Double
        
        Private basisFieldSpecified As Boolean
        
        ''' <summary>
        ''' Held as a plain string here, unlike the RecordRef taxType on TaxGroup.
        ''' </summary>
        Private taxTypeField As String
        
        Public Property taxName() As RecordRef
            Get
                Return Me.taxNameField
            End Get
            Set
                Me.taxNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when rateSpecified is true.
        ''' </summary>
        Public Property rate() As Double
            Get
                Return Me.rateField
            End Get
            Set
                Me.rateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property rateSpecified() As Boolean
            Get
                Return Me.rateFieldSpecified
            End Get
            Set
                Me.rateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when basisSpecified is true; for example, basis = 0 with the flag set
        ''' writes a basis element holding 0.
        ''' </summary>
        Public Property basis() As Double
            Get
                Return Me.basisField
            End Get
            Set
                Me.basisField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set by the reader when a basis element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property basisSpecified() As Boolean
            Get
                Return Me.basisFieldSpecified
            End Get
            Set
                Me.basisFieldSpecified = value
            End Set
        End Property
        
        Public Property taxType() As String
            Get
                Return Me.taxTypeField
            End Get
            Set
                Me.taxTypeField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class Bin
        Inherits Record
        
        ''' <summary>
        ''' Plain string, with no format check in this class.
        ''' </summary>
        Private binNumberField As String
        
        ''' <summary>
        ''' Reference to a record, omitted when Nothing.
        ''' </summary>
        Private locationField As RecordRef
        
        Private memoField As String
        
        ''' <summary>
        ''' Paired with isInactiveFieldSpecified like the other Boolean fields.
        ''' </summary>
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' Backing array for customFieldList, serialized with a wrapper element.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        Public Property binNumber() As String
            Get
                Return Me.binNumberField
            End Get
            Set
                Me.binNumberField = value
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
        
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when isInactiveSpecified is true.
        ''' </summary>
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
        ''' XmlArrayItem writes a customFieldList wrapper element holding one customField element
        ''' per entry, in the core namespace. The declared item type is CustomFieldRef, so
        ''' XmlSerializer can write a derived type only when that type is known to it, for example
        ''' through XmlInclude on CustomFieldRef.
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
        ''' Attribute on the Bin element; omitted when Nothing.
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
        ''' Attribute on the Bin element; omitted when Nothing.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ContactRole
        Inherits Record
        
        ''' <summary>
        ''' Plain string, omitted when Nothing.
        ''' </summary>
        Private nameField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Paired with isInactiveFieldSpecified.
        ''' </summary>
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
        
        ''' <summary>
        ''' Written only when isInactiveSpecified is true.
        ''' </summary>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set by the reader when an isInactive element was present.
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
        ''' Attribute on the ContactRole element rather than a child element.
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
        ''' Attribute on the ContactRole element; omitted when Nothing.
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
