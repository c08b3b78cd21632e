' Defines an XML-serializable record that holds the settings of one OtherChargeResaleItem, plus a
' small wrapper type for its hierarchy versions. System.Xml.Serialization.XmlSerializer reads and
' writes both types under the accounting lists namespace. Every private field backs exactly one
' public property whose accessors only store and return it, so no validation, defaulting or
' cross-field logic happens here, and whatever a caller assigns is what gets serialized.
' Value-typed members (dates, numbers, flags and enums) are paired with an XmlIgnore'd Specified
' flag that decides whether the element is emitted at all, while reference-typed members are
' emitted only when non-null. Collections go out either as wrapper elements with named items or as
' the nested list type, and the two identifiers become XML attributes rather than child elements.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' These attributes shape how libraries handle the class rather than what data it holds.
    ''' XmlType assigns the accounting lists namespace to this type, Serializable permits .NET
    ''' runtime serialization of the private fields, and DebuggerStepThrough makes a debugger step
    ''' over the accessors instead of into them. Because the class inherits Record, an instance can
    ''' be passed anywhere a Record is expected, and XmlSerializer writes the public members of that
    ''' base type along with the ones declared here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class OtherChargeResaleItem
        Inherits Record
        
        ''' <summary>
        ''' Backing store for createdDate. A Date field starts at DateTime.MinValue, and that
        ''' default is not written unless createdDateFieldSpecified is also True, so an untouched
        ''' record sends no creation date.
        ''' </summary>
        Private createdDateField As Date
        
        ''' <summary>
        ''' Presence flag for createdDateField. Because it is a separate Boolean, assigning
        ''' createdDate alone does not make the date appear in the XML; both must be set. On
        ''' reading, XmlSerializer sets it to True when a createdDate element is present and leaves
        ''' it False otherwise.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds the last-modified timestamp; like createdDateField, it is emitted only when its
        ''' Specified partner below is True.
        ''' </summary>
        Private lastModifiedDateField As Date
        
        ''' <summary>
        ''' While this is False, no lastModifiedDate element is written, even if
        ''' lastModifiedDateField holds a value.
        ''' </summary>
        Private lastModifiedDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' String members carry no Specified partner. XmlSerializer omits the element when the
        ''' field is Nothing but writes an empty element for an empty string, so Nothing and an
        ''' empty string are not interchangeable here.
        ''' </summary>
        Private purchaseDescriptionField As String
        
        ''' <summary>
        ''' A Boolean alone cannot express "not sent"; the Specified flag on the next field supplies
        ''' that third state.
        ''' </summary>
        Private manufacturingChargeItemField As Boolean
        
        ''' <summary>
        ''' Worked case: manufacturingChargeItem = False with this flag True writes the element with
        ''' the value false. The same False with this flag False writes nothing at all, leaving the
        ''' value unstated.
        ''' </summary>
        Private manufacturingChargeItemFieldSpecified As Boolean
        
        ''' <summary>
        ''' Double values are written through XmlConvert with the invariant culture, so a cost of
        ''' 2.5 appears as 2.5 even on a machine whose locale uses a comma separator. It is sent
        ''' only when costFieldSpecified is True.
        ''' </summary>
        Private costField As Double
        
        ''' <summary>
        ''' If this stays False, a nonzero costField such as 12.75 is dropped from the output
        ''' without any error; reading a cost element back turns it True.
        ''' </summary>
        Private costFieldSpecified As Boolean
        
        ''' <summary>
        ''' Kept as free text beside costField; nothing in this class checks it against the numeric
        ''' value or against unitsTypeField.
        ''' </summary>
        Private costUnitsField As String
        
        ''' <summary>
        ''' RecordRef members are plain object references. A Nothing reference drops the element,
        ''' and one RecordRef instance assigned to two properties is serialized separately under
        ''' each property's element name.
        ''' </summary>
        Private expenseAccountField As RecordRef
        
        Private intercoExpenseAccountField As RecordRef
        
        ''' <summary>
        ''' Independent of purchaseDescriptionField; no value is copied from one description to the
        ''' other.
        ''' </summary>
        Private salesDescriptionField As String
        
        ''' <summary>
        ''' Tri-state together with includeChildrenFieldSpecified: True, False, or absent from the
        ''' XML.
        ''' </summary>
        Private includeChildrenField As Boolean
        
        Private includeChildrenFieldSpecified As Boolean
        
        ''' <summary>
        ''' Like the other account references, it is emitted only when non-null, and the class does
        ''' not require it to be set together with expenseAccountField.
        ''' </summary>
        Private incomeAccountField As RecordRef
        
        Private intercoIncomeAccountField As RecordRef
        
        ''' <summary>
        ''' Emitted only together with isTaxableFieldSpecified; for example, isTaxable False with
        ''' the flag True sends an explicit false.
        ''' </summary>
        Private isTaxableField As Boolean
        
        Private isTaxableFieldSpecified As Boolean
        
        ''' <summary>
        ''' An enum field starts at the enum's zero value, so reading matrixType without checking
        ''' matrixTypeSpecified cannot tell an unset field from that value.
        ''' </summary>
        Private matrixTypeField As ItemMatrixType
        
        Private matrixTypeFieldSpecified As Boolean
        
        Private taxScheduleField As RecordRef
        
        ''' <summary>
        ''' Its Specified partner decides whether the enum is written at all. When it is written,
        ''' XmlSerializer emits the XML name of the member held, not its number.
        ''' </summary>
        Private costEstimateTypeField As ItemCostEstimateType
        
        Private costEstimateTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Worked case: costEstimate 40 with costEstimateFieldSpecified True serializes as 40. With
        ''' the flag False the number is not sent, and after deserializing a document without the
        ''' element the field stays 0.
        ''' </summary>
        Private costEstimateField As Double
        
        Private costEstimateFieldSpecified As Boolean
        
        ''' <summary>
        ''' unitsTypeField, purchaseUnitField, saleUnitField and consumptionUnitField are four
        ''' separate references; this class does not check that the units belong to the chosen units
        ''' type.
        ''' </summary>
        Private unitsTypeField As RecordRef
        
        Private purchaseUnitField As RecordRef
        
        Private saleUnitField As RecordRef
        
        ''' <summary>
        ''' Free-text units for costEstimateField, parallel to costUnitsField. It is written
        ''' whenever it is non-null, regardless of whether costEstimateFieldSpecified is set.
        ''' </summary>
        Private costEstimateUnitsField As String
        
        Private issueProductField As RecordRef
        
        Private billingScheduleField As RecordRef
        
        Private deferredRevenueAccountField As RecordRef
        
        Private intercoDefRevAccountField As RecordRef
        
        Private revRecScheduleField As RecordRef
        
        Private deferralAccountField As RecordRef
        
        Private amortizationTemplateField As RecordRef
        
        ''' <summary>
        ''' Held as a String rather than a number, so it is written exactly as assigned, with no
        ''' numeric formatting or range check by this class.
        ''' </summary>
        Private residualField As String
        
        ''' <summary>
        ''' Paired with deferRevRecFieldSpecified below; setting only this field has no effect on
        ''' the XML.
        ''' </summary>
        Private deferRevRecField As Boolean
        
        Private deferRevRecFieldSpecified As Boolean
        
        Private revenueRecognitionRuleField As RecordRef
        
        Private revRecForecastRuleField As RecordRef
        
        Private revenueAllocationGroupField As RecordRef
        
        ''' <summary>
        ''' Typed as a RecordRef rather than an enum, so its choices are identified by reference and
        ''' not by a member name known to this class.
        ''' </summary>
        Private createRevenuePlansOnField As RecordRef
        
        ''' <summary>
        ''' Each of the next two revenue flags has its own Specified partner, so either can be sent
        ''' without the other.
        ''' </summary>
        Private directRevenuePostingField As Boolean
        
        Private directRevenuePostingFieldSpecified As Boolean
        
        Private contingentRevenueHandlingField As Boolean
        
        Private contingentRevenueHandlingFieldSpecified As Boolean
        
        Private revReclassFXAccountField As RecordRef
        
        ''' <summary>
        ''' Long maps to the XML long type; for example, 12 with amortizationPeriodFieldSpecified
        ''' True writes 12. A value outside the Int64 range in incoming XML makes deserialization
        ''' fail rather than wrap.
        ''' </summary>
        Private amortizationPeriodField As Long
        
        Private amortizationPeriodFieldSpecified As Boolean
        
        ''' <summary>
        ''' minimumQuantityField and maximumQuantityField are stored independently. Nothing here
        ''' requires the minimum to be at most the maximum, so a minimum of 10 and a maximum of 5
        ''' are sent unchanged.
        ''' </summary>
        Private minimumQuantityField As Long
        
        Private minimumQuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' Units text for the minimum quantity. It is written whenever it is non-null, even when
        ''' minimumQuantityFieldSpecified is False and the number itself is left out.
        ''' </summary>
        Private minimumQuantityUnitsField As String
        
        Private enforceMinQtyInternallyField As Boolean
        
        Private enforceMinQtyInternallyFieldSpecified As Boolean
        
        Private maximumQuantityField As Long
        
        Private maximumQuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' No length limit is applied here; whatever string is assigned is written as it is.
        ''' </summary>
        Private softDescriptorField As String
        
        ''' <summary>
        ''' Written only when isFulfillableFieldSpecified is True; otherwise the element is absent
        ''' rather than false.
        ''' </summary>
        Private isFulfillableField As Boolean
        
        Private isFulfillableFieldSpecified As Boolean
        
        Private generateAccrualsField As Boolean
        
        Private generateAccrualsFieldSpecified As Boolean
        
        Private costCategoryField As RecordRef
        
        ''' <summary>
        ''' The purchase-order and receipt quantities and amounts below are six separate Doubles,
        ''' each with its own Specified flag. This class computes no difference field from the
        ''' others, so purchaseOrderQuantityDiffField stays 0 unless it is assigned or read from
        ''' XML.
        ''' </summary>
        Private purchaseOrderQuantityField As Double
        
        Private purchaseOrderQuantityFieldSpecified As Boolean
        
        Private purchaseOrderAmountField As Double
        
        Private purchaseOrderAmountFieldSpecified As Boolean
        
        Private purchaseOrderQuantityDiffField As Double
        
        Private purchaseOrderQuantityDiffFieldSpecified As Boolean
        
        ''' <summary>
        ''' Receipt figures follow the same rule as the purchase-order ones: each is sent only when
        ''' its own flag is True, so receiptAmountField can be sent without receiptQuantityField.
        ''' </summary>
        Private receiptQuantityField As Double
        
        Private receiptQuantityFieldSpecified As Boolean
        
        Private receiptAmountField As Double
        
        Private receiptAmountFieldSpecified As Boolean
        
        Private receiptQuantityDiffField As Double
        
        Private receiptQuantityDiffFieldSpecified As Boolean
        
        ''' <summary>
        ''' Tri-state flag. With pricesIncludeTaxFieldSpecified False the element is left out, which
        ''' is not the same as sending false.
        ''' </summary>
        Private pricesIncludeTaxField As Boolean
        
        Private pricesIncludeTaxFieldSpecified As Boolean
        
        Private quantityPricingScheduleField As RecordRef
        
        Private useMarginalRatesField As Boolean
        
        Private useMarginalRatesFieldSpecified As Boolean
        
        ''' <summary>
        ''' Starts at the enum's zero value and is sent only when
        ''' overallQuantityPricingTypeFieldSpecified is True.
        ''' </summary>
        Private overallQuantityPricingTypeField As ItemOverallQuantityPricingType
        
        Private overallQuantityPricingTypeFieldSpecified As Boolean
        
        Private pricingGroupField As RecordRef
        
        Private customFormField As RecordRef
        
        ''' <summary>
        ''' Text identifier for the item; this class does not tie it to internalIdField or
        ''' externalIdField, which are separate attribute values.
        ''' </summary>
        Private itemIdField As String
        
        Private upcCodeField As String
        
        Private displayNameField As String
        
        Private vendorNameField As String
        
        Private parentField As RecordRef
        
        ''' <summary>
        ''' isOnline, isGcoCompliant, offerSupport and isInactive all follow the same
        ''' Boolean-plus-Specified pattern, and each flag is independent of the others.
        ''' </summary>
        Private isOnlineField As Boolean
        
        Private isOnlineFieldSpecified As Boolean
        
        Private isGcoCompliantField As Boolean
        
        Private isGcoCompliantFieldSpecified As Boolean
        
        Private offerSupportField As Boolean
        
        Private offerSupportFieldSpecified As Boolean
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private matrixItemNameTemplateField As String
        
        Private availableToPartnersField As Boolean
        
        Private availableToPartnersFieldSpecified As Boolean
        
        ''' <summary>
        ''' department, class and location are single RecordRef references, unlike subsidiaryList,
        ''' which holds many.
        ''' </summary>
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Array field for subsidiaries. Nothing omits the wrapper element, while a zero-length
        ''' array still writes an empty subsidiaryList element.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        Private vsoePriceField As Double
        
        Private vsoePriceFieldSpecified As Boolean
        
        ''' <summary>
        ''' The three VSOE enum fields each start at their enum's zero value and are written only
        ''' when their own Specified flag is True.
        ''' </summary>
        Private vsoeSopGroupField As VsoeSopGroup
        
        Private vsoeSopGroupFieldSpecified As Boolean
        
        Private vsoeDeferralField As VsoeDeferral
        
        Private vsoeDeferralFieldSpecified As Boolean
        
        Private vsoePermitDiscountField As VsoePermitDiscount
        
        Private vsoePermitDiscountFieldSpecified As Boolean
        
        ''' <summary>
        ''' vsoeDelivered is the only VSOE member stored as a Boolean, and it still needs
        ''' vsoeDeliveredFieldSpecified to be sent.
        ''' </summary>
        Private vsoeDeliveredField As Boolean
        
        Private vsoeDeliveredFieldSpecified As Boolean
        
        Private itemRevenueCategoryField As RecordRef
        
        ''' <summary>
        ''' Currency is held as plain text, unlike the RecordRef references used elsewhere, so it is
        ''' written exactly as assigned.
        ''' </summary>
        Private currencyField As String
        
        ''' <summary>
        ''' Options are stored as an array of RecordRef; the attribute on the matching property
        ''' names each item element itemOptions.
        ''' </summary>
        Private itemOptionsListField() As RecordRef
        
        ''' <summary>
        ''' Written as matrixOption items; a Nothing array omits the list element entirely.
        ''' </summary>
        Private matrixOptionListField() As SelectCustomFieldRef
        
        ''' <summary>
        ''' A nested list object like this one is serialized as a child element with its own
        ''' contents, and a Nothing reference drops the whole child element.
        ''' </summary>
        Private itemVendorListField As ItemVendorList
        
        Private pricingMatrixField As PricingMatrix
        
        Private accountingBookDetailListField As ItemAccountingBookDetailList
        
        ''' <summary>
        ''' purchaseTaxCode and salesTaxCode are separate references; setting one does not fill in
        ''' the other.
        ''' </summary>
        Private purchaseTaxCodeField As RecordRef
        
        ''' <summary>
        ''' Worked case: rate 0 with rateFieldSpecified True sends an explicit 0, whereas with the
        ''' flag False no rate element is written.
        ''' </summary>
        Private rateField As Double
        
        Private rateFieldSpecified As Boolean
        
        Private salesTaxCodeField As RecordRef
        
        Private translationsListField As TranslationList
        
        Private vendorField As RecordRef
        
        ''' <summary>
        ''' Holds the wrapper object defined at the end of this file, which also carries the
        ''' replaceAll attribute that travels with the hierarchy versions.
        ''' </summary>
        Private hierarchyVersionsListField As OtherChargeResaleItemHierarchyVersionsList
        
        Private consumptionUnitField As RecordRef
        
        ''' <summary>
        ''' The three variance account references here are independent RecordRef values, each
        ''' omitted when Nothing.
        ''' </summary>
        Private billQtyVarianceAcctField As RecordRef
        
        Private billPriceVarianceAcctField As RecordRef
        
        Private billExchRateVarianceAcctField As RecordRef
        
        ''' <summary>
        ''' Custom field values travel as an array of CustomFieldRef, and each entry is written as a
        ''' customField element in the core platform namespace.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Serialized as an XML attribute on the record element instead of as a child element;
        ''' Nothing leaves the attribute out.
        ''' </summary>
        Private internalIdField As String
        
        ''' <summary>
        ''' Second identifier attribute, stored independently of internalIdField, so both, one or
        ''' neither may be set.
        ''' </summary>
        Private externalIdField As String
        
        ''' <summary>
        ''' Public surface of createdDateField. The setter does not touch createdDateSpecified, so
        ''' assigning a date here alone leaves it out of the XML.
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
        ''' XmlIgnore keeps this flag itself out of the XML. XmlSerializer recognises the naming
        ''' pattern of the property name plus Specified and uses this flag to gate the createdDate
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the field as it is, so Nothing stays Nothing rather than becoming an
        ''' empty string.
        ''' </summary>
        Public Property purchaseDescription() As String
            Get
                Return Me.purchaseDescriptionField
            End Get
            Set
                Me.purchaseDescriptionField = value
            End Set
        End Property
        
        Public Property manufacturingChargeItem() As Boolean
            Get
                Return Me.manufacturingChargeItemField
            End Get
            Set
                Me.manufacturingChargeItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property manufacturingChargeItemSpecified() As Boolean
            Get
                Return Me.manufacturingChargeItemFieldSpecified
            End Get
            Set
                Me.manufacturingChargeItemFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored Double even when costSpecified is False, so code reading a
        ''' deserialized record has to check costSpecified to know whether 0 was sent or the element
        ''' was absent.
        ''' </summary>
        Public Property cost() As Double
            Get
                Return Me.costField
            End Get
            Set
                Me.costField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set this to True after assigning cost when building a record to send; a deserialized
        ''' record has it True only if a cost element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property costSpecified() As Boolean
            Get
                Return Me.costFieldSpecified
            End Get
            Set
                Me.costFieldSpecified = value
            End Set
        End Property
        
        Public Property costUnits() As String
            Get
                Return Me.costUnitsField
            End Get
            Set
                Me.costUnitsField = value
            End Set
        End Property
        
        Public Property expenseAccount() As RecordRef
            Get
                Return Me.expenseAccountField
            End Get
            Set
                Me.expenseAccountField = value
            End Set
        End Property
        
        Public Property intercoExpenseAccount() As RecordRef
            Get
                Return Me.intercoExpenseAccountField
            End Get
            Set
                Me.intercoExpenseAccountField = value
            End Set
        End Property
        
        Public Property salesDescription() As String
            Get
                Return Me.salesDescriptionField
            End Get
            Set
                Me.salesDescriptionField = value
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property includeChildrenSpecified() As Boolean
            Get
                Return Me.includeChildrenFieldSpecified
            End Get
            Set
                Me.includeChildrenFieldSpecified = value
            End Set
        End Property
        
        Public Property incomeAccount() As RecordRef
            Get
                Return Me.incomeAccountField
            End Get
            Set
                Me.incomeAccountField = value
            End Set
        End Property
        
        Public Property intercoIncomeAccount() As RecordRef
            Get
                Return Me.intercoIncomeAccountField
            End Get
            Set
                Me.intercoIncomeAccountField = value
            End Set
        End Property
        
        Public Property isTaxable() As Boolean
            Get
                Return Me.isTaxableField
            End Get
            Set
                Me.isTaxableField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property isTaxableSpecified() As Boolean
            Get
                Return Me.isTaxableFieldSpecified
            End Get
            Set
                Me.isTaxableFieldSpecified = value
            End Set
        End Property
        
        Public Property matrixType() As ItemMatrixType
            Get
                Return Me.matrixTypeField
            End Get
            Set
                Me.matrixTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property matrixTypeSpecified() As Boolean
            Get
                Return Me.matrixTypeFieldSpecified
            End Get
            Set
                Me.matrixTypeFieldSpecified = value
            End Set
        End Property
        
        Public Property taxSchedule() As RecordRef
            Get
                Return Me.taxScheduleField
            End Get
            Set
                Me.taxScheduleField = value
            End Set
        End Property
        
        Public Property costEstimateType() As ItemCostEstimateType
            Get
                Return Me.costEstimateTypeField
            End Get
            Set
                Me.costEstimateTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property costEstimateTypeSpecified() As Boolean
            Get
                Return Me.costEstimateTypeFieldSpecified
            End Get
            Set
                Me.costEstimateTypeFieldSpecified = value
            End Set
        End Property
        
        Public Property costEstimate() As Double
            Get
                Return Me.costEstimateField
            End Get
            Set
                Me.costEstimateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property costEstimateSpecified() As Boolean
            Get
                Return Me.costEstimateFieldSpecified
            End Get
            Set
                Me.costEstimateFieldSpecified = value
            End Set
        End Property
        
        Public Property unitsType() As RecordRef
            Get
                Return Me.unitsTypeField
            End Get
            Set
                Me.unitsTypeField = value
            End Set
        End Property
        
        Public Property purchaseUnit() As RecordRef
            Get
                Return Me.purchaseUnitField
            End Get
            Set
                Me.purchaseUnitField = value
            End Set
        End Property
        
        Public Property saleUnit() As RecordRef
            Get
                Return Me.saleUnitField
            End Get
            Set
                Me.saleUnitField = value
            End Set
        End Property
        
        Public Property costEstimateUnits() As String
            Get
                Return Me.costEstimateUnitsField
            End Get
            Set
                Me.costEstimateUnitsField = value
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
        
        Public Property billingSchedule() As RecordRef
            Get
                Return Me.billingScheduleField
            End Get
            Set
                Me.billingScheduleField = value
            End Set
        End Property
        
        Public Property deferredRevenueAccount() As RecordRef
            Get
                Return Me.deferredRevenueAccountField
            End Get
            Set
                Me.deferredRevenueAccountField = value
            End Set
        End Property
        
        Public Property intercoDefRevAccount() As RecordRef
            Get
                Return Me.intercoDefRevAccountField
            End Get
            Set
                Me.intercoDefRevAccountField = value
            End Set
        End Property
        
        Public Property revRecSchedule() As RecordRef
            Get
                Return Me.revRecScheduleField
            End Get
            Set
                Me.revRecScheduleField = value
            End Set
        End Property
        
        Public Property deferralAccount() As RecordRef
            Get
                Return Me.deferralAccountField
            End Get
            Set
                Me.deferralAccountField = value
            End Set
        End Property
        
        Public Property amortizationTemplate() As RecordRef
            Get
                Return Me.amortizationTemplateField
            End Get
            Set
                Me.amortizationTemplateField = value
            End Set
        End Property
        
        Public Property residual() As String
            Get
                Return Me.residualField
            End Get
            Set
                Me.residualField = value
            End Set
        End Property
        
        Public Property deferRevRec() As Boolean
            Get
                Return Me.deferRevRecField
            End Get
            Set
                Me.deferRevRecField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property deferRevRecSpecified() As Boolean
            Get
                Return Me.deferRevRecFieldSpecified
            End Get
            Set
                Me.deferRevRecFieldSpecified = value
            End Set
        End Property
        
        Public Property revenueRecognitionRule() As RecordRef
            Get
                Return Me.revenueRecognitionRuleField
            End Get
            Set
                Me.revenueRecognitionRuleField = value
            End Set
        End Property
        
        Public Property revRecForecastRule() As RecordRef
            Get
                Return Me.revRecForecastRuleField
            End Get
            Set
                Me.revRecForecastRuleField = value
            End Set
        End Property
        
        Public Property revenueAllocationGroup() As RecordRef
            Get
                Return Me.revenueAllocationGroupField
            End Get
            Set
                Me.revenueAllocationGroupField = value
            End Set
        End Property
        
        Public Property createRevenuePlansOn() As RecordRef
            Get
                Return Me.createRevenuePlansOnField
            End Get
            Set
                Me.createRevenuePlansOnField = value
            End Set
        End Property
        
        Public Property directRevenuePosting() As Boolean
            Get
                Return Me.directRevenuePostingField
            End Get
            Set
                Me.directRevenuePostingField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property directRevenuePostingSpecified() As Boolean
            Get
                Return Me.directRevenuePostingFieldSpecified
            End Get
            Set
                Me.directRevenuePostingFieldSpecified = value
            End Set
        End Property
        
        Public Property contingentRevenueHandling() As Boolean
            Get
                Return Me.contingentRevenueHandlingField
            End Get
            Set
                Me.contingentRevenueHandlingField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property contingentRevenueHandlingSpecified() As Boolean
            Get
                Return Me.contingentRevenueHandlingFieldSpecified
            End Get
            Set
                Me.contingentRevenueHandlingFieldSpecified = value
            End Set
        End Property
        
        Public Property revReclassFXAccount() As RecordRef
            Get
                Return Me.revReclassFXAccountField
            End Get
            Set
                Me.revReclassFXAccountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter and setter pass the Long through unchanged; no lower bound is enforced, so a
        ''' negative value is kept as assigned.
        ''' </summary>
        Public Property amortizationPeriod() As Long
            Get
                Return Me.amortizationPeriodField
            End Get
            Set
                Me.amortizationPeriodField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property amortizationPeriodSpecified() As Boolean
            Get
                Return Me.amortizationPeriodFieldSpecified
            End Get
            Set
                Me.amortizationPeriodFieldSpecified = value
            End Set
        End Property
        
        Public Property minimumQuantity() As Long
            Get
                Return Me.minimumQuantityField
            End Get
            Set
                Me.minimumQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property minimumQuantitySpecified() As Boolean
            Get
                Return Me.minimumQuantityFieldSpecified
            End Get
            Set
                Me.minimumQuantityFieldSpecified = value
            End Set
        End Property
        
        Public Property minimumQuantityUnits() As String
            Get
                Return Me.minimumQuantityUnitsField
            End Get
            Set
                Me.minimumQuantityUnitsField = value
            End Set
        End Property
        
        Public Property enforceMinQtyInternally() As Boolean
            Get
                Return Me.enforceMinQtyInternallyField
            End Get
            Set
                Me.enforceMinQtyInternallyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property enforceMinQtyInternallySpecified() As Boolean
            Get
                Return Me.enforceMinQtyInternallyFieldSpecified
            End Get
            Set
                Me.enforceMinQtyInternallyFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The setter accepts any Long and makes no comparison against minimumQuantity.
        ''' </summary>
        Public Property maximumQuantity() As Long
            Get
                Return Me.maximumQuantityField
            End Get
            Set
                Me.maximumQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property maximumQuantitySpecified() As Boolean
            Get
                Return Me.maximumQuantityFieldSpecified
            End Get
            Set
                Me.maximumQuantityFieldSpecified = value
            End Set
        End Property
        
        Public Property softDescriptor() As String
            Get
                Return Me.softDescriptorField
            End Get
            Set
                Me.softDescriptorField = value
            End Set
        End Property
        
        Public Property isFulfillable() As Boolean
            Get
                Return Me.isFulfillableField
            End Get
            Set
                Me.isFulfillableField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property isFulfillableSpecified() As Boolean
            Get
                Return Me.isFulfillableFieldSpecified
            End Get
            Set
                Me.isFulfillableFieldSpecified = value
            End Set
        End Property
        
        Public Property generateAccruals() As Boolean
            Get
                Return Me.generateAccrualsField
            End Get
            Set
                Me.generateAccrualsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property generateAccrualsSpecified() As Boolean
            Get
                Return Me.generateAccrualsFieldSpecified
            End Get
            Set
                Me.generateAccrualsFieldSpecified = value
            End Set
        End Property
        
        Public Property costCategory() As RecordRef
            Get
                Return Me.costCategoryField
            End Get
            Set
                Me.costCategoryField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like every Double property here, the getter returns 0 for an unset value, which cannot
        ''' be told apart from a real zero without purchaseOrderQuantitySpecified.
        ''' </summary>
        Public Property purchaseOrderQuantity() As Double
            Get
                Return Me.purchaseOrderQuantityField
            End Get
            Set
                Me.purchaseOrderQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property purchaseOrderQuantitySpecified() As Boolean
            Get
                Return Me.purchaseOrderQuantityFieldSpecified
            End Get
            Set
                Me.purchaseOrderQuantityFieldSpecified = value
            End Set
        End Property
        
        Public Property purchaseOrderAmount() As Double
            Get
                Return Me.purchaseOrderAmountField
            End Get
            Set
                Me.purchaseOrderAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property purchaseOrderAmountSpecified() As Boolean
            Get
                Return Me.purchaseOrderAmountFieldSpecified
            End Get
            Set
                Me.purchaseOrderAmountFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored, not derived: this property is not recomputed from purchaseOrderQuantity, so the
        ''' two can disagree if they are assigned inconsistently.
        ''' </summary>
        Public Property purchaseOrderQuantityDiff() As Double
            Get
                Return Me.purchaseOrderQuantityDiffField
            End Get
            Set
                Me.purchaseOrderQuantityDiffField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property purchaseOrderQuantityDiffSpecified() As Boolean
            Get
                Return Me.purchaseOrderQuantityDiffFieldSpecified
            End Get
            Set
                Me.purchaseOrderQuantityDiffFieldSpecified = value
            End Set
        End Property
        
        Public Property receiptQuantity() As Double
            Get
                Return Me.receiptQuantityField
            End Get
            Set
                Me.receiptQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property receiptQuantitySpecified() As Boolean
            Get
                Return Me.receiptQuantityFieldSpecified
            End Get
            Set
                Me.receiptQuantityFieldSpecified = value
            End Set
        End Property
        
        Public Property receiptAmount() As Double
            Get
                Return Me.receiptAmountField
            End Get
            Set
                Me.receiptAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property receiptAmountSpecified() As Boolean
            Get
                Return Me.receiptAmountFieldSpecified
            End Get
            Set
                Me.receiptAmountFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same as purchaseOrderQuantityDiff: a stored value, independent of receiptQuantity and
        ''' receiptAmount.
        ''' </summary>
        Public Property receiptQuantityDiff() As Double
            Get
                Return Me.receiptQuantityDiffField
            End Get
            Set
                Me.receiptQuantityDiffField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property receiptQuantityDiffSpecified() As Boolean
            Get
                Return Me.receiptQuantityDiffFieldSpecified
            End Get
            Set
                Me.receiptQuantityDiffFieldSpecified = value
            End Set
        End Property
        
        Public Property pricesIncludeTax() As Boolean
            Get
                Return Me.pricesIncludeTaxField
            End Get
            Set
                Me.pricesIncludeTaxField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property pricesIncludeTaxSpecified() As Boolean
            Get
                Return Me.pricesIncludeTaxFieldSpecified
            End Get
            Set
                Me.pricesIncludeTaxFieldSpecified = value
            End Set
        End Property
        
        Public Property quantityPricingSchedule() As RecordRef
            Get
                Return Me.quantityPricingScheduleField
            End Get
            Set
                Me.quantityPricingScheduleField = value
            End Set
        End Property
        
        Public Property useMarginalRates() As Boolean
            Get
                Return Me.useMarginalRatesField
            End Get
            Set
                Me.useMarginalRatesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property useMarginalRatesSpecified() As Boolean
            Get
                Return Me.useMarginalRatesFieldSpecified
            End Get
            Set
                Me.useMarginalRatesFieldSpecified = value
            End Set
        End Property
        
        Public Property overallQuantityPricingType() As ItemOverallQuantityPricingType
            Get
                Return Me.overallQuantityPricingTypeField
            End Get
            Set
                Me.overallQuantityPricingTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property overallQuantityPricingTypeSpecified() As Boolean
            Get
                Return Me.overallQuantityPricingTypeFieldSpecified
            End Get
            Set
                Me.overallQuantityPricingTypeFieldSpecified = value
            End Set
        End Property
        
        Public Property pricingGroup() As RecordRef
            Get
                Return Me.pricingGroupField
            End Get
            Set
                Me.pricingGroupField = value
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
        
        Public Property parent() As RecordRef
            Get
                Return Me.parentField
            End Get
            Set
                Me.parentField = value
            End Set
        End Property
        
        Public Property isOnline() As Boolean
            Get
                Return Me.isOnlineField
            End Get
            Set
                Me.isOnlineField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property isOnlineSpecified() As Boolean
            Get
                Return Me.isOnlineFieldSpecified
            End Get
            Set
                Me.isOnlineFieldSpecified = value
            End Set
        End Property
        
        Public Property isGcoCompliant() As Boolean
            Get
                Return Me.isGcoCompliantField
            End Get
            Set
                Me.isGcoCompliantField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property isGcoCompliantSpecified() As Boolean
            Get
                Return Me.isGcoCompliantFieldSpecified
            End Get
            Set
                Me.isGcoCompliantFieldSpecified = value
            End Set
        End Property
        
        Public Property offerSupport() As Boolean
            Get
                Return Me.offerSupportField
            End Get
            Set
                Me.offerSupportField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property offerSupportSpecified() As Boolean
            Get
                Return Me.offerSupportFieldSpecified
            End Get
            Set
                Me.offerSupportFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Tri-state like the other Boolean properties; isInactive False is sent only when
        ''' isInactiveSpecified is True.
        ''' </summary>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property
        
        Public Property matrixItemNameTemplate() As String
            Get
                Return Me.matrixItemNameTemplateField
            End Get
            Set
                Me.matrixItemNameTemplateField = value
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property availableToPartnersSpecified() As Boolean
            Get
                Return Me.availableToPartnersFieldSpecified
            End Get
            Set
                Me.availableToPartnersFieldSpecified = value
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
        ''' The brackets escape the VB keyword Class; the XML element name is still class.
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
        ''' Serialized as a subsidiaryList wrapper element whose children are named recordRef in the
        ''' core platform namespace rather than this class's namespace. Because IsNullable is false,
        ''' Nothing entries inside the array are skipped instead of being written as nil elements.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  
        Public Property subsidiaryList() As RecordRef()
            Get
                Return Me.subsidiaryListField
            End Get
            Set
                Me.subsidiaryListField = value
            End Set
        End Property
        
        Public Property vsoePrice() As Double
            Get
                Return Me.vsoePriceField
            End Get
            Set
                Me.vsoePriceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property vsoePriceSpecified() As Boolean
            Get
                Return Me.vsoePriceFieldSpecified
            End Get
            Set
                Me.vsoePriceFieldSpecified = value
            End Set
        End Property
        
        Public Property vsoeSopGroup() As VsoeSopGroup
            Get
                Return Me.vsoeSopGroupField
            End Get
            Set
                Me.vsoeSopGroupField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property vsoeSopGroupSpecified() As Boolean
            Get
                Return Me.vsoeSopGroupFieldSpecified
            End Get
            Set
                Me.vsoeSopGroupFieldSpecified = value
            End Set
        End Property
        
        Public Property vsoeDeferral() As VsoeDeferral
            Get
                Return Me.vsoeDeferralField
            End Get
            Set
                Me.vsoeDeferralField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property vsoeDeferralSpecified() As Boolean
            Get
                Return Me.vsoeDeferralFieldSpecified
            End Get
            Set
                Me.vsoeDeferralFieldSpecified = value
            End Set
        End Property
        
        Public Property vsoePermitDiscount() As VsoePermitDiscount
            Get
                Return Me.vsoePermitDiscountField
            End Get
            Set
                Me.vsoePermitDiscountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property vsoePermitDiscountSpecified() As Boolean
            Get
                Return Me.vsoePermitDiscountFieldSpecified
            End Get
            Set
                Me.vsoePermitDiscountFieldSpecified = value
            End Set
        End Property
        
        Public Property vsoeDelivered() As Boolean
            Get
                Return Me.vsoeDeliveredField
            End Get
            Set
                Me.vsoeDeliveredField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property vsoeDeliveredSpecified() As Boolean
            Get
                Return Me.vsoeDeliveredFieldSpecified
            End Get
            Set
                Me.vsoeDeliveredFieldSpecified = value
            End Set
        End Property
        
        Public Property itemRevenueCategory() As RecordRef
            Get
                Return Me.itemRevenueCategoryField
            End Get
            Set
                Me.itemRevenueCategoryField = value
            End Set
        End Property
        
        Public Property currency() As String
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each array entry is written as an itemOptions element inside an itemOptionsList wrapper.
        ''' Unlike subsidiaryList, no namespace is given, so the items take the namespace that
        ''' applies to this type's members.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("itemOptions", IsNullable:=false)>  
        Public Property itemOptionsList() As RecordRef()
            Get
                Return Me.itemOptionsListField
            End Get
            Set
                Me.itemOptionsListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Entries become matrixOption elements inside a matrixOptionList wrapper; a zero-length
        ''' array yields an empty wrapper, while Nothing yields no element.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("matrixOption", IsNullable:=false)>  
        Public Property matrixOptionList() As SelectCustomFieldRef()
            Get
                Return Me.matrixOptionListField
            End Get
            Set
                Me.matrixOptionListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike the array properties, this one holds a single list object, so its element layout
        ''' is decided by the ItemVendorList type rather than by attributes here.
        ''' </summary>
        Public Property itemVendorList() As ItemVendorList
            Get
                Return Me.itemVendorListField
            End Get
            Set
                Me.itemVendorListField = value
            End Set
        End Property
        
        Public Property pricingMatrix() As PricingMatrix
            Get
                Return Me.pricingMatrixField
            End Get
            Set
                Me.pricingMatrixField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same pattern as itemVendorList: one nested object whose layout comes from its own type.
        ''' </summary>
        Public Property accountingBookDetailList() As ItemAccountingBookDetailList
            Get
                Return Me.accountingBookDetailListField
            End Get
            Set
                Me.accountingBookDetailListField = value
            End Set
        End Property
        
        Public Property purchaseTaxCode() As RecordRef
            Get
                Return Me.purchaseTaxCodeField
            End Get
            Set
                Me.purchaseTaxCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read rateSpecified first, because rate returns 0 both when no rate element arrived and
        ''' when 0 was sent.
        ''' </summary>
        Public Property rate() As Double
            Get
                Return Me.rateField
            End Get
            Set
                Me.rateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  
        Public Property rateSpecified() As Boolean
            Get
                Return Me.rateFieldSpecified
            End Get
            Set
                Me.rateFieldSpecified = value
            End Set
        End Property
        
        Public Property salesTaxCode() As RecordRef
            Get
                Return Me.salesTaxCodeField
            End Get
            Set
                Me.salesTaxCodeField = value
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
        
        Public Property vendor() As RecordRef
            Get
                Return Me.vendorField
            End Get
            Set
                Me.vendorField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns the same wrapper instance it stores, so changes made to the returned object's
        ''' array or replaceAll flag show on this record without reassigning it.
        ''' </summary>
        Public Property hierarchyVersionsList() As OtherChargeResaleItemHierarchyVersionsList
            Get
                Return Me.hierarchyVersionsListField
            End Get
            Set
                Me.hierarchyVersionsListField = value
            End Set
        End Property
        
        Public Property consumptionUnit() As RecordRef
            Get
                Return Me.consumptionUnitField
            End Get
            Set
                Me.consumptionUnitField = value
            End Set
        End Property
        
        Public Property billQtyVarianceAcct() As RecordRef
            Get
                Return Me.billQtyVarianceAcctField
            End Get
            Set
                Me.billQtyVarianceAcctField = value
            End Set
        End Property
        
        Public Property billPriceVarianceAcct() As RecordRef
            Get
                Return Me.billPriceVarianceAcctField
            End Get
            Set
                Me.billPriceVarianceAcctField = value
            End Set
        End Property
        
        Public Property billExchRateVarianceAcct() As RecordRef
            Get
                Return Me.billExchRateVarianceAcctField
            End Get
            Set
                Me.billExchRateVarianceAcctField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each CustomFieldRef is written as a customField element in the core platform namespace
        ''' inside a customFieldList wrapper; Nothing entries are skipped because IsNullable is
        ''' false.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlAttribute makes this an attribute of the record's element, so it has to stay a simple
        ''' value type such as String; a Nothing value writes no internalId attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Also an attribute. Setting externalId does not clear or change internalId, so a record
        ''' can carry both.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  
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
    ''' Wraps the hierarchy versions of an OtherChargeResaleItem so they travel as one element
    ''' together with a replaceAll attribute. It shares the accounting lists namespace and, unlike
    ''' the record class, does not inherit Record.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class OtherChargeResaleItemHierarchyVersionsList
        
        ''' <summary>
        ''' Array of entries. Nothing and a zero-length array both produce no entry elements,
        ''' because the property below is mapped without a wrapper.
        ''' </summary>
        Private otherChargeResaleItemHierarchyVersionsField() As OtherChargeResaleItemHierarchyVersions
        
        ''' <summary>
        ''' The initializer makes a new or deserialized instance start with replaceAll True.
        ''' Together with DefaultValue(true) below, a True value is left out of the XML and an
        ''' absent attribute reads back as True.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' XmlElement on an array drops the wrapper. Each entry is written as a sibling
        ''' otherChargeResaleItemHierarchyVersions element directly inside this list's element, and
        ''' incoming repeated elements are collected back into the array.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("otherChargeResaleItemHierarchyVersions")>  
        Public Property otherChargeResaleItemHierarchyVersions() As OtherChargeResaleItemHierarchyVersions()
            Get
                Return Me.otherChargeResaleItemHierarchyVersionsField
            End Get
            Set
                Me.otherChargeResaleItemHierarchyVersionsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DefaultValue(true) tells XmlSerializer to skip the attribute when it equals True, so
        ''' only a False value is written, as replaceAll="false". The field initializer and this
        ''' attribute must keep the same value, or an omitted True would read back differently than
        ''' it was set.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
End Namespace
