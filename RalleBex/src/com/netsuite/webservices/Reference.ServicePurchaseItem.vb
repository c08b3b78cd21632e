' Holds data classes that XmlSerializer maps to and from the XML of a SOAP web service: service
' purchase items, billing-rate matrices and hierarchy-version lists. Each property only stores and
' returns its backing field, so all behaviour comes from the serializer, which reads the getters
' to write elements or attributes and calls the setters while reading. Every value-typed member
' except those on Duration has an XmlIgnore'd ...Specified flag, and the value is written only
' while that flag is True, so callers must set both. Lists nest as BillingRatesMatrix to
' BillingRates to Rate, and ServicePurchaseItem to ServicePurchaseItemHierarchyVersionsList to
' ServicePurchaseItemHierarchyVersions; each list wrapper carries a replaceAll attribute that is
' written only when False.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class Duration
        
        ''' <summary>
        ''' timeSpan has no ...Specified companion, so the serializer always writes it; a Duration
        ''' that was never assigned goes out with a time span of 0.
        ''' </summary>
        Private timeSpanField As Double
        
        ''' <summary>
        ''' Like timeSpan, unit has no flag to suppress it and is always written; an unassigned
        ''' instance sends the enum's numeric-zero member.
        ''' </summary>
        Private unitField As DurationUnit
        
        '''<remark/>
        Public Property timeSpan() As Double
            Get
                Return Me.timeSpanField
            End Get
            Set
                ' Stored as given with no range check, so negative values pass straight into the
                ' XML.
                Me.timeSpanField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property unit() As DurationUnit
            Get
                Return Me.unitField
            End Get
            Set
                ' Any DurationUnit value is accepted here, including a number cast to the enum
                ' that names no member; XmlSerializer rejects such a value only when it tries to
                ' write it.
                Me.unitField = value
            End Set
        End Property
    End Class
    
    '''<remark/>
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class BillingRatesMatrix
        
        ''' <summary>
        ''' Marked XmlElement, so the entries appear as repeated billingRates elements directly
        ''' inside the matrix element with no wrapper; Nothing or an empty array writes no
        ''' billingRates element at all.
        ''' </summary>
        Private billingRatesField() As BillingRates
        
        ''' <summary>
        ''' Starts True to agree with DefaultValue(true) on replaceAll, so an object read from XML
        ''' that lacks the attribute ends up True rather than Boolean's default False.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remark/>
        <System.Xml.Serialization.XmlElementAttribute("billingRates")>  _
        Public Property billingRates() As BillingRates()
            Get
                ' Returns the stored array itself, so changing its elements through the returned
                ' reference changes what will be serialized.
                Return Me.billingRatesField
            End Get
            Set
                Me.billingRatesField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' Because of DefaultValue(true), XmlSerializer leaves the attribute out whenever
                ' this is True; only replaceAll = False produces replaceAll="false" on the
                ' element.
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remark/>
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class BillingRates
        
        ''' <summary>
        ''' Here currency is a RecordRef, unlike the string currency on ServicePurchaseItem; Nothing
        ''' leaves the element out.
        ''' </summary>
        Private currencyField As RecordRef
        
        ''' <summary>
        ''' A reference member needs no Specified flag: Nothing already keeps the billingClass
        ''' element out of the XML.
        ''' </summary>
        Private billingClassField As RecordRef
        
        ''' <summary>
        ''' Serialized as a rateList wrapper holding one rate element per entry; with IsNullable
        ''' false, Nothing entries are not written as nil elements.
        ''' </summary>
        Private rateListField() As Rate
        
        '''<remark/>
        Public Property currency() As RecordRef
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property billingClass() As RecordRef
            Get
                Return Me.billingClassField
            End Get
            Set
                Me.billingClassField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlArrayItemAttribute("rate", IsNullable:=false)>  _
        Public Property rateList() As Rate()
            Get
                Return Me.rateListField
            End Get
            Set
                ' The array is kept by reference; filling it after assignment still affects the
                ' next serialization.
                Me.rateListField = value
            End Set
        End Property
    End Class
    
    '''<remark/>
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class Rate
        
        ''' <summary>
        ''' A Double defaults to 0, so 0 on its own cannot tell a zero rate from one never set;
        ''' valueFieldSpecified makes that distinction.
        ''' </summary>
        Private valueField As Double
        
        ''' <summary>
        ''' Backs valueSpecified; while it is False the value element is left out no matter what
        ''' valueField holds.
        ''' </summary>
        Private valueFieldSpecified As Boolean
        
        ''' <summary>
        ''' Nothing here means no priceLevel element is sent.
        ''' </summary>
        Private priceLevelField As RecordRef
        
        '''<remark/>
        Public Property value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                ' Assigning value does not set valueSpecified; value = 25 with the flag still
                ' False sends no value element, so assign both.
                Me.valueField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property valueSpecified() As Boolean
            Get
                ' After deserialization this is True only when a value element was present in the
                ' incoming XML.
                Return Me.valueFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps the flag itself out of the XML; the serializer still pairs it
                ' with value because of its name ending in Specified.
                Me.valueFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property priceLevel() As RecordRef
            Get
                Return Me.priceLevelField
            End Get
            Set
                Me.priceLevelField = value
            End Set
        End Property
    End Class
    
    '''<remark/>
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ServiceSaleItemHierarchyVersionsList
        
        ''' <summary>
        ''' Written flat as repeated serviceSaleItemHierarchyVersions elements, the same shape as
        ''' the purchase-item list further down, but holding the sale-item entry type.
        ''' </summary>
        Private serviceSaleItemHierarchyVersionsField() As ServiceSaleItemHierarchyVersions
        
        ''' <summary>
        ''' Initialised True to match DefaultValue(true), so a missing attribute on read and an
        ''' untouched new object both mean True.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remark/>
        <System.Xml.Serialization.XmlElementAttribute("serviceSaleItemHierarchyVersions")>  _
        Public Property serviceSaleItemHierarchyVersions() As ServiceSaleItemHierarchyVersions()
            Get
                Return Me.serviceSaleItemHierarchyVersionsField
            End Get
            Set
                Me.serviceSaleItemHierarchyVersionsField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' Because the default is True, a caller that never touches this sends no
                ' replaceAll attribute.
                Return Me.replaceAllField
            End Get
            Set
                ' Setting False is the only way to make the attribute appear in the written XML.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remark/>
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ServiceSaleItemHierarchyVersions
        
        ''' <summary>
        ''' isIncluded is a Boolean, so False means both excluded and unset;
        ''' isIncludedFieldSpecified separates the two.
        ''' </summary>
        Private isIncludedField As Boolean
        
        ''' <summary>
        ''' While False, isIncluded is not written even if isIncludedField holds True.
        ''' </summary>
        Private isIncludedFieldSpecified As Boolean
        
        ''' <summary>
        ''' A plain reference: Nothing omits the hierarchyVersion element, so no flag is needed.
        ''' </summary>
        Private hierarchyVersionField As RecordRef
        
        ''' <summary>
        ''' A never-assigned Date holds DateTime.MinValue, which is why startDateFieldSpecified
        ''' decides whether startDate is sent.
        ''' </summary>
        Private startDateField As Date
        
        ''' <summary>
        ''' Paired with startDate by name; the serializer sets it to True when it reads a startDate
        ''' element.
        ''' </summary>
        Private startDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' endDate is stored independently of startDate; nothing here checks that it falls after
        ''' the start.
        ''' </summary>
        Private endDateField As Date
        
        ''' <summary>
        ''' Gates endDate in the same way, and is set to True on read when an endDate element is
        ''' present.
        ''' </summary>
        Private endDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Nothing omits hierarchyNode; no Specified flag exists for it.
        ''' </summary>
        Private hierarchyNodeField As RecordRef
        
        '''<remark/>
        Public Property isIncluded() As Boolean
            Get
                Return Me.isIncludedField
            End Get
            Set
                ' isIncluded = False still sends nothing unless isIncludedSpecified is also set to
                ' True.
                Me.isIncludedField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isIncludedSpecified() As Boolean
            Get
                Return Me.isIncludedFieldSpecified
            End Get
            Set
                ' Clearing this flag drops isIncluded from the next write without changing the
                ' stored Boolean.
                Me.isIncludedFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property hierarchyVersion() As RecordRef
            Get
                Return Me.hierarchyVersionField
            End Get
            Set
                Me.hierarchyVersionField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property startDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
                ' XmlSerializer writes Date as xs:dateTime, and the Kind of the stored value
                ' decides whether an offset, a Z or no zone is written.
                Me.startDateField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property startDateSpecified() As Boolean
            Get
                Return Me.startDateFieldSpecified
            End Get
            Set
                ' Set this alongside startDate; assigning the date alone does not send it.
                Me.startDateFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                ' Any Date is accepted, including one earlier than startDate.
                Me.endDateField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property endDateSpecified() As Boolean
            Get
                Return Me.endDateFieldSpecified
            End Get
            Set
                ' When False the stored endDate stays local and the element is left out of the
                ' XML.
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property hierarchyNode() As RecordRef
            Get
                Return Me.hierarchyNodeField
            End Get
            Set
                ' Kept by reference, like every RecordRef member in this class.
                Me.hierarchyNodeField = value
            End Set
        End Property
    End Class
    
    '''<remark/>
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ServicePurchaseItem
        Inherits Record
        
        ''' <summary>
        ''' createdDate and lastModifiedDate each go out only when their own flag is True; otherwise
        ''' the MinValue default stays local.
        ''' </summary>
        Private createdDateField As Date
        
        ''' <summary>
        ''' Set to True by the serializer when a createdDate element is read.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        Private lastModifiedDateField As Date
        
        ''' <summary>
        ''' Independent of createdDateFieldSpecified; each date has its own gate.
        ''' </summary>
        Private lastModifiedDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Strings carry no Specified flag; Nothing alone keeps the element out of the XML.
        ''' </summary>
        Private purchaseDescriptionField As String
        
        ''' <summary>
        ''' manufacturingChargeItem is a Boolean, so manufacturingChargeItemFieldSpecified decides
        ''' whether False is sent or the member is left out.
        ''' </summary>
        Private manufacturingChargeItemField As Boolean
        
        Private manufacturingChargeItemFieldSpecified As Boolean
        
        ''' <summary>
        ''' cost defaults to 0, so a zero cost is sent only with costFieldSpecified True: cost = 0
        ''' plus costSpecified = True writes the element, while cost = 0 alone writes nothing.
        ''' </summary>
        Private costField As Double
        
        Private costFieldSpecified As Boolean
        
        ''' <summary>
        ''' costUnits is plain text, unlike unit members such as purchaseUnit, which are RecordRefs.
        ''' </summary>
        Private costUnitsField As String
        
        Private issueProductField As RecordRef
        
        ''' <summary>
        ''' Boolean gated by includeChildrenFieldSpecified, so an unset False is not sent.
        ''' </summary>
        Private includeChildrenField As Boolean
        
        Private includeChildrenFieldSpecified As Boolean
        
        Private expenseAccountField As RecordRef
        
        ''' <summary>
        ''' isTaxable needs isTaxableFieldSpecified True for either True or False to reach the XML.
        ''' </summary>
        Private isTaxableField As Boolean
        
        Private isTaxableFieldSpecified As Boolean
        
        ''' <summary>
        ''' matrixType is an enum, so like the other value types it goes out only with
        ''' matrixTypeFieldSpecified True.
        ''' </summary>
        Private matrixTypeField As ItemMatrixType
        
        Private matrixTypeFieldSpecified As Boolean
        
        Private unitsTypeField As RecordRef
        
        ''' <summary>
        ''' Reference members such as purchaseUnit need no flag; Nothing omits them.
        ''' </summary>
        Private purchaseUnitField As RecordRef
        
        Private customFormField As RecordRef
        
        ''' <summary>
        ''' itemId and the following strings are stored without trimming or length checks.
        ''' </summary>
        Private itemIdField As String
        
        Private upcCodeField As String
        
        Private displayNameField As String
        
        Private vendorNameField As String
        
        Private parentField As RecordRef
        
        ''' <summary>
        ''' isInactive is only transmitted with isInactiveFieldSpecified True; otherwise the stored
        ''' False is ignored.
        ''' </summary>
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private matrixItemNameTemplateField As String
        
        ''' <summary>
        ''' Gated by availableToPartnersFieldSpecified like the other Booleans in this class.
        ''' </summary>
        Private availableToPartnersField As Boolean
        
        Private availableToPartnersFieldSpecified As Boolean
        
        Private departmentField As RecordRef
        
        ''' <summary>
        ''' Backs the bracketed [class] property, whose brackets are required because class is a VB
        ''' keyword.
        ''' </summary>
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Written as a subsidiaryList wrapper holding one recordRef element per entry, placed in
        ''' the core namespace named on its XmlArrayItem rather than in this type's namespace.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        Private taxScheduleField As RecordRef
        
        Private deferralAccountField As RecordRef
        
        Private amortizationTemplateField As RecordRef
        
        ''' <summary>
        ''' residual is kept as a string, not a number, so no parsing or range check happens here.
        ''' </summary>
        Private residualField As String
        
        ''' <summary>
        ''' A 64-bit Long, written only when amortizationPeriodFieldSpecified is True; 0 alone is
        ''' indistinguishable from unset.
        ''' </summary>
        Private amortizationPeriodField As Long
        
        Private amortizationPeriodFieldSpecified As Boolean
        
        ''' <summary>
        ''' isFulfillable and generateAccruals each carry their own Specified flag.
        ''' </summary>
        Private isFulfillableField As Boolean
        
        Private isFulfillableFieldSpecified As Boolean
        
        Private generateAccrualsField As Boolean
        
        Private generateAccrualsFieldSpecified As Boolean
        
        ''' <summary>
        ''' A nested list object; Nothing omits the whole accountingBookDetailList element.
        ''' </summary>
        Private accountingBookDetailListField As ItemAccountingBookDetailList
        
        Private costCategoryField As RecordRef
        
        ''' <summary>
        ''' The six purchase-order and receipt figures below are Doubles with one flag each, so
        ''' setting one flag never makes the others go out.
        ''' </summary>
        Private purchaseOrderQuantityField As Double
        
        Private purchaseOrderQuantityFieldSpecified As Boolean
        
        Private purchaseOrderAmountField As Double
        
        Private purchaseOrderAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' The Diff members are stored values, not computed from the quantity and amount fields
        ''' beside them.
        ''' </summary>
        Private purchaseOrderQuantityDiffField As Double
        
        Private purchaseOrderQuantityDiffFieldSpecified As Boolean
        
        ''' <summary>
        ''' receiptQuantity is gated by receiptQuantityFieldSpecified, independent of
        ''' purchaseOrderQuantity.
        ''' </summary>
        Private receiptQuantityField As Double
        
        Private receiptQuantityFieldSpecified As Boolean
        
        Private receiptAmountField As Double
        
        Private receiptAmountFieldSpecified As Boolean
        
        Private receiptQuantityDiffField As Double
        
        Private receiptQuantityDiffFieldSpecified As Boolean
        
        ''' <summary>
        ''' currency here is a string, whereas BillingRates.currency is a RecordRef.
        ''' </summary>
        Private currencyField As String
        
        ''' <summary>
        ''' Written as an itemOptionsList wrapper with one itemOptions element per entry, Nothing
        ''' entries left out.
        ''' </summary>
        Private itemOptionsListField() As RecordRef
        
        ''' <summary>
        ''' Each entry becomes a matrixOption element inside a matrixOptionList wrapper.
        ''' </summary>
        Private matrixOptionListField() As SelectCustomFieldRef
        
        ''' <summary>
        ''' Nested list object; Nothing omits the itemVendorList element.
        ''' </summary>
        Private itemVendorListField As ItemVendorList
        
        Private purchaseTaxCodeField As RecordRef
        
        Private salesTaxCodeField As RecordRef
        
        Private translationsListField As TranslationList
        
        Private vendorField As RecordRef
        
        ''' <summary>
        ''' Uses the purchase-item hierarchy list type; the sale-item list in this file is not
        ''' referenced by this class.
        ''' </summary>
        Private hierarchyVersionsListField As ServicePurchaseItemHierarchyVersionsList
        
        Private consumptionUnitField As RecordRef
        
        Private billQtyVarianceAcctField As RecordRef
        
        Private billPriceVarianceAcctField As RecordRef
        
        ''' <summary>
        ''' The three bill variance account members are separate RecordRefs, each omitted when
        ''' Nothing.
        ''' </summary>
        Private billExchRateVarianceAcctField As RecordRef
        
        ''' <summary>
        ''' Written as a customFieldList wrapper of customField elements in the core namespace set
        ''' on its XmlArrayItem.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' internalId and externalId are written as XML attributes on the record element, not as
        ''' child elements.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remark/>
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                ' Assigning createdDate alone does not transmit it; createdDateSpecified must also
                ' be True.
                Me.createdDateField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property createdDateSpecified() As Boolean
            Get
                Return Me.createdDateFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps this flag out of the XML; the serializer matches it to
                ' createdDate by name.
                Me.createdDateFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                ' Stored as given; the Kind of the Date decides the zone written.
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property purchaseDescription() As String
            Get
                Return Me.purchaseDescriptionField
            End Get
            Set
                Me.purchaseDescriptionField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property manufacturingChargeItem() As Boolean
            Get
                Return Me.manufacturingChargeItemField
            End Get
            Set
                Me.manufacturingChargeItemField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property manufacturingChargeItemSpecified() As Boolean
            Get
                Return Me.manufacturingChargeItemFieldSpecified
            End Get
            Set
                Me.manufacturingChargeItemFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property cost() As Double
            Get
                Return Me.costField
            End Get
            Set
                ' Stores the cost without touching costSpecified, so cost = 12.5 with the flag
                ' False sends no cost element.
                Me.costField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property costSpecified() As Boolean
            Get
                ' After reading XML this is True only when a cost element was present.
                Return Me.costFieldSpecified
            End Get
            Set
                Me.costFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property costUnits() As String
            Get
                Return Me.costUnitsField
            End Get
            Set
                Me.costUnitsField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property issueProduct() As RecordRef
            Get
                Return Me.issueProductField
            End Get
            Set
                Me.issueProductField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property includeChildren() As Boolean
            Get
                Return Me.includeChildrenField
            End Get
            Set
                Me.includeChildrenField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property includeChildrenSpecified() As Boolean
            Get
                Return Me.includeChildrenFieldSpecified
            End Get
            Set
                Me.includeChildrenFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property expenseAccount() As RecordRef
            Get
                Return Me.expenseAccountField
            End Get
            Set
                Me.expenseAccountField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property isTaxable() As Boolean
            Get
                Return Me.isTaxableField
            End Get
            Set
                ' isTaxable = True is dropped on write unless isTaxableSpecified is also True.
                Me.isTaxableField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isTaxableSpecified() As Boolean
            Get
                Return Me.isTaxableFieldSpecified
            End Get
            Set
                Me.isTaxableFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property matrixType() As ItemMatrixType
            Get
                Return Me.matrixTypeField
            End Get
            Set
                ' Any ItemMatrixType value is stored; a number cast to the enum that names no
                ' member fails only when serialized.
                Me.matrixTypeField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property matrixTypeSpecified() As Boolean
            Get
                Return Me.matrixTypeFieldSpecified
            End Get
            Set
                Me.matrixTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property unitsType() As RecordRef
            Get
                Return Me.unitsTypeField
            End Get
            Set
                Me.unitsTypeField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property purchaseUnit() As RecordRef
            Get
                Return Me.purchaseUnitField
            End Get
            Set
                Me.purchaseUnitField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property customForm() As RecordRef
            Get
                Return Me.customFormField
            End Get
            Set
                Me.customFormField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property itemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set
                ' An itemId of Nothing leaves the element out entirely.
                Me.itemIdField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property upcCode() As String
            Get
                Return Me.upcCodeField
            End Get
            Set
                Me.upcCodeField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property vendorName() As String
            Get
                Return Me.vendorNameField
            End Get
            Set
                Me.vendorNameField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property parent() As RecordRef
            Get
                Return Me.parentField
            End Get
            Set
                ' Nothing here means no parent element in the XML.
                Me.parentField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property matrixItemNameTemplate() As String
            Get
                Return Me.matrixItemNameTemplateField
            End Get
            Set
                Me.matrixItemNameTemplateField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property availableToPartners() As Boolean
            Get
                Return Me.availableToPartnersField
            End Get
            Set
                Me.availableToPartnersField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property availableToPartnersSpecified() As Boolean
            Get
                Return Me.availableToPartnersFieldSpecified
            End Get
            Set
                Me.availableToPartnersFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                ' The bracketed name lets VB use the keyword class as a property, and the element
                ' is still written as class.
                Me.classField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property subsidiaryList() As RecordRef()
            Get
                Return Me.subsidiaryListField
            End Get
            Set
                ' Stores the caller's array by reference, so later edits to it are serialized.
                Me.subsidiaryListField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property taxSchedule() As RecordRef
            Get
                Return Me.taxScheduleField
            End Get
            Set
                Me.taxScheduleField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property deferralAccount() As RecordRef
            Get
                Return Me.deferralAccountField
            End Get
            Set
                Me.deferralAccountField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property amortizationTemplate() As RecordRef
            Get
                Return Me.amortizationTemplateField
            End Get
            Set
                Me.amortizationTemplateField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property residual() As String
            Get
                Return Me.residualField
            End Get
            Set
                ' residual is a string, so any text is stored as is.
                Me.residualField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property amortizationPeriod() As Long
            Get
                Return Me.amortizationPeriodField
            End Get
            Set
                ' Set amortizationPeriodSpecified too, or the period is not written.
                Me.amortizationPeriodField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amortizationPeriodSpecified() As Boolean
            Get
                Return Me.amortizationPeriodFieldSpecified
            End Get
            Set
                Me.amortizationPeriodFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property isFulfillable() As Boolean
            Get
                Return Me.isFulfillableField
            End Get
            Set
                Me.isFulfillableField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isFulfillableSpecified() As Boolean
            Get
                Return Me.isFulfillableFieldSpecified
            End Get
            Set
                Me.isFulfillableFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property generateAccruals() As Boolean
            Get
                Return Me.generateAccrualsField
            End Get
            Set
                Me.generateAccrualsField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property generateAccrualsSpecified() As Boolean
            Get
                Return Me.generateAccrualsFieldSpecified
            End Get
            Set
                Me.generateAccrualsFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property accountingBookDetailList() As ItemAccountingBookDetailList
            Get
                Return Me.accountingBookDetailListField
            End Get
            Set
                ' Replaces the whole nested list object; the old one is no longer referenced by
                ' this record.
                Me.accountingBookDetailListField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property costCategory() As RecordRef
            Get
                Return Me.costCategoryField
            End Get
            Set
                Me.costCategoryField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property purchaseOrderQuantity() As Double
            Get
                Return Me.purchaseOrderQuantityField
            End Get
            Set
                ' Like every Double here, the quantity is sent only with its own Specified flag
                ' True.
                Me.purchaseOrderQuantityField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property purchaseOrderQuantitySpecified() As Boolean
            Get
                Return Me.purchaseOrderQuantityFieldSpecified
            End Get
            Set
                Me.purchaseOrderQuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property purchaseOrderAmount() As Double
            Get
                Return Me.purchaseOrderAmountField
            End Get
            Set
                Me.purchaseOrderAmountField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property purchaseOrderAmountSpecified() As Boolean
            Get
                Return Me.purchaseOrderAmountFieldSpecified
            End Get
            Set
                Me.purchaseOrderAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property purchaseOrderQuantityDiff() As Double
            Get
                Return Me.purchaseOrderQuantityDiffField
            End Get
            Set
                ' Stored as given; nothing recomputes it from purchaseOrderQuantity.
                Me.purchaseOrderQuantityDiffField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property purchaseOrderQuantityDiffSpecified() As Boolean
            Get
                Return Me.purchaseOrderQuantityDiffFieldSpecified
            End Get
            Set
                Me.purchaseOrderQuantityDiffFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property receiptQuantity() As Double
            Get
                Return Me.receiptQuantityField
            End Get
            Set
                Me.receiptQuantityField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property receiptQuantitySpecified() As Boolean
            Get
                Return Me.receiptQuantityFieldSpecified
            End Get
            Set
                Me.receiptQuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property receiptAmount() As Double
            Get
                Return Me.receiptAmountField
            End Get
            Set
                Me.receiptAmountField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property receiptAmountSpecified() As Boolean
            Get
                Return Me.receiptAmountFieldSpecified
            End Get
            Set
                Me.receiptAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property receiptQuantityDiff() As Double
            Get
                Return Me.receiptQuantityDiffField
            End Get
            Set
                Me.receiptQuantityDiffField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property receiptQuantityDiffSpecified() As Boolean
            Get
                Return Me.receiptQuantityDiffFieldSpecified
            End Get
            Set
                Me.receiptQuantityDiffFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property currency() As String
            Get
                Return Me.currencyField
            End Get
            Set
                ' Any text is accepted for currency; no format is enforced here.
                Me.currencyField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlArrayItemAttribute("itemOptions", IsNullable:=false)>  _
        Public Property itemOptionsList() As RecordRef()
            Get
                Return Me.itemOptionsListField
            End Get
            Set
                ' Nothing leaves out the whole itemOptionsList wrapper.
                Me.itemOptionsListField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlArrayItemAttribute("matrixOption", IsNullable:=false)>  _
        Public Property matrixOptionList() As SelectCustomFieldRef()
            Get
                Return Me.matrixOptionListField
            End Get
            Set
                ' The array is stored as is; Nothing entries are skipped when written.
                Me.matrixOptionListField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property itemVendorList() As ItemVendorList
            Get
                Return Me.itemVendorListField
            End Get
            Set
                Me.itemVendorListField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property purchaseTaxCode() As RecordRef
            Get
                Return Me.purchaseTaxCodeField
            End Get
            Set
                Me.purchaseTaxCodeField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property salesTaxCode() As RecordRef
            Get
                Return Me.salesTaxCodeField
            End Get
            Set
                Me.salesTaxCodeField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property translationsList() As TranslationList
            Get
                Return Me.translationsListField
            End Get
            Set
                Me.translationsListField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property vendor() As RecordRef
            Get
                Return Me.vendorField
            End Get
            Set
                Me.vendorField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property hierarchyVersionsList() As ServicePurchaseItemHierarchyVersionsList
            Get
                Return Me.hierarchyVersionsListField
            End Get
            Set
                ' Nothing omits the hierarchyVersionsList element and its replaceAll attribute
                ' together.
                Me.hierarchyVersionsListField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property consumptionUnit() As RecordRef
            Get
                Return Me.consumptionUnitField
            End Get
            Set
                Me.consumptionUnitField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property billQtyVarianceAcct() As RecordRef
            Get
                Return Me.billQtyVarianceAcctField
            End Get
            Set
                Me.billQtyVarianceAcctField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property billPriceVarianceAcct() As RecordRef
            Get
                Return Me.billPriceVarianceAcctField
            End Get
            Set
                Me.billPriceVarianceAcctField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property billExchRateVarianceAcct() As RecordRef
            Get
                Return Me.billExchRateVarianceAcctField
            End Get
            Set
                Me.billExchRateVarianceAcctField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                ' Nothing omits the customFieldList wrapper; an empty array writes just the
                ' wrapper.
                Me.customFieldListField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                ' Written as an attribute only when not Nothing.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                ' Like internalId, stored as a string with no format check.
                Me.externalIdField = value
            End Set
        End Property
    End Class
    
    '''<remark/>
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ServicePurchaseItemHierarchyVersionsList
        
        ''' <summary>
        ''' Marked XmlElement, so entries appear flat as repeated
        ''' servicePurchaseItemHierarchyVersions elements with no extra wrapper.
        ''' </summary>
        Private servicePurchaseItemHierarchyVersionsField() As ServicePurchaseItemHierarchyVersions
        
        ''' <summary>
        ''' Starts True to agree with DefaultValue(true), so only an explicit False is written.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remark/>
        <System.Xml.Serialization.XmlElementAttribute("servicePurchaseItemHierarchyVersions")>  _
        Public Property servicePurchaseItemHierarchyVersions() As ServicePurchaseItemHierarchyVersions()
            Get
                Return Me.servicePurchaseItemHierarchyVersionsField
            End Get
            Set
                Me.servicePurchaseItemHierarchyVersionsField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' A missing attribute on read leaves this at its initial True.
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remark/>
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ServicePurchaseItemHierarchyVersions
        
        ''' <summary>
        ''' isIncluded is only sent with isIncludedFieldSpecified True, so an unset False and an
        ''' explicit False differ only by that flag.
        ''' </summary>
        Private isIncludedField As Boolean
        
        Private isIncludedFieldSpecified As Boolean
        
        ''' <summary>
        ''' hierarchyVersion and hierarchyNode are RecordRefs; Nothing omits each.
        ''' </summary>
        Private hierarchyVersionField As RecordRef
        
        ''' <summary>
        ''' startDate and endDate each have their own flag and are not checked against each other.
        ''' </summary>
        Private startDateField As Date
        
        Private startDateFieldSpecified As Boolean
        
        Private endDateField As Date
        
        Private endDateFieldSpecified As Boolean
        
        Private hierarchyNodeField As RecordRef
        
        '''<remark/>
        Public Property isIncluded() As Boolean
            Get
                Return Me.isIncludedField
            End Get
            Set
                ' Setting isIncluded does not set isIncludedSpecified; both are needed to send it.
                Me.isIncludedField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isIncludedSpecified() As Boolean
            Get
                Return Me.isIncludedFieldSpecified
            End Get
            Set
                Me.isIncludedFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property hierarchyVersion() As RecordRef
            Get
                Return Me.hierarchyVersionField
            End Get
            Set
                Me.hierarchyVersionField = value
            End Set
        End Property
        
        '''<remark/>
        Public Property startDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
                ' The date is not sent until startDateSpecified is True.
                Me.startDateField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property startDateSpecified() As Boolean
            Get
                Return Me.startDateFieldSpecified
            End Get
            Set
                Me.startDateFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                ' Any Date is accepted, even one before startDate.
                Me.endDateField = value
            End Set
        End Property
        
        '''<remark/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property endDateSpecified() As Boolean
            Get
                Return Me.endDateFieldSpecified
            End Get
            Set
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        '''<remark/>
        Public Property hierarchyNode() As RecordRef
            Get
                Return Me.hierarchyNodeField
            End Get
            Set
                ' Kept by reference; Nothing omits the hierarchyNode element.
                Me.hierarchyNodeField = value
            End Set
        End Property
    End Class
    
End Namespace
