' Maps item records and their hierarchy-version lists to and from SOAP XML through XmlSerializer.
' Each class holds private backing fields behind plain get/set properties, and the serializer
' reads and writes those properties to build or fill XML elements and attributes. Value-type
' members are written only while their paired ...Specified flag is True, and reference members are
' written only while they are not Nothing. NonInventoryPurchaseItem points to
' NonInventoryPurchaseItemHierarchyVersionsList, which holds an array of
' NonInventoryPurchaseItemHierarchyVersions entries, and the sale-item list and entry pair have
' the same shape. No property validates or converts its value, so every check is left to the
' caller or the receiving side.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace com.netsuite.webservices
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class NonInventorySaleItemHierarchyVersionsList
        
        ''' <summary>
        ''' Backing array for the entries. The property below uses XmlElement rather than XmlArray,
        ''' so each entry is written as a repeated sibling element directly inside the list element,
        ''' with no inner wrapper. A Nothing array writes no entries.
        ''' </summary>
        Private nonInventorySaleItemHierarchyVersionsField() As NonInventorySaleItemHierarchyVersions
        
        ''' <summary>
        ''' Starts as True, so a parsed list whose XML lacks the replaceAll attribute still reads
        ''' True. With DefaultValue(true) on the property, the serializer skips the attribute while
        ''' the value is True, so only replaceAll="false" ever appears in the output. Example:
        ''' leaving the flag alone sends no attribute, and setting it to False sends
        ''' replaceAll="false".
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("nonInventorySaleItemHierarchyVersions")>  _
        Public Property nonInventorySaleItemHierarchyVersions() As NonInventorySaleItemHierarchyVersions()
            Get
                ' Returns the stored array itself, not a copy, so changing an entry through the
                ' returned array changes what the next serialization writes.
                Return Me.nonInventorySaleItemHierarchyVersionsField
            End Get
            Set
                ' Keeps the caller's array reference as it is, with no copy, length check or null
                ' check. Nothing means no entries are written.
                Me.nonInventorySaleItemHierarchyVersionsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' Returns the flag without regard to the array, so a True flag with an empty or
                ' Nothing array comes back unchanged.
                Return Me.replaceAllField
            End Get
            Set
                ' Assigning True again matches the declared default, which puts the attribute back
                ' to being left out of the XML.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class NonInventorySaleItemHierarchyVersions
        
        ''' <summary>
        ''' Holds the inclusion value. As a Boolean it starts False, and without the flag below that
        ''' default cannot be told apart from an explicit False.
        ''' </summary>
        Private isIncludedField As Boolean
        
        ''' <summary>
        ''' Controls whether isIncluded is written: the serializer emits the element only while this
        ''' is True, and sets it True when it reads the element. Example: isIncluded=False with this
        ''' flag True writes a false element, while leaving the flag False omits the element
        ''' entirely.
        ''' </summary>
        Private isIncludedFieldSpecified As Boolean
        
        ''' <summary>
        ''' A reference field, so it needs no Specified partner. Nothing leaves the hierarchyVersion
        ''' element out, and any instance is written as a nested element.
        ''' </summary>
        Private hierarchyVersionField As RecordRef
        
        ''' <summary>
        ''' Unset, this holds Date's default of DateTime.MinValue. That value is sent only if
        ''' startDateSpecified is True, so forgetting the flag keeps the date out of the XML.
        ''' </summary>
        Private startDateField As Date
        
        ''' <summary>
        ''' Presence flag for startDate. After a read it is True only when the incoming XML
        ''' contained a startDate element.
        ''' </summary>
        Private startDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same pattern as startDate: the serializer ignores the value unless endDateSpecified is
        ''' True. Nothing here checks that endDate falls after startDate.
        ''' </summary>
        Private endDateField As Date
        
        ''' <summary>
        ''' Set this True together with endDate. Otherwise an assigned end date is silently dropped
        ''' when the object is written.
        ''' </summary>
        Private endDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' A reference field, so Nothing omits the hierarchyNode element and no separate presence
        ''' flag exists.
        ''' </summary>
        Private hierarchyNodeField As RecordRef
        
        '''<remarks/>
        Public Property isIncluded() As Boolean
            Get
                Return Me.isIncludedField
            End Get
            Set
                ' Assigning isIncluded does not touch isIncludedSpecified, so the caller must set
                ' both before sending.
                Me.isIncludedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isIncludedSpecified() As Boolean
            Get
                Return Me.isIncludedFieldSpecified
            End Get
            Set
                ' Clearing this after a read drops isIncluded from the next write, even though the
                ' Boolean keeps its value.
                Me.isIncludedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hierarchyVersion() As RecordRef
            Get
                Return Me.hierarchyVersionField
            End Get
            Set
                Me.hierarchyVersionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property startDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
                ' Storing a date does not mark it as present; startDateSpecified must be set
                ' separately.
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
                ' Setting this True while startDate is still unset sends DateTime.MinValue as the
                ' start date.
                Me.startDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                ' As with startDate, the value is stored with no range or ordering check.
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
                ' Turning this off removes endDate from the output without clearing the stored
                ' value.
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hierarchyNode() As RecordRef
            Get
                Return Me.hierarchyNodeField
            End Get
            Set
                ' Stores the reference without copying, so edits made to that RecordRef after
                ' assignment are seen on serialization.
                Me.hierarchyNodeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class NonInventoryPurchaseItem
        Inherits Record
        
        ''' <summary>
        ''' Backing field for createdDate. Because the class inherits Record, an instance can be
        ''' passed wherever a Record is accepted. The serializer reaches this field only through the
        ''' public property.
        ''' </summary>
        Private createdDateField As Date
        
        ''' <summary>
        ''' Presence flag for createdDate. The serializer sets it True when it reads a createdDate
        ''' element, and it must be True for the value to be written back.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Like createdDate, this Date defaults to DateTime.MinValue and is written only while its
        ''' Specified flag below is True.
        ''' </summary>
        Private lastModifiedDateField As Date
        
        Private lastModifiedDateFieldSpecified As Boolean
        
        Private purchaseDescriptionField As String
        
        ''' <summary>
        ''' A Double that defaults to 0. With costSpecified False no cost element is written, so a
        ''' cost of 0 is sent only when the flag is True. Example: cost=12.5 with the flag left
        ''' False sends nothing for cost.
        ''' </summary>
        Private costField As Double
        
        ''' <summary>
        ''' Tells an unset cost apart from a real 0. On read it becomes True only if the XML held a
        ''' cost element.
        ''' </summary>
        Private costFieldSpecified As Boolean
        
        Private costUnitsField As String
        
        ''' <summary>
        ''' RecordRef fields like this one are omitted when Nothing and written as nested elements
        ''' when set. They have no Specified partner.
        ''' </summary>
        Private expenseAccountField As RecordRef
        
        Private issueProductField As RecordRef
        
        Private isTaxableField As Boolean
        
        Private isTaxableFieldSpecified As Boolean
        
        ''' <summary>
        ''' An enum field that starts at the zero value of ItemMatrixType. It reaches the XML only
        ''' when matrixTypeSpecified is True, so that starting value is never sent by accident.
        ''' </summary>
        Private matrixTypeField As ItemMatrixType
        
        ''' <summary>
        ''' Must be True for matrixType to be written. The serializer also sets it True when it
        ''' reads matrixType.
        ''' </summary>
        Private matrixTypeFieldSpecified As Boolean
        
        Private unitsTypeField As RecordRef
        
        Private purchaseUnitField As RecordRef
        
        Private customFormField As RecordRef
        
        ''' <summary>
        ''' itemId, upcCode and displayName are Strings stored as given. Nothing omits each element,
        ''' and no length or format check is made.
        ''' </summary>
        Private itemIdField As String
        
        Private upcCodeField As String
        
        Private displayNameField As String
        
        ''' <summary>
        ''' includeChildren uses the Boolean-plus-Specified pattern: False and absent look the same
        ''' in the field, so the flag records which one applies.
        ''' </summary>
        Private includeChildrenField As Boolean
        
        Private includeChildrenFieldSpecified As Boolean
        
        ''' <summary>
        ''' vendorName is independent of the vendor RecordRef further down; setting one does not
        ''' fill in the other.
        ''' </summary>
        Private vendorNameField As String
        
        Private parentField As RecordRef
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' Stored as plain text; nothing in this class expands or checks the template.
        ''' </summary>
        Private matrixItemNameTemplateField As String
        
        Private availableToPartnersField As Boolean
        
        Private availableToPartnersFieldSpecified As Boolean
        
        Private departmentField As RecordRef
        
        ''' <summary>
        ''' Backing field for the property declared as [class]. The brackets escape the Visual Basic
        ''' keyword, and the serializer uses the bare name class for the element.
        ''' </summary>
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Array behind subsidiaryList. The XmlArrayItem setting writes one subsidiaryList wrapper
        ''' holding a recordRef element per entry, in the core platform namespace rather than this
        ''' class's namespace. Because IsNullable is false, null entries are not written.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        Private taxScheduleField As RecordRef
        
        Private deferralAccountField As RecordRef
        
        Private amortizationTemplateField As RecordRef
        
        ''' <summary>
        ''' residual is carried as a String, not a number, so any text is accepted and passed
        ''' through unchanged.
        ''' </summary>
        Private residualField As String
        
        ''' <summary>
        ''' A Long that, like the other value-type members, is sent only when
        ''' amortizationPeriodSpecified is True. At the default of 0 with the flag False, no element
        ''' is written.
        ''' </summary>
        Private amortizationPeriodField As Long
        
        Private amortizationPeriodFieldSpecified As Boolean
        
        ''' <summary>
        ''' isFulfillable and generateAccruals below both use the Boolean-plus-Specified pairing,
        ''' and each flag must be set on its own.
        ''' </summary>
        Private isFulfillableField As Boolean
        
        Private isFulfillableFieldSpecified As Boolean
        
        Private generateAccrualsField As Boolean
        
        Private generateAccrualsFieldSpecified As Boolean
        
        ''' <summary>
        ''' A nested list object. Nothing omits it; when it is set, its own members decide what
        ''' appears inside it.
        ''' </summary>
        Private accountingBookDetailListField As ItemAccountingBookDetailList
        
        Private costCategoryField As RecordRef
        
        ''' <summary>
        ''' The six Double members from here through receiptQuantityDiff each pair with their own
        ''' Specified flag, so setting one value sends only that element. Example:
        ''' purchaseOrderQuantity=5 with its flag True, and purchaseOrderAmount left alone, writes a
        ''' single purchaseOrderQuantity element.
        ''' </summary>
        Private purchaseOrderQuantityField As Double
        
        ''' <summary>
        ''' Becomes True on read only if a purchaseOrderQuantity element arrived. Checking it tells
        ''' a received 0 apart from a missing value.
        ''' </summary>
        Private purchaseOrderQuantityFieldSpecified As Boolean
        
        Private purchaseOrderAmountField As Double
        
        Private purchaseOrderAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' No code relates this value to purchaseOrderQuantity or receiptQuantity; it is stored and
        ''' sent exactly as assigned.
        ''' </summary>
        Private purchaseOrderQuantityDiffField As Double
        
        Private purchaseOrderQuantityDiffFieldSpecified As Boolean
        
        Private receiptQuantityField As Double
        
        Private receiptQuantityFieldSpecified As Boolean
        
        Private receiptAmountField As Double
        
        Private receiptAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Like purchaseOrderQuantityDiff, this value is not computed here from the receipt
        ''' members. Whatever the caller or the incoming XML supplies is kept.
        ''' </summary>
        Private receiptQuantityDiffField As Double
        
        Private receiptQuantityDiffFieldSpecified As Boolean
        
        ''' <summary>
        ''' currency is a plain String with no Specified flag, so Nothing omits it and any assigned
        ''' string is written.
        ''' </summary>
        Private currencyField As String
        
        ''' <summary>
        ''' Written as an itemOptionsList wrapper containing one itemOptions element per entry, in
        ''' this class's namespace. A Nothing array omits the wrapper.
        ''' </summary>
        Private itemOptionsListField() As RecordRef
        
        ''' <summary>
        ''' Same array shape as itemOptionsList, but with matrixOption items of type
        ''' SelectCustomFieldRef. Null entries are skipped rather than written as nil.
        ''' </summary>
        Private matrixOptionListField() As SelectCustomFieldRef
        
        Private itemVendorListField As ItemVendorList
        
        ''' <summary>
        ''' purchaseTaxCode and salesTaxCode are separate references. Neither is derived here from
        ''' isTaxable or taxSchedule.
        ''' </summary>
        Private purchaseTaxCodeField As RecordRef
        
        Private salesTaxCodeField As RecordRef
        
        Private translationsListField As TranslationList
        
        Private vendorField As RecordRef
        
        ''' <summary>
        ''' Holds the purchase-side list wrapper declared later in this file. Through it the item
        ''' carries its hierarchy-version entries and the replaceAll attribute.
        ''' </summary>
        Private hierarchyVersionsListField As NonInventoryPurchaseItemHierarchyVersionsList
        
        Private consumptionUnitField As RecordRef
        
        ''' <summary>
        ''' The three variance-account references are independent RecordRef fields, and each is
        ''' omitted when Nothing.
        ''' </summary>
        Private billQtyVarianceAcctField As RecordRef
        
        Private billPriceVarianceAcctField As RecordRef
        
        Private billExchRateVarianceAcctField As RecordRef
        
        ''' <summary>
        ''' Custom fields are written as a customFieldList wrapper, with each entry as a customField
        ''' element in the core platform namespace.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' internalId and externalId are written as XML attributes on the item element, not as
        ''' child elements. A Nothing string leaves the attribute off.
        ''' </summary>
        Private internalIdField As String
        
        ''' <summary>
        ''' No check keeps externalId distinct from internalId; both are stored as given.
        ''' </summary>
        Private externalIdField As String
        
        '''<remarks/>
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                ' Assigning createdDate leaves createdDateSpecified as it was. On a new object the
                ' date therefore stays out of the XML until the flag is set.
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
        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property purchaseDescription() As String
            Get
                Return Me.purchaseDescriptionField
            End Get
            Set
                Me.purchaseDescriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cost() As Double
            Get
                Return Me.costField
            End Get
            Set
                ' Negative or NaN values are stored as given; no range check is applied here.
                Me.costField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property costSpecified() As Boolean
            Get
                Return Me.costFieldSpecified
            End Get
            Set
                Me.costFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property costUnits() As String
            Get
                Return Me.costUnitsField
            End Get
            Set
                Me.costUnitsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property expenseAccount() As RecordRef
            Get
                Return Me.expenseAccountField
            End Get
            Set
                Me.expenseAccountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property issueProduct() As RecordRef
            Get
                Return Me.issueProductField
            End Get
            Set
                Me.issueProductField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isTaxable() As Boolean
            Get
                Return Me.isTaxableField
            End Get
            Set
                Me.isTaxableField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isTaxableSpecified() As Boolean
            Get
                Return Me.isTaxableFieldSpecified
            End Get
            Set
                Me.isTaxableFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property matrixType() As ItemMatrixType
            Get
                Return Me.matrixTypeField
            End Get
            Set
                ' Stores the enum value without validation. matrixTypeSpecified must still be set
                ' for it to be sent.
                Me.matrixTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property matrixTypeSpecified() As Boolean
            Get
                Return Me.matrixTypeFieldSpecified
            End Get
            Set
                Me.matrixTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property unitsType() As RecordRef
            Get
                Return Me.unitsTypeField
            End Get
            Set
                Me.unitsTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property purchaseUnit() As RecordRef
            Get
                Return Me.purchaseUnitField
            End Get
            Set
                Me.purchaseUnitField = value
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
        Public Property itemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property upcCode() As String
            Get
                Return Me.upcCodeField
            End Get
            Set
                Me.upcCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property includeChildren() As Boolean
            Get
                Return Me.includeChildrenField
            End Get
            Set
                Me.includeChildrenField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property includeChildrenSpecified() As Boolean
            Get
                Return Me.includeChildrenFieldSpecified
            End Get
            Set
                Me.includeChildrenFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vendorName() As String
            Get
                Return Me.vendorNameField
            End Get
            Set
                Me.vendorNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property parent() As RecordRef
            Get
                Return Me.parentField
            End Get
            Set
                Me.parentField = value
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
        Public Property matrixItemNameTemplate() As String
            Get
                Return Me.matrixItemNameTemplateField
            End Get
            Set
                Me.matrixItemNameTemplateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property availableToPartners() As Boolean
            Get
                Return Me.availableToPartnersField
            End Get
            Set
                Me.availableToPartnersField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property availableToPartnersSpecified() As Boolean
            Get
                Return Me.availableToPartnersFieldSpecified
            End Get
            Set
                Me.availableToPartnersFieldSpecified = value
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
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                ' Stores the reference directly, like the other RecordRef setters in this class.
                Me.classField = value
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
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property subsidiaryList() As RecordRef()
            Get
                Return Me.subsidiaryListField
            End Get
            Set
                ' Keeps the array reference without copying, so later edits to it by the caller
                ' change the serialized subsidiaryList.
                Me.subsidiaryListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property taxSchedule() As RecordRef
            Get
                Return Me.taxScheduleField
            End Get
            Set
                Me.taxScheduleField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property deferralAccount() As RecordRef
            Get
                Return Me.deferralAccountField
            End Get
            Set
                Me.deferralAccountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property amortizationTemplate() As RecordRef
            Get
                Return Me.amortizationTemplateField
            End Get
            Set
                Me.amortizationTemplateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property residual() As String
            Get
                Return Me.residualField
            End Get
            Set
                Me.residualField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property amortizationPeriod() As Long
            Get
                Return Me.amortizationPeriodField
            End Get
            Set
                ' Any Long value is accepted; negative or zero periods are not rejected.
                Me.amortizationPeriodField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amortizationPeriodSpecified() As Boolean
            Get
                Return Me.amortizationPeriodFieldSpecified
            End Get
            Set
                Me.amortizationPeriodFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isFulfillable() As Boolean
            Get
                Return Me.isFulfillableField
            End Get
            Set
                Me.isFulfillableField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isFulfillableSpecified() As Boolean
            Get
                Return Me.isFulfillableFieldSpecified
            End Get
            Set
                Me.isFulfillableFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property generateAccruals() As Boolean
            Get
                Return Me.generateAccrualsField
            End Get
            Set
                Me.generateAccrualsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property generateAccrualsSpecified() As Boolean
            Get
                Return Me.generateAccrualsFieldSpecified
            End Get
            Set
                Me.generateAccrualsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property accountingBookDetailList() As ItemAccountingBookDetailList
            Get
                Return Me.accountingBookDetailListField
            End Get
            Set
                Me.accountingBookDetailListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property costCategory() As RecordRef
            Get
                Return Me.costCategoryField
            End Get
            Set
                Me.costCategoryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property purchaseOrderQuantity() As Double
            Get
                Return Me.purchaseOrderQuantityField
            End Get
            Set
                Me.purchaseOrderQuantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property purchaseOrderQuantitySpecified() As Boolean
            Get
                Return Me.purchaseOrderQuantityFieldSpecified
            End Get
            Set
                Me.purchaseOrderQuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property purchaseOrderAmount() As Double
            Get
                Return Me.purchaseOrderAmountField
            End Get
            Set
                Me.purchaseOrderAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property purchaseOrderAmountSpecified() As Boolean
            Get
                Return Me.purchaseOrderAmountFieldSpecified
            End Get
            Set
                Me.purchaseOrderAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property purchaseOrderQuantityDiff() As Double
            Get
                Return Me.purchaseOrderQuantityDiffField
            End Get
            Set
                Me.purchaseOrderQuantityDiffField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property purchaseOrderQuantityDiffSpecified() As Boolean
            Get
                Return Me.purchaseOrderQuantityDiffFieldSpecified
            End Get
            Set
                Me.purchaseOrderQuantityDiffFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property receiptQuantity() As Double
            Get
                Return Me.receiptQuantityField
            End Get
            Set
                Me.receiptQuantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property receiptQuantitySpecified() As Boolean
            Get
                Return Me.receiptQuantityFieldSpecified
            End Get
            Set
                Me.receiptQuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property receiptAmount() As Double
            Get
                Return Me.receiptAmountField
            End Get
            Set
                Me.receiptAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property receiptAmountSpecified() As Boolean
            Get
                Return Me.receiptAmountFieldSpecified
            End Get
            Set
                Me.receiptAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property receiptQuantityDiff() As Double
            Get
                Return Me.receiptQuantityDiffField
            End Get
            Set
                Me.receiptQuantityDiffField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property receiptQuantityDiffSpecified() As Boolean
            Get
                Return Me.receiptQuantityDiffFieldSpecified
            End Get
            Set
                Me.receiptQuantityDiffFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property currency() As String
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("itemOptions", IsNullable:=false)>  _
        Public Property itemOptionsList() As RecordRef()
            Get
                Return Me.itemOptionsListField
            End Get
            Set
                ' Assigning a new array replaces all option entries at once; nothing merges the
                ' new entries with the old ones.
                Me.itemOptionsListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("matrixOption", IsNullable:=false)>  _
        Public Property matrixOptionList() As SelectCustomFieldRef()
            Get
                Return Me.matrixOptionListField
            End Get
            Set
                Me.matrixOptionListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property itemVendorList() As ItemVendorList
            Get
                Return Me.itemVendorListField
            End Get
            Set
                Me.itemVendorListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property purchaseTaxCode() As RecordRef
            Get
                Return Me.purchaseTaxCodeField
            End Get
            Set
                Me.purchaseTaxCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property salesTaxCode() As RecordRef
            Get
                Return Me.salesTaxCodeField
            End Get
            Set
                Me.salesTaxCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property translationsList() As TranslationList
            Get
                Return Me.translationsListField
            End Get
            Set
                Me.translationsListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vendor() As RecordRef
            Get
                Return Me.vendorField
            End Get
            Set
                Me.vendorField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hierarchyVersionsList() As NonInventoryPurchaseItemHierarchyVersionsList
            Get
                Return Me.hierarchyVersionsListField
            End Get
            Set
                ' Setting Nothing removes the whole hierarchy-versions block, including the
                ' replaceAll attribute, from the next write.
                Me.hierarchyVersionsListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property consumptionUnit() As RecordRef
            Get
                Return Me.consumptionUnitField
            End Get
            Set
                Me.consumptionUnitField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property billQtyVarianceAcct() As RecordRef
            Get
                Return Me.billQtyVarianceAcctField
            End Get
            Set
                Me.billQtyVarianceAcctField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property billPriceVarianceAcct() As RecordRef
            Get
                Return Me.billPriceVarianceAcctField
            End Get
            Set
                Me.billPriceVarianceAcctField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property billExchRateVarianceAcct() As RecordRef
            Get
                Return Me.billExchRateVarianceAcctField
            End Get
            Set
                Me.billExchRateVarianceAcctField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                ' Storing Nothing omits the customFieldList wrapper, while an empty array writes
                ' an empty wrapper.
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
                ' internalId is stored as text; nothing here checks that it is numeric or
                ' non-empty.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class NonInventoryPurchaseItemHierarchyVersionsList
        
        ''' <summary>
        ''' Entries for the purchase item's hierarchy versions. As with the sale-side list,
        ''' XmlElement makes each entry a repeated sibling element with no inner wrapper.
        ''' </summary>
        Private nonInventoryPurchaseItemHierarchyVersionsField() As NonInventoryPurchaseItemHierarchyVersions
        
        ''' <summary>
        ''' Starting at True, together with DefaultValue(true), means the replaceAll attribute is
        ''' written only when False. A parsed list that lacks the attribute reads back True.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("nonInventoryPurchaseItemHierarchyVersions")>  _
        Public Property nonInventoryPurchaseItemHierarchyVersions() As NonInventoryPurchaseItemHierarchyVersions()
            Get
                Return Me.nonInventoryPurchaseItemHierarchyVersionsField
            End Get
            Set
                ' Stores the array reference as given; null entries inside it are not filtered out
                ' here.
                Me.nonInventoryPurchaseItemHierarchyVersionsField = value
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
                ' Setting False makes the serializer emit replaceAll="false", and setting True
                ' again drops the attribute.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class NonInventoryPurchaseItemHierarchyVersions
        
        ''' <summary>
        ''' Has the same fields as NonInventorySaleItemHierarchyVersions. The two types are not
        ''' related by inheritance, so an entry of one type cannot be placed in the other type's
        ''' list.
        ''' </summary>
        Private isIncludedField As Boolean
        
        ''' <summary>
        ''' Must be True for isIncluded to be sent. A read sets it True when isIncluded was present.
        ''' </summary>
        Private isIncludedFieldSpecified As Boolean
        
        ''' <summary>
        ''' Nothing omits hierarchyVersion; an assigned RecordRef is written as a nested element.
        ''' </summary>
        Private hierarchyVersionField As RecordRef
        
        ''' <summary>
        ''' The Date default, DateTime.MinValue, is never sent unless startDateSpecified is set
        ''' True.
        ''' </summary>
        Private startDateField As Date
        
        ''' <summary>
        ''' After a read, False here means the incoming entry had no startDate element, whatever
        ''' startDate holds.
        ''' </summary>
        Private startDateFieldSpecified As Boolean
        
        Private endDateField As Date
        
        ''' <summary>
        ''' Set this True together with endDate when building an entry, or the end date is left out
        ''' of the XML.
        ''' </summary>
        Private endDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' A reference field, so Nothing omits hierarchyNode and no presence flag is needed.
        ''' </summary>
        Private hierarchyNodeField As RecordRef
        
        '''<remarks/>
        Public Property isIncluded() As Boolean
            Get
                Return Me.isIncludedField
            End Get
            Set
                ' Does not set isIncludedSpecified; set both when building an entry to send.
                Me.isIncludedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isIncludedSpecified() As Boolean
            Get
                Return Me.isIncludedFieldSpecified
            End Get
            Set
                Me.isIncludedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hierarchyVersion() As RecordRef
            Get
                Return Me.hierarchyVersionField
            End Get
            Set
                Me.hierarchyVersionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property startDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
                ' Stores the date as given, with no check against endDate.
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
                ' Clearing this drops startDate from the next write while keeping the stored
                ' value.
                Me.startDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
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
                ' Setting this True with endDate still unset writes DateTime.MinValue as the end
                ' date.
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hierarchyNode() As RecordRef
            Get
                Return Me.hierarchyNodeField
            End Get
            Set
                ' Keeps the caller's RecordRef instance without copying.
                Me.hierarchyNodeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class SubtotalItem
        Inherits Record
        
        ''' <summary>
        ''' A smaller Record-derived item that repeats the same-named date, identity, classification
        ''' and custom-field members of NonInventoryPurchaseItem, but has no cost, tax, vendor or
        ''' hierarchy-version members. An unset createdDate stays DateTime.MinValue and is sent only
        ''' with createdDateSpecified True.
        ''' </summary>
        Private createdDateField As Date
        
        ''' <summary>
        ''' Set True by the serializer when createdDate is read, and required True for createdDate
        ''' to be written.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        Private lastModifiedDateField As Date
        
        ''' <summary>
        ''' Presence flag for lastModifiedDate. Without it, an assigned date is not written.
        ''' </summary>
        Private lastModifiedDateFieldSpecified As Boolean
        
        Private displayNameField As String
        
        Private issueProductField As RecordRef
        
        ''' <summary>
        ''' description is a String, so Nothing leaves it out and no Specified flag is needed.
        ''' </summary>
        Private descriptionField As String
        
        ''' <summary>
        ''' includeChildren, like isInactive and availableToPartners below, is written only while
        ''' its matching Specified flag is True.
        ''' </summary>
        Private includeChildrenField As Boolean
        
        Private includeChildrenFieldSpecified As Boolean
        
        Private customFormField As RecordRef
        
        Private itemIdField As String
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private availableToPartnersField As Boolean
        
        Private availableToPartnersFieldSpecified As Boolean
        
        Private departmentField As RecordRef
        
        ''' <summary>
        ''' Backs the [class] property, whose element name is the bare word class.
        ''' </summary>
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Written as a subsidiaryList wrapper of recordRef items in the core platform namespace,
        ''' the same way as on the purchase item.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        Private translationsListField As TranslationList
        
        ''' <summary>
        ''' Written as customField items in the core platform namespace inside a customFieldList
        ''' wrapper. Nothing omits the wrapper.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Mapped to attributes as on the purchase item: internalId and externalId appear on the
        ''' element itself and are left off when Nothing.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                ' Assigning the date does not set createdDateSpecified; set the flag too, or the
                ' date is not sent.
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
        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                ' Clearing the flag removes lastModifiedDate from the output without resetting the
                ' stored date.
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property issueProduct() As RecordRef
            Get
                Return Me.issueProductField
            End Get
            Set
                Me.issueProductField = value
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
        Public Property includeChildren() As Boolean
            Get
                Return Me.includeChildrenField
            End Get
            Set
                ' Setting includeChildren alone has no effect on the XML until
                ' includeChildrenSpecified is True.
                Me.includeChildrenField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property includeChildrenSpecified() As Boolean
            Get
                Return Me.includeChildrenFieldSpecified
            End Get
            Set
                Me.includeChildrenFieldSpecified = value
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
        Public Property itemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                ' Stores the Boolean only; isInactiveSpecified decides whether it is sent.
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
        Public Property availableToPartners() As Boolean
            Get
                Return Me.availableToPartnersField
            End Get
            Set
                Me.availableToPartnersField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property availableToPartnersSpecified() As Boolean
            Get
                Return Me.availableToPartnersFieldSpecified
            End Get
            Set
                ' After a read, True here means availableToPartners was present in the incoming
                ' XML.
                Me.availableToPartnersFieldSpecified = value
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
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                Me.classField = value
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
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property subsidiaryList() As RecordRef()
            Get
                Return Me.subsidiaryListField
            End Get
            Set
                ' The array is kept by reference, so later changes by the caller show up in the
                ' serialized subsidiaryList.
                Me.subsidiaryListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property translationsList() As TranslationList
            Get
                Return Me.translationsListField
            End Get
            Set
                Me.translationsListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                ' An empty array writes an empty customFieldList wrapper, while Nothing writes
                ' none.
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
                ' Stored as text with no format or emptiness check.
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
                ' Stored as given; no check compares it with internalId.
                Me.externalIdField = value
            End Set
        End Property
    End Class
End Namespace
