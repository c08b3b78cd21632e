Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' Serializable data record for a resold service item, exchanged with the SOAP service through
    ''' XmlSerializer. The XmlType namespace must match the service schema, or the elements are
    ''' written in a namespace the service does not recognise. No attribute renames the properties,
    ''' so each property name is also its XML element name. Renaming a property therefore changes
    ''' what goes on the wire. DebuggerStepThrough makes the debugger step over every accessor here.
    ''' Editing this file by hand is fragile, because regenerating the web reference replaces it.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ServiceResaleItem
        Inherits Record
        
        ''' <summary>
        ''' Backing store for createdDate. A new instance holds Date.MinValue with Kind Unspecified.
        ''' Only the accessors below or the serializer change it.
        ''' </summary>
        Private createdDateField As Date
        
        ''' <summary>
        ''' Starts False. A freshly built record therefore sends no createdDate, whatever date the
        ''' field holds, until a caller or a parsed response sets this flag.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Kept apart from createdDateField. Nothing in the class compares the two, so a
        ''' modification date earlier than the creation date is stored and sent exactly as given.
        ''' </summary>
        Private lastModifiedDateField As Date
        
        ''' <summary>
        ''' After a response is read, this flag is True only if the response carried a
        ''' lastModifiedDate element. Check it before relying on the date.
        ''' </summary>
        Private lastModifiedDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' String fields have no Specified partner. A Nothing reference is their only marker of
        ''' absence, and it is also the starting value of every String field in a new instance.
        ''' </summary>
        Private purchaseDescriptionField As String
        
        ''' <summary>
        ''' Starts False. A Boolean can never be Nothing, so the paired flag below is the only way
        ''' to tell an explicit False from a value that was never set.
        ''' </summary>
        Private manufacturingChargeItemField As Boolean
        
        ''' <summary>
        ''' Setting manufacturingChargeItem leaves this flag untouched. To send the value, set the
        ''' flag True as well, even when the value is False.
        ''' </summary>
        Private manufacturingChargeItemFieldSpecified As Boolean
        
        ''' <summary>
        ''' Held as a binary Double. A price such as 19.99 is stored as its nearest representable
        ''' value, so sums or products computed before sending can drift in the last digits.
        ''' </summary>
        Private costField As Double
        
        ''' <summary>
        ''' Starts False. A cost assigned by the caller stays off the wire until this flag is set
        ''' too.
        ''' </summary>
        Private costFieldSpecified As Boolean
        
        ''' <summary>
        ''' Free text kept beside cost. The class does not check it against unitsType, purchaseUnit
        ''' or saleUnit, and does not require it when cost is sent.
        ''' </summary>
        Private costUnitsField As String
        
        ''' <summary>
        ''' Reference fields start as Nothing. No RecordRef member in this class has a Specified
        ''' flag, so assigning a reference is enough to send it, and resetting it to Nothing is the
        ''' only way to stop sending it.
        ''' </summary>
        Private expenseAccountField As RecordRef
        
        ''' <summary>
        ''' Independent of expenseAccountField. Setting one account reference never fills in the
        ''' other.
        ''' </summary>
        Private intercoExpenseAccountField As RecordRef
        
        ''' <summary>
        ''' Separate from purchaseDescriptionField. Assigning one description never copies text into
        ''' the other, so each must be set on its own.
        ''' </summary>
        Private salesDescriptionField As String
        
        Private includeChildrenField As Boolean
        
        ''' <summary>
        ''' Flag for includeChildren. Like the other flags, it survives changes to the value and is
        ''' changed only by its own setter or by deserialization.
        ''' </summary>
        Private includeChildrenFieldSpecified As Boolean
        
        ''' <summary>
        ''' incomeAccount and intercoIncomeAccount are two unrelated references here. Either can be
        ''' sent without the other.
        ''' </summary>
        Private incomeAccountField As RecordRef
        
        Private intercoIncomeAccountField As RecordRef
        
        ''' <summary>
        ''' Nothing here ties the tax schedule to isTaxable, salesTaxCode or purchaseTaxCode. Each
        ''' is sent or omitted on its own.
        ''' </summary>
        Private taxScheduleField As RecordRef
        
        ''' <summary>
        ''' The value and its flag are separate fields. Turning the flag off keeps the stored enum,
        ''' so turning it back on resends the earlier value unless matrixType is reassigned first.
        ''' </summary>
        Private matrixTypeField As ItemMatrixType
        
        Private matrixTypeFieldSpecified As Boolean
        
        Private isTaxableField As Boolean
        
        Private isTaxableFieldSpecified As Boolean
        
        ''' <summary>
        ''' costEstimateType and costEstimate each carry their own flag. Either can be sent without
        ''' the other, and the class does not derive one from the other.
        ''' </summary>
        Private costEstimateTypeField As ItemCostEstimateType
        
        Private costEstimateTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Binary Double with its own flag. A costEstimate assigned without costEstimateSpecified
        ''' is kept in memory but never written.
        ''' </summary>
        Private costEstimateField As Double
        
        Private costEstimateFieldSpecified As Boolean
        
        ''' <summary>
        ''' unitsType, purchaseUnit, saleUnit and consumptionUnit are four separate references.
        ''' Nothing here checks that the unit references agree with the units type.
        ''' </summary>
        Private unitsTypeField As RecordRef
        
        Private purchaseUnitField As RecordRef
        
        Private saleUnitField As RecordRef
        
        ''' <summary>
        ''' Text companion to costEstimate. Being a String, it is sent whenever it is not Nothing,
        ''' even while costEstimateSpecified is False.
        ''' </summary>
        Private costEstimateUnitsField As String
        
        Private issueProductField As RecordRef
        
        Private billingScheduleField As RecordRef
        
        ''' <summary>
        ''' deferredRevenueAccount and intercoDefRevAccount are stored independently. The class
        ''' never copies one into the other.
        ''' </summary>
        Private deferredRevenueAccountField As RecordRef
        
        Private intercoDefRevAccountField As RecordRef
        
        Private revRecScheduleField As RecordRef
        
        Private deferralAccountField As RecordRef
        
        Private amortizationTemplateField As RecordRef
        
        Private residualField As String
        
        ''' <summary>
        ''' Starts False. With deferRevRecSpecified also False, the element is omitted rather than
        ''' sent as false.
        ''' </summary>
        Private deferRevRecField As Boolean
        
        Private deferRevRecFieldSpecified As Boolean
        
        ''' <summary>
        ''' The revenue recognition references are plain references with no cross-check here. For
        ''' example, revenueRecognitionRule and revRecForecastRule may be set to the same record or
        ''' left one Nothing.
        ''' </summary>
        Private revenueRecognitionRuleField As RecordRef
        
        Private revRecForecastRuleField As RecordRef
        
        Private revenueAllocationGroupField As RecordRef
        
        Private createRevenuePlansOnField As RecordRef
        
        ''' <summary>
        ''' directRevenuePosting and contingentRevenueHandling are independent Booleans, each with
        ''' its own flag. Setting both True is not prevented by this class.
        ''' </summary>
        Private directRevenuePostingField As Boolean
        
        Private directRevenuePostingFieldSpecified As Boolean
        
        Private contingentRevenueHandlingField As Boolean
        
        Private contingentRevenueHandlingFieldSpecified As Boolean
        
        Private revReclassFXAccountField As RecordRef
        
        ''' <summary>
        ''' Stored as a Long. Assigning from a Double needs a conversion such as CLng, which rounds
        ''' half to even, so CLng(2.5) is 2 and CLng(3.5) is 4.
        ''' </summary>
        Private amortizationPeriodField As Long
        
        Private amortizationPeriodFieldSpecified As Boolean
        
        ''' <summary>
        ''' The quantity limits are not checked against each other here. With both flags set,
        ''' minimumQuantity = 10 and maximumQuantity = 5 are both written as given.
        ''' </summary>
        Private minimumQuantityField As Long
        
        Private minimumQuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' Independent of minimumQuantitySpecified. Sending this Boolean without any minimum
        ''' quantity is not prevented here.
        ''' </summary>
        Private enforceMinQtyInternallyField As Boolean
        
        Private enforceMinQtyInternallyFieldSpecified As Boolean
        
        Private maximumQuantityField As Long
        
        Private maximumQuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' Plain text with no length check or trimming in this class. Leading and trailing spaces
        ''' are written as they are.
        ''' </summary>
        Private softDescriptorField As String
        
        Private pricesIncludeTaxField As Boolean
        
        Private pricesIncludeTaxFieldSpecified As Boolean
        
        ''' <summary>
        ''' The quantity pricing schedule reference is sent on its own. The class does not tie it to
        ''' useMarginalRates or overallQuantityPricingType.
        ''' </summary>
        Private quantityPricingScheduleField As RecordRef
        
        Private useMarginalRatesField As Boolean
        
        Private useMarginalRatesFieldSpecified As Boolean
        
        ''' <summary>
        ''' The enum starts at its zero value. Like every enum member here, it is written only while
        ''' its flag is True.
        ''' </summary>
        Private overallQuantityPricingTypeField As ItemOverallQuantityPricingType
        
        Private overallQuantityPricingTypeFieldSpecified As Boolean
        
        Private isFulfillableField As Boolean
        
        Private isFulfillableFieldSpecified As Boolean
        
        ''' <summary>
        ''' Flag-paired Boolean. generateAccruals = True with generateAccrualsSpecified False sends
        ''' nothing.
        ''' </summary>
        Private generateAccrualsField As Boolean
        
        Private generateAccrualsFieldSpecified As Boolean
        
        Private costCategoryField As RecordRef
        
        ''' <summary>
        ''' The three purchase order values and the three receipt values below are six unrelated
        ''' Doubles here. Each has its own flag, and none is computed from another.
        ''' </summary>
        Private purchaseOrderQuantityField As Double
        
        Private purchaseOrderQuantityFieldSpecified As Boolean
        
        Private purchaseOrderAmountField As Double
        
        Private purchaseOrderAmountFieldSpecified As Boolean
        
        Private purchaseOrderQuantityDiffField As Double
        
        Private purchaseOrderQuantityDiffFieldSpecified As Boolean
        
        Private receiptQuantityField As Double
        
        Private receiptQuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' receiptAmount is a Double, so currency amounts carry binary rounding. For example, 0.1 +
        ''' 0.2 stored here is not exactly 0.3.
        ''' </summary>
        Private receiptAmountField As Double
        
        Private receiptAmountFieldSpecified As Boolean
        
        Private receiptQuantityDiffField As Double
        
        Private receiptQuantityDiffFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Nothing pricingGroup simply omits the element. There is no way to send an explicit
        ''' empty reference through this field.
        ''' </summary>
        Private pricingGroupField As RecordRef
        
        Private minimumQuantityUnitsField As String
        
        ''' <summary>
        ''' Double with a paired flag. Reading it after a response without checking
        ''' vsoePriceSpecified cannot tell an absent price from a price of 0.
        ''' </summary>
        Private vsoePriceField As Double
        
        Private vsoePriceFieldSpecified As Boolean
        
        ''' <summary>
        ''' The three VSOE enums and vsoeDelivered each keep their own flag. Any subset of them can
        ''' be sent.
        ''' </summary>
        Private vsoeSopGroupField As VsoeSopGroup
        
        Private vsoeSopGroupFieldSpecified As Boolean
        
        Private vsoeDeferralField As VsoeDeferral
        
        Private vsoeDeferralFieldSpecified As Boolean
        
        Private vsoePermitDiscountField As VsoePermitDiscount
        
        Private vsoePermitDiscountFieldSpecified As Boolean
        
        Private vsoeDeliveredField As Boolean
        
        Private vsoeDeliveredFieldSpecified As Boolean
        
        Private itemRevenueCategoryField As RecordRef
        
        ''' <summary>
        ''' createJob is sent only while createJobSpecified is True. Leaving the flag False keeps
        ''' the value local to this object.
        ''' </summary>
        Private createJobField As Boolean
        
        Private createJobFieldSpecified As Boolean
        
        ''' <summary>
        ''' The template text is stored verbatim. No placeholder syntax is checked or expanded here.
        ''' </summary>
        Private matrixItemNameTemplateField As String
        
        Private storeDisplayNameField As String
        
        ''' <summary>
        ''' The thumbnail and full image are two separate references. Setting one does not fill in
        ''' the other.
        ''' </summary>
        Private storeDisplayThumbnailField As RecordRef
        
        Private storeDisplayImageField As RecordRef
        
        Private storeDescriptionField As String
        
        Private storeDetailedDescriptionField As String
        
        Private storeItemTemplateField As RecordRef
        
        ''' <summary>
        ''' pageTitle, urlComponent and the store descriptions are independent strings. Nothing here
        ''' builds one from another, for example the URL component from the display name.
        ''' </summary>
        Private pageTitleField As String
        
        Private urlComponentField As String
        
        Private metaTagHtmlField As String
        
        ''' <summary>
        ''' Flag-paired Boolean. excludeFromSitemap = False is sent only if
        ''' excludeFromSitemapSpecified is True.
        ''' </summary>
        Private excludeFromSitemapField As Boolean
        
        Private excludeFromSitemapFieldSpecified As Boolean
        
        Private sitemapPriorityField As SitemapPriority
        
        Private sitemapPriorityFieldSpecified As Boolean
        
        Private searchKeywordsField As String
        
        ''' <summary>
        ''' isDonationItem, showDefaultDonationAmount and maxDonationAmount are independent members.
        ''' The class does not require the donation flag before the other two are sent.
        ''' </summary>
        Private isDonationItemField As Boolean
        
        Private isDonationItemFieldSpecified As Boolean
        
        Private showDefaultDonationAmountField As Boolean
        
        Private showDefaultDonationAmountFieldSpecified As Boolean
        
        Private maxDonationAmountField As Double
        
        Private maxDonationAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Not linked to noPriceMessage. The message string is stored and sent whether or not
        ''' dontShowPrice is set.
        ''' </summary>
        Private dontShowPriceField As Boolean
        
        Private dontShowPriceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Sent whenever it is not Nothing, regardless of dontShowPrice or its flag.
        ''' </summary>
        Private noPriceMessageField As String
        
        Private outOfStockMessageField As String
        
        Private onSpecialField As Boolean
        
        Private onSpecialFieldSpecified As Boolean
        
        ''' <summary>
        ''' The enum is held independently of outOfStockMessage. Each is sent or omitted on its own
        ''' rules.
        ''' </summary>
        Private outOfStockBehaviorField As ItemOutOfStockBehavior
        
        Private outOfStockBehaviorFieldSpecified As Boolean
        
        Private relatedItemsDescriptionField As String
        
        Private specialsDescriptionField As String
        
        ''' <summary>
        ''' Starts as Nothing. A response that carries the list replaces whatever object was here
        ''' with a newly built one.
        ''' </summary>
        Private itemTaskTemplatesListField As ServiceItemTaskTemplatesList
        
        Private featuredDescriptionField As String
        
        ''' <summary>
        ''' The custom form reference is sent like any other reference. Nothing here checks that it
        ''' suits this record type.
        ''' </summary>
        Private customFormField As RecordRef
        
        ''' <summary>
        ''' A plain string, unrelated to internalIdField and externalIdField. Setting itemId does
        ''' not identify the record by attribute.
        ''' </summary>
        Private itemIdField As String
        
        Private upcCodeField As String
        
        Private displayNameField As String
        
        Private vendorNameField As String
        
        ''' <summary>
        ''' Any RecordRef can be stored, including one that refers to this same record. No cycle
        ''' check happens in this class.
        ''' </summary>
        Private parentField As RecordRef
        
        ''' <summary>
        ''' isOnline, isGcoCompliant, offerSupport, isInactive and availableToPartners are five
        ''' separate Boolean and flag pairs. Each must be flagged on its own to be sent.
        ''' </summary>
        Private isOnlineField As Boolean
        
        Private isOnlineFieldSpecified As Boolean
        
        Private isGcoCompliantField As Boolean
        
        Private isGcoCompliantFieldSpecified As Boolean
        
        Private offerSupportField As Boolean
        
        Private offerSupportFieldSpecified As Boolean
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private availableToPartnersField As Boolean
        
        Private availableToPartnersFieldSpecified As Boolean
        
        ''' <summary>
        ''' department, class and location are three independent references. This class does not
        ''' require any of them.
        ''' </summary>
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        ''' <summary>
        ''' Starts as Nothing, so no location element is written until a reference is assigned.
        ''' </summary>
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Array properties store and return this array directly, without copying it. Changing an
        ''' element through the getter changes the record that will be serialized.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        ''' <summary>
        ''' A String rather than a reference. Any text, including an empty string, is written as
        ''' element content when not Nothing.
        ''' </summary>
        Private currencyField As String
        
        ''' <summary>
        ''' Nested object written with its own content when not Nothing. The object is shared with
        ''' callers, so edits through the getter change this record.
        ''' </summary>
        Private billingRatesMatrixField As BillingRatesMatrix
        
        Private accountingBookDetailListField As ItemAccountingBookDetailList
        
        ''' <summary>
        ''' Array fields start as Nothing. When a response contains the list, the serializer builds
        ''' a new array and assigns it through the setter, replacing any array held before.
        ''' </summary>
        Private itemOptionsListField() As RecordRef
        
        ''' <summary>
        ''' Typed as SelectCustomFieldRef. Entries are written as that type, and a Nothing entry is
        ''' skipped rather than sent.
        ''' </summary>
        Private matrixOptionListField() As SelectCustomFieldRef
        
        Private itemVendorListField As ItemVendorList
        
        ''' <summary>
        ''' Starts as Nothing. Only a non-Nothing matrix produces the pricingMatrix element.
        ''' </summary>
        Private pricingMatrixField As PricingMatrix
        
        Private purchaseTaxCodeField As RecordRef
        
        ''' <summary>
        ''' Double with its own flag, unrelated to pricingMatrixField. Setting rate does not change
        ''' the matrix or the reverse.
        ''' </summary>
        Private rateField As Double
        
        Private rateFieldSpecified As Boolean
        
        Private salesTaxCodeField As RecordRef
        
        ''' <summary>
        ''' The list objects below start as Nothing and are held by reference. Nothing in the class
        ''' creates them on demand.
        ''' </summary>
        Private siteCategoryListField As SiteCategoryList
        
        Private translationsListField As TranslationList
        
        Private vendorField As RecordRef
        
        Private presentationItemListField As PresentationItemList
        
        ''' <summary>
        ''' Starts as Nothing. The type is specific to this record, so it cannot be shared with list
        ''' fields of other types.
        ''' </summary>
        Private hierarchyVersionsListField As ServiceResaleItemHierarchyVersionsList
        
        Private consumptionUnitField As RecordRef
        
        ''' <summary>
        ''' The three variance accounts are independent references. Any of them may be Nothing while
        ''' the others are set.
        ''' </summary>
        Private billQtyVarianceAcctField As RecordRef
        
        Private billPriceVarianceAcctField As RecordRef
        
        Private billExchRateVarianceAcctField As RecordRef
        
        ''' <summary>
        ''' Holds CustomFieldRef entries, which may be subtypes at run time. A new instance has
        ''' Nothing here, so no customFieldList wrapper is written.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Attribute value stored as text, with no format check. Nothing omits the attribute.
        ''' </summary>
        Private internalIdField As String
        
        ''' <summary>
        ''' Kept separately from internalIdField. A record may carry either identifier, both or
        ''' neither.
        ''' </summary>
        Private externalIdField As String
        
        ''' <summary>
        ''' A Date defaults to 0001-01-01 and is written only when createdDateSpecified is True. The
        ''' text produced depends on the Date's Kind. Utc ends in Z, Local carries the machine's
        ''' offset, and Unspecified carries no zone at all.
        ''' </summary>
        Public Property createdDate() As Date
            Get
                ' Returns the stored Date unchanged. No conversion to UTC or local time happens
                ' here, so the caller sees the Kind that was assigned or parsed.
                Return Me.createdDateField
            End Get
            Set
                ' Stores the date as it is and leaves createdDateSpecified alone. Assigning a date
                ' does not by itself cause it to be sent.
                Me.createdDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Value-type members cannot be Nothing, so XmlSerializer relies on a companion flag
        ''' instead. An element such as createdDate is written only while its Specified flag is
        ''' True. When a response contains the element, deserialization sets the flag to True.
        ''' XmlIgnore keeps the flag itself out of the XML. Every Boolean, Double, Long, Date and
        ''' enum property below follows this same pairing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property createdDateSpecified() As Boolean
            Get
                ' Reports only the flag. It does not look at whether createdDate differs from its
                ' default.
                Return Me.createdDateFieldSpecified
            End Get
            Set
                ' Clearing the flag keeps the stored date. Only whether the element is written
                ' changes.
                Me.createdDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The same Kind rule applies to lastModifiedDate. A value that is read and then sent back
        ''' keeps the zone form it arrived with.
        ''' </summary>
        Public Property lastModifiedDate() As Date
            Get
                ' For dates read from XML, a value ending in Z comes back with Kind Utc and one
                ' without any zone comes back Unspecified.
                Return Me.lastModifiedDateField
            End Get
            Set
                ' No validation. Date.MinValue can be assigned and would be written if the flag is
                ' True.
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
        
        ''' <summary>
        ''' For String members, Nothing omits the element. An empty string writes an empty element,
        ''' so the two reach the service differently.
        ''' </summary>
        Public Property purchaseDescription() As String
            Get
                ' Returns the stored reference, which may be Nothing in a new instance or after a
                ' response without this element.
                Return Me.purchaseDescriptionField
            End Get
            Set
                ' Accepts Nothing, which removes the element from the next serialization.
                Me.purchaseDescriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Boolean defaults to False and is sent only with manufacturingChargeItemSpecified True.
        ''' </summary>
        Public Property manufacturingChargeItem() As Boolean
            Get
                Return Me.manufacturingChargeItemField
            End Get
            Set
                Me.manufacturingChargeItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property manufacturingChargeItemSpecified() As Boolean
            Get
                Return Me.manufacturingChargeItemFieldSpecified
            End Get
            Set
                Me.manufacturingChargeItemFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The Double is written with XmlConvert, which uses the invariant culture and round-trip
        ''' formatting. For example, cost = 12.5 with costSpecified = True produces
        ''' &lt;cost&gt;12.5&lt;/cost&gt;, even on a machine whose locale uses a decimal comma. With
        ''' costSpecified False, no cost element is sent, and a real zero cannot be told apart from
        ''' an unset value.
        ''' </summary>
        Public Property cost() As Double
            Get
                ' After a response is read, check costSpecified before trusting this value. If the
                ' element was absent, the getter still returns 0.
                Return Me.costField
            End Get
            Set
                ' Negative values, NaN and infinities are all stored as given. The class performs
                ' no range check on cost.
                Me.costField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set this flag only when cost holds a value meant for the service. Leaving it True after
        ''' clearing cost back to 0 sends &lt;cost&gt;0&lt;/cost&gt;.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property costSpecified() As Boolean
            Get
                Return Me.costFieldSpecified
            End Get
            Set
                ' Changes only whether cost is written. The stored amount is kept in either case.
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
        
        ''' <summary>
        ''' For RecordRef members, Nothing omits the element. A non-Nothing reference is written as
        ''' a nested element with whatever RecordRef carries.
        ''' </summary>
        Public Property expenseAccount() As RecordRef
            Get
                ' Returns the same RecordRef object that was stored, so editing its members
                ' changes this record too.
                Return Me.expenseAccountField
            End Get
            Set
                ' Keeps the caller's reference rather than a copy. Later changes to that object
                ' show up when this record is serialized.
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        Public Property taxSchedule() As RecordRef
            Get
                Return Me.taxScheduleField
            End Get
            Set
                Me.taxScheduleField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Enum values are written by their serialized names. A new enum field holds the type's
        ''' default member, which is sent only when matrixTypeSpecified is True.
        ''' </summary>
        Public Property matrixType() As ItemMatrixType
            Get
                ' Returns whatever enum value is stored, even when matrixTypeSpecified is False.
                Return Me.matrixTypeField
            End Get
            Set
                ' No check that the value is a named member of the enum. The assignment itself
                ' always succeeds.
                Me.matrixTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Without this flag, matrixType is never written, whatever its value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property matrixTypeSpecified() As Boolean
            Get
                Return Me.matrixTypeFieldSpecified
            End Get
            Set
                Me.matrixTypeFieldSpecified = value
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isTaxableSpecified() As Boolean
            Get
                Return Me.isTaxableFieldSpecified
            End Get
            Set
                Me.isTaxableFieldSpecified = value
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        ''' <summary>
        ''' residual is held as text, not as a number. The String rules apply: Nothing omits it and
        ''' an empty string writes an empty element.
        ''' </summary>
        Public Property residual() As String
            Get
                Return Me.residualField
            End Get
            Set
                Me.residualField = value
            End Set
        End Property
        
        ''' <summary>
        ''' deferRevRec False is sent only when deferRevRecSpecified is True.
        ''' </summary>
        Public Property deferRevRec() As Boolean
            Get
                Return Me.deferRevRecField
            End Get
            Set
                Me.deferRevRecField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        ''' A Long maps to a 64-bit integer in the XML. Values range up to
        ''' 9,223,372,036,854,775,807, and the element is written only with
        ''' amortizationPeriodSpecified True.
        ''' </summary>
        Public Property amortizationPeriod() As Long
            Get
                ' Returns the stored count even when its flag is False, so callers must read
                ' amortizationPeriodSpecified to know whether the value is meaningful.
                Return Me.amortizationPeriodField
            End Get
            Set
                Me.amortizationPeriodField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amortizationPeriodSpecified() As Boolean
            Get
                Return Me.amortizationPeriodFieldSpecified
            End Get
            Set
                Me.amortizationPeriodFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The value is stored as given. Nothing in this class compares it with maximumQuantity or
        ''' rejects negative numbers.
        ''' </summary>
        Public Property minimumQuantity() As Long
            Get
                Return Me.minimumQuantityField
            End Get
            Set
                ' The minimum quantity is stored even if it is below 0 or above maximumQuantity.
                ' Any rejection happens outside this class.
                Me.minimumQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property minimumQuantitySpecified() As Boolean
            Get
                Return Me.minimumQuantityFieldSpecified
            End Get
            Set
                Me.minimumQuantityFieldSpecified = value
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property enforceMinQtyInternallySpecified() As Boolean
            Get
                Return Me.enforceMinQtyInternallyFieldSpecified
            End Get
            Set
                Me.enforceMinQtyInternallyFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored unchecked, like minimumQuantity. It is sent only while maximumQuantitySpecified
        ''' is True.
        ''' </summary>
        Public Property maximumQuantity() As Long
            Get
                Return Me.maximumQuantityField
            End Get
            Set
                ' Stored as given. Setting it alone does not set maximumQuantitySpecified.
                Me.maximumQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        ''' <summary>
        ''' pricesIncludeTax is written only while pricesIncludeTaxSpecified is True. A False left
        ''' unflagged is never seen by the service.
        ''' </summary>
        Public Property pricesIncludeTax() As Boolean
            Get
                Return Me.pricesIncludeTaxField
            End Get
            Set
                Me.pricesIncludeTaxField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property overallQuantityPricingTypeSpecified() As Boolean
            Get
                Return Me.overallQuantityPricingTypeFieldSpecified
            End Get
            Set
                Me.overallQuantityPricingTypeFieldSpecified = value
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        ''' Double quantities go through the same invariant, round-trip formatting as cost. A value
        ''' like 0.1 is sent as its closest binary form, printed as 0.1.
        ''' </summary>
        Public Property purchaseOrderQuantity() As Double
            Get
                ' Returns the stored quantity whether or not purchaseOrderQuantitySpecified is
                ' True.
                Return Me.purchaseOrderQuantityField
            End Get
            Set
                ' Fractional quantities such as 2.5 are accepted. The class does not round
                ' quantities to whole units.
                Me.purchaseOrderQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property purchaseOrderAmountSpecified() As Boolean
            Get
                Return Me.purchaseOrderAmountFieldSpecified
            End Get
            Set
                Me.purchaseOrderAmountFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' This Double is sent only with purchaseOrderQuantityDiffSpecified True. The class does
        ''' not derive it from purchaseOrderQuantity.
        ''' </summary>
        Public Property purchaseOrderQuantityDiff() As Double
            Get
                Return Me.purchaseOrderQuantityDiffField
            End Get
            Set
                Me.purchaseOrderQuantityDiffField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
                ' Returns the stored receipt quantity. A 0 here after a read may mean the element
                ' was missing, so check receiptQuantitySpecified.
                Return Me.receiptQuantityField
            End Get
            Set
                Me.receiptQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property receiptAmountSpecified() As Boolean
            Get
                Return Me.receiptAmountFieldSpecified
            End Get
            Set
                Me.receiptAmountFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent only with receiptQuantityDiffSpecified True. It is not computed from
        ''' receiptQuantity here.
        ''' </summary>
        Public Property receiptQuantityDiff() As Double
            Get
                Return Me.receiptQuantityDiffField
            End Get
            Set
                Me.receiptQuantityDiffField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property receiptQuantityDiffSpecified() As Boolean
            Get
                Return Me.receiptQuantityDiffFieldSpecified
            End Get
            Set
                Me.receiptQuantityDiffFieldSpecified = value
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
        
        ''' <summary>
        ''' Unlike minimumQuantity, this is a String, so it follows the Nothing-versus-empty rule
        ''' instead of the Specified flag.
        ''' </summary>
        Public Property minimumQuantityUnits() As String
            Get
                Return Me.minimumQuantityUnitsField
            End Get
            Set
                Me.minimumQuantityUnitsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A vsoePrice of 0 is sent only when vsoePriceSpecified is True. Otherwise it is omitted,
        ''' the same as an unset value.
        ''' </summary>
        Public Property vsoePrice() As Double
            Get
                ' Returns 0 for a new instance. Whether that 0 is sent depends only on
                ' vsoePriceSpecified.
                Return Me.vsoePriceField
            End Get
            Set
                Me.vsoePriceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        Public Property createJob() As Boolean
            Get
                Return Me.createJobField
            End Get
            Set
                Me.createJobField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property createJobSpecified() As Boolean
            Get
                Return Me.createJobFieldSpecified
            End Get
            Set
                Me.createJobFieldSpecified = value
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
        
        Public Property storeDisplayName() As String
            Get
                Return Me.storeDisplayNameField
            End Get
            Set
                Me.storeDisplayNameField = value
            End Set
        End Property
        
        Public Property storeDisplayThumbnail() As RecordRef
            Get
                Return Me.storeDisplayThumbnailField
            End Get
            Set
                Me.storeDisplayThumbnailField = value
            End Set
        End Property
        
        Public Property storeDisplayImage() As RecordRef
            Get
                Return Me.storeDisplayImageField
            End Get
            Set
                Me.storeDisplayImageField = value
            End Set
        End Property
        
        Public Property storeDescription() As String
            Get
                Return Me.storeDescriptionField
            End Get
            Set
                Me.storeDescriptionField = value
            End Set
        End Property
        
        Public Property storeDetailedDescription() As String
            Get
                Return Me.storeDetailedDescriptionField
            End Get
            Set
                Me.storeDetailedDescriptionField = value
            End Set
        End Property
        
        Public Property storeItemTemplate() As RecordRef
            Get
                Return Me.storeItemTemplateField
            End Get
            Set
                Me.storeItemTemplateField = value
            End Set
        End Property
        
        Public Property pageTitle() As String
            Get
                Return Me.pageTitleField
            End Get
            Set
                Me.pageTitleField = value
            End Set
        End Property
        
        Public Property urlComponent() As String
            Get
                Return Me.urlComponentField
            End Get
            Set
                Me.urlComponentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The serializer escapes markup in this text, so &lt; is sent as &amp;lt;. The value
        ''' travels as text, not as nested XML.
        ''' </summary>
        Public Property metaTagHtml() As String
            Get
                ' Returns the raw text as stored. The escaping applied on the wire is undone when
                ' a response is read back.
                Return Me.metaTagHtmlField
            End Get
            Set
                ' Any string is accepted. Markup in it is treated as text, not parsed into XML.
                Me.metaTagHtmlField = value
            End Set
        End Property
        
        Public Property excludeFromSitemap() As Boolean
            Get
                Return Me.excludeFromSitemapField
            End Get
            Set
                Me.excludeFromSitemapField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property excludeFromSitemapSpecified() As Boolean
            Get
                Return Me.excludeFromSitemapFieldSpecified
            End Get
            Set
                Me.excludeFromSitemapFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The sitemap priority enum is written only while sitemapPrioritySpecified is True. A new
        ''' instance holds the enum's default member.
        ''' </summary>
        Public Property sitemapPriority() As SitemapPriority
            Get
                Return Me.sitemapPriorityField
            End Get
            Set
                Me.sitemapPriorityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property sitemapPrioritySpecified() As Boolean
            Get
                Return Me.sitemapPriorityFieldSpecified
            End Get
            Set
                Me.sitemapPriorityFieldSpecified = value
            End Set
        End Property
        
        Public Property searchKeywords() As String
            Get
                Return Me.searchKeywordsField
            End Get
            Set
                Me.searchKeywordsField = value
            End Set
        End Property
        
        Public Property isDonationItem() As Boolean
            Get
                Return Me.isDonationItemField
            End Get
            Set
                Me.isDonationItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isDonationItemSpecified() As Boolean
            Get
                Return Me.isDonationItemFieldSpecified
            End Get
            Set
                Me.isDonationItemFieldSpecified = value
            End Set
        End Property
        
        Public Property showDefaultDonationAmount() As Boolean
            Get
                Return Me.showDefaultDonationAmountField
            End Get
            Set
                Me.showDefaultDonationAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property showDefaultDonationAmountSpecified() As Boolean
            Get
                Return Me.showDefaultDonationAmountFieldSpecified
            End Get
            Set
                Me.showDefaultDonationAmountFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The donation ceiling is written only while maxDonationAmountSpecified is True. Nothing
        ''' here links it to isDonationItem.
        ''' </summary>
        Public Property maxDonationAmount() As Double
            Get
                Return Me.maxDonationAmountField
            End Get
            Set
                Me.maxDonationAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property maxDonationAmountSpecified() As Boolean
            Get
                Return Me.maxDonationAmountFieldSpecified
            End Get
            Set
                Me.maxDonationAmountFieldSpecified = value
            End Set
        End Property
        
        Public Property dontShowPrice() As Boolean
            Get
                Return Me.dontShowPriceField
            End Get
            Set
                Me.dontShowPriceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dontShowPriceSpecified() As Boolean
            Get
                Return Me.dontShowPriceFieldSpecified
            End Get
            Set
                Me.dontShowPriceFieldSpecified = value
            End Set
        End Property
        
        Public Property noPriceMessage() As String
            Get
                Return Me.noPriceMessageField
            End Get
            Set
                Me.noPriceMessageField = value
            End Set
        End Property
        
        Public Property outOfStockMessage() As String
            Get
                Return Me.outOfStockMessageField
            End Get
            Set
                Me.outOfStockMessageField = value
            End Set
        End Property
        
        Public Property onSpecial() As Boolean
            Get
                Return Me.onSpecialField
            End Get
            Set
                Me.onSpecialField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property onSpecialSpecified() As Boolean
            Get
                Return Me.onSpecialFieldSpecified
            End Get
            Set
                Me.onSpecialFieldSpecified = value
            End Set
        End Property
        
        Public Property outOfStockBehavior() As ItemOutOfStockBehavior
            Get
                Return Me.outOfStockBehaviorField
            End Get
            Set
                Me.outOfStockBehaviorField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property outOfStockBehaviorSpecified() As Boolean
            Get
                Return Me.outOfStockBehaviorFieldSpecified
            End Get
            Set
                Me.outOfStockBehaviorFieldSpecified = value
            End Set
        End Property
        
        Public Property relatedItemsDescription() As String
            Get
                Return Me.relatedItemsDescriptionField
            End Get
            Set
                Me.relatedItemsDescriptionField = value
            End Set
        End Property
        
        Public Property specialsDescription() As String
            Get
                Return Me.specialsDescriptionField
            End Get
            Set
                Me.specialsDescriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing list omits the element. The list object is stored and returned by reference.
        ''' </summary>
        Public Property itemTaskTemplatesList() As ServiceItemTaskTemplatesList
            Get
                ' Returns the stored list object itself, so adding entries through it changes what
                ' this record sends.
                Return Me.itemTaskTemplatesListField
            End Get
            Set
                Me.itemTaskTemplatesListField = value
            End Set
        End Property
        
        Public Property featuredDescription() As String
            Get
                Return Me.featuredDescriptionField
            End Get
            Set
                Me.featuredDescriptionField = value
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
        
        ''' <summary>
        ''' itemId is an ordinary element, separate from the internalId and externalId attributes.
        ''' Nothing omits it.
        ''' </summary>
        Public Property itemId() As String
            Get
                ' Returns the stored text, which may be Nothing when the record came back without
                ' an itemId element.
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property offerSupportSpecified() As Boolean
            Get
                Return Me.offerSupportFieldSpecified
            End Get
            Set
                Me.offerSupportFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' isInactive shows the trap with the Specified pairing. Assigning False leaves the field
        ''' at its default, and while isInactiveSpecified stays False nothing is written. The
        ''' service then never sees the False. To send a value, set both the value and the flag, for
        ''' example isInactive = False together with isInactiveSpecified = True.
        ''' </summary>
        Public Property isInactive() As Boolean
            Get
                ' Returns the stored Boolean. Before isInactiveSpecified is consulted, a False
                ' here says nothing about what the service holds.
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
                ' Must be set True, along with isInactive, for the inactive state to be written at
                ' all.
                Me.isInactiveFieldSpecified = value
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
        
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The brackets escape the Visual Basic keyword Class. The XML element name is still class.
        ''' </summary>
        Public Property [class]() As RecordRef
            Get
                ' Returns the stored reference. Code in this language must use the bracketed name
                ' to read it.
                Return Me.classField
            End Get
            Set
                ' Stores the reference given, including Nothing, which omits the class element.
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
        ''' The wrapper element is subsidiaryList, and each entry is a recordRef element in the core
        ''' namespace, not in this record's namespace. A Nothing array omits the wrapper entirely.
        ''' An empty array writes an empty &lt;subsidiaryList/&gt;. Because IsNullable is False, a
        ''' Nothing entry produces no element instead of an xsi:nil one.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property subsidiaryList() As RecordRef()
            Get
                ' Hands out the stored array itself. Replacing one of its elements changes this
                ' record, but changing the number of entries needs a new array assigned through
                ' the setter.
                Return Me.subsidiaryListField
            End Get
            Set
                ' Stores the caller's array reference. Later changes the caller makes to that
                ' array appear when this record is serialized.
                Me.subsidiaryListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' currency is a String, not a RecordRef, so it is written as plain element text.
        ''' </summary>
        Public Property currency() As String
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        Public Property billingRatesMatrix() As BillingRatesMatrix
            Get
                Return Me.billingRatesMatrixField
            End Get
            Set
                Me.billingRatesMatrixField = value
            End Set
        End Property
        
        Public Property accountingBookDetailList() As ItemAccountingBookDetailList
            Get
                Return Me.accountingBookDetailListField
            End Get
            Set
                Me.accountingBookDetailListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Entries are named itemOptions and, unlike subsidiaryList, stay in this record's
        ''' namespace. Nothing omits the list, an empty array writes an empty wrapper, and Nothing
        ''' entries are skipped.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItem("itemOptions", IsNullable:=false)>  _
        Public Property itemOptionsList() As RecordRef()
            Get
                ' Returns the array that was stored or built during deserialization, not a copy.
                Return Me.itemOptionsListField
            End Get
            Set
                Me.itemOptionsListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Entries are written as matrixOption elements in this record's namespace. The
        ''' Nothing-versus-empty behaviour is the same as for the other arrays.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItem("matrixOption", IsNullable:=false)>  _
        Public Property matrixOptionList() As SelectCustomFieldRef()
            Get
                ' Returns the stored array. An empty array and Nothing read back differently: the
                ' first yields an empty wrapper, the second no wrapper.
                Return Me.matrixOptionListField
            End Get
            Set
                Me.matrixOptionListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The vendor list is an object, not an array. Nothing omits it, and the instance is shared
        ''' with callers through the getter.
        ''' </summary>
        Public Property itemVendorList() As ItemVendorList
            Get
                Return Me.itemVendorListField
            End Get
            Set
                Me.itemVendorListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing pricingMatrix omits the element. A non-Nothing one is written with its own
        ''' nested content.
        ''' </summary>
        Public Property pricingMatrix() As PricingMatrix
            Get
                Return Me.pricingMatrixField
            End Get
            Set
                Me.pricingMatrixField = value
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
        ''' rate is a plain Double with its own flag, separate from pricingMatrix. Both can be sent
        ''' in the same record.
        ''' </summary>
        Public Property rate() As Double
            Get
                ' Returns the stored rate whether or not rateSpecified is True.
                Return Me.rateField
            End Get
            Set
                ' Storing a rate does not set rateSpecified, so the value stays local until the
                ' flag is raised.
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
        
        Public Property salesTaxCode() As RecordRef
            Get
                Return Me.salesTaxCodeField
            End Get
            Set
                Me.salesTaxCodeField = value
            End Set
        End Property
        
        Public Property siteCategoryList() As SiteCategoryList
            Get
                Return Me.siteCategoryListField
            End Get
            Set
                Me.siteCategoryListField = value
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
        
        Public Property presentationItemList() As PresentationItemList
            Get
                Return Me.presentationItemListField
            End Get
            Set
                Me.presentationItemListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This member's type is named specifically for this record. Nothing omits it.
        ''' </summary>
        Public Property hierarchyVersionsList() As ServiceResaleItemHierarchyVersionsList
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
        ''' Each entry is written as a customField element in the core namespace. Nothing leaves out
        ''' the whole list, and an empty array writes an empty wrapper. The element for each entry
        ''' follows the runtime CustomFieldRef subtype only as far as the serializer knows those
        ''' subtypes.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                ' Returns the stored array. Entries may be any CustomFieldRef subtype, so callers
                ' need a type check before reading subtype members.
                Return Me.customFieldListField
            End Get
            Set
                ' Stores the array reference given. A Nothing entry inside it is skipped on output
                ' rather than sent as nil.
                Me.customFieldListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlAttribute writes internalId as an attribute on the record element, not as a child
        ''' element. A Nothing value writes no attribute at all.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                ' Returns the attribute text as stored. Nothing here checks that it is numeric or
                ' non-empty.
                Return Me.internalIdField
            End Get
            Set
                ' Replacing internalId changes the attribute on the next serialization only. No
                ' other member is updated with it.
                Me.internalIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' externalId is also written as an attribute. Nothing omits it, while an empty string
        ''' writes an empty attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property externalId() As String
            Get
                ' Returns the stored text. After a read it is Nothing if the response had no
                ' externalId attribute.
                Return Me.externalIdField
            End Get
            Set
                ' Stored as given. No format or uniqueness check happens in this class.
                Me.externalIdField = value
            End Set
        End Property
    End Class
    
End Namespace
