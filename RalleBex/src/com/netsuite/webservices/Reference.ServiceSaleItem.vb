Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' Data type for a service sale item sent to and read from the web service. Every member is a
    ''' plain property over a private field, so the wire format is set only by the XmlSerializer
    ''' attributes and the Specified pairing described below. The XmlType namespace puts this type's
    ''' child elements in the accounting lists namespace; members that belong elsewhere name their
    ''' namespace on their own attribute. DebuggerStepThrough makes the debugger step over these
    ''' accessors, so breakpoints belong in the calling code. Edits in this file are lost when the
    ''' web reference is regenerated.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ServiceSaleItem
        Inherits Record
        
        ''' <summary>
        ''' Value-type fields such as this Date can never be Nothing, so each is paired with a
        ''' Specified flag. The flag alone decides whether the element is written. XmlSerializer
        ''' writes a Date as xs:dateTime, and its Kind sets the offset: Utc gives a Z suffix, Local
        ''' gives the machine's offset, Unspecified gives none.
        ''' </summary>
        Private createdDateField As Date
        
        ''' <summary>
        ''' Every Specified flag starts False. A freshly built item therefore sends none of its
        ''' Boolean, Date, numeric or enum values until the caller sets the matching flag.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds whatever Date was assigned, with its Kind unchanged; nothing in this class
        ''' converts it to UTC. Example: the same moment stored once as a Local value and once as a
        ''' Utc value is sent as two different strings, one with the machine's offset and one ending
        ''' in Z.
        ''' </summary>
        Private lastModifiedDateField As Date
        
        ''' <summary>
        ''' Independent of createdDateFieldSpecified, so either date can be sent while the other is
        ''' left out of the same request. Private field names never appear in the XML, because
        ''' XmlSerializer reads only public members, but the Serializable attribute lets runtime
        ''' serialization store these fields by name, so renaming a field breaks data saved that
        ''' way.
        ''' </summary>
        Private lastModifiedDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' String and RecordRef fields need no flag, because XmlSerializer leaves out an element
        ''' whose reference is Nothing. An empty string is not Nothing, so it is still written as an
        ''' empty element.
        ''' </summary>
        Private salesDescriptionField As String
        
        ''' <summary>
        ''' Boolean values go out as the text true or false. When reading, the serializer also
        ''' accepts 1 and 0, so a response carrying 1 sets this field True and its flag True; other
        ''' spellings such as True or yes make the read fail.
        ''' </summary>
        Private includeChildrenField As Boolean
        
        ''' <summary>
        ''' Copying settings by hand from one item to another needs this flag copied as well;
        ''' copying only includeChildren leaves the copy's flag False, so the value stays in memory
        ''' and is not sent.
        ''' </summary>
        Private includeChildrenFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds a reference to the assigned object, not a copy. If one RecordRef object is
        ''' assigned to several properties, the serializer writes it in full under each element
        ''' name, and a later change to that object shows up in all of them.
        ''' </summary>
        Private incomeAccountField As RecordRef
        
        ''' <summary>
        ''' False here is a real value, not an absence marker; only isTaxableFieldSpecified tells
        ''' whether it was received or will be sent.
        ''' </summary>
        Private isTaxableField As Boolean
        
        ''' <summary>
        ''' The serializer sets this True whenever an isTaxable element is read, including when its
        ''' text is false.
        ''' </summary>
        Private isTaxableFieldSpecified As Boolean
        
        ''' <summary>
        ''' Enum fields follow the same rule. Without matrixTypeSpecified this holds the enum's zero
        ''' value, which is not a value read from the service.
        ''' </summary>
        Private matrixTypeField As ItemMatrixType
        
        ''' <summary>
        ''' When reading, matrixType text that names no member of ItemMatrixType makes the whole
        ''' response fail to deserialize; the serializer does not leave this flag False and carry
        ''' on.
        ''' </summary>
        Private matrixTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Any RecordRef object assigned here is written as an element, whatever its own members
        ''' hold; only Nothing keeps the element out of the request.
        ''' </summary>
        Private taxScheduleField As RecordRef
        
        Private costEstimateTypeField As ItemCostEstimateType
        
        Private costEstimateTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Example: costEstimate = 0 with costEstimateSpecified False sends nothing. With the flag
        ''' True it sends &lt;costEstimate&gt;0&lt;/costEstimate&gt;, an explicit zero the service
        ''' receives.
        ''' </summary>
        Private costEstimateField As Double
        
        ''' <summary>
        ''' Double values are formatted with invariant culture, so 12.5 is sent as 12.5 even on a
        ''' machine whose culture writes a comma as the decimal separator. On reading, exponent
        ''' forms such as 1.25E1 are accepted and give the same 12.5.
        ''' </summary>
        Private costEstimateFieldSpecified As Boolean
        
        ''' <summary>
        ''' unitsType, saleUnit and consumptionUnit are separate references; nothing in this class
        ''' checks that they agree, so any combination assigned is sent as it stands.
        ''' </summary>
        Private unitsTypeField As RecordRef
        
        Private saleUnitField As RecordRef
        
        Private issueProductField As RecordRef
        
        ''' <summary>
        ''' A plain String, unlike the RecordRef unit fields around it, so whatever text is assigned
        ''' is sent as element text with no further structure.
        ''' </summary>
        Private costEstimateUnitsField As String
        
        Private billingScheduleField As RecordRef
        
        Private deferredRevenueAccountField As RecordRef
        
        Private revRecScheduleField As RecordRef
        
        ''' <summary>
        ''' Mapped to xs:long. A response value outside the 64-bit range makes deserialization fail
        ''' instead of being clipped.
        ''' </summary>
        Private minimumQuantityField As Long
        
        ''' <summary>
        ''' Example: minimumQuantity = 10 with this flag True writes a minimumQuantity element whose
        ''' text is 10, and Long.MaxValue would be written as 9223372036854775807. An Integer
        ''' assigned to the property widens to Long without loss.
        ''' </summary>
        Private minimumQuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' Independent of minimumQuantity: this Boolean can be flagged and sent while the quantity
        ''' stays unflagged and absent, and the reverse also holds.
        ''' </summary>
        Private enforceMinQtyInternallyField As Boolean
        
        Private enforceMinQtyInternallyFieldSpecified As Boolean
        
        ''' <summary>
        ''' Example: minimumQuantity 10 flagged together with maximumQuantity 5 unflagged sends only
        ''' the minimum; the 5 stays in memory and never reaches the service.
        ''' </summary>
        Private maximumQuantityField As Long
        
        Private maximumQuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' The text goes out as assigned, with no length or character check here; the XML writer
        ''' escapes characters such as the ampersand and angle brackets, and reading restores them.
        ''' </summary>
        Private softDescriptorField As String
        
        Private pricesIncludeTaxField As Boolean
        
        ''' <summary>
        ''' After an item is read from a response, every flag for an element the response contained
        ''' is True. Sending that same object back therefore writes all of those values again,
        ''' including this one, unless the caller sets their flags back to False first.
        ''' </summary>
        Private pricesIncludeTaxFieldSpecified As Boolean
        
        Private quantityPricingScheduleField As RecordRef
        
        ''' <summary>
        ''' useMarginalRates is tied neither to quantityPricingSchedule nor to
        ''' overallQuantityPricingType in this class; each of them is sent or left out on its own
        ''' terms.
        ''' </summary>
        Private useMarginalRatesField As Boolean
        
        Private useMarginalRatesFieldSpecified As Boolean
        
        Private overallQuantityPricingTypeField As ItemOverallQuantityPricingType
        
        Private overallQuantityPricingTypeFieldSpecified As Boolean
        
        Private isFulfillableField As Boolean
        
        Private isFulfillableFieldSpecified As Boolean
        
        Private costCategoryField As RecordRef
        
        Private pricingGroupField As RecordRef
        
        ''' <summary>
        ''' Text held apart from minimumQuantity; setting one never changes the other, and this one
        ''' needs no flag because a String can be Nothing.
        ''' </summary>
        Private minimumQuantityUnitsField As String
        
        ''' <summary>
        ''' Besides ordinary numbers, Double.NaN and the two infinities are written as NaN, INF and
        ''' -INF, the XML Schema spellings, since nothing in this class rejects them.
        ''' </summary>
        Private vsoePriceField As Double
        
        Private vsoePriceFieldSpecified As Boolean
        
        ''' <summary>
        ''' The three vsoe enum fields below each have their own flag, so flagging vsoeDeferral
        ''' sends neither vsoeSopGroup nor vsoePermitDiscount.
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
        
        Private deferRevRecField As Boolean
        
        Private deferRevRecFieldSpecified As Boolean
        
        Private revenueRecognitionRuleField As RecordRef
        
        Private revRecForecastRuleField As RecordRef
        
        Private revenueAllocationGroupField As RecordRef
        
        Private createRevenuePlansOnField As RecordRef
        
        ''' <summary>
        ''' directRevenuePosting and contingentRevenueHandling each carry a flag; sending True for
        ''' one implies no value for the other.
        ''' </summary>
        Private directRevenuePostingField As Boolean
        
        Private directRevenuePostingFieldSpecified As Boolean
        
        Private contingentRevenueHandlingField As Boolean
        
        Private contingentRevenueHandlingFieldSpecified As Boolean
        
        Private revReclassFXAccountField As RecordRef
        
        Private createJobField As Boolean
        
        Private createJobFieldSpecified As Boolean
        
        ''' <summary>
        ''' Stored as plain text; this class neither parses nor expands it, so its content reaches
        ''' the service unchanged apart from XML escaping.
        ''' </summary>
        Private matrixItemNameTemplateField As String
        
        Private storeDisplayNameField As String
        
        Private storeDisplayThumbnailField As RecordRef
        
        Private storeDisplayImageField As RecordRef
        
        Private storeDescriptionField As String
        
        Private storeDetailedDescriptionField As String
        
        Private storeItemTemplateField As RecordRef
        
        Private pageTitleField As String
        
        Private urlComponentField As String
        
        ''' <summary>
        ''' Held as plain text. The writer escapes it, so a value containing a meta tag is sent as
        ''' escaped characters inside a single element rather than as nested XML, and reading the
        ''' response gives back the original text.
        ''' </summary>
        Private metaTagHtmlField As String
        
        Private excludeFromSitemapField As Boolean
        
        Private excludeFromSitemapFieldSpecified As Boolean
        
        Private sitemapPriorityField As SitemapPriority
        
        Private sitemapPriorityFieldSpecified As Boolean
        
        Private searchKeywordsField As String
        
        Private isDonationItemField As Boolean
        
        Private isDonationItemFieldSpecified As Boolean
        
        Private showDefaultDonationAmountField As Boolean
        
        Private showDefaultDonationAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Example: 25.5 with maxDonationAmountSpecified True is written as 25.5, and 0.1 as 0.1,
        ''' because the round-trip format picks the shortest text that reads back to the same
        ''' Double.
        ''' </summary>
        Private maxDonationAmountField As Double
        
        Private maxDonationAmountFieldSpecified As Boolean
        
        Private dontShowPriceField As Boolean
        
        Private dontShowPriceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Has no flag, so it is written whenever it is not Nothing, whatever dontShowPrice and its
        ''' flag hold.
        ''' </summary>
        Private noPriceMessageField As String
        
        ''' <summary>
        ''' Likewise written whenever it is not Nothing, independent of outOfStockBehavior and
        ''' outOfStockBehaviorFieldSpecified.
        ''' </summary>
        Private outOfStockMessageField As String
        
        Private onSpecialField As Boolean
        
        Private onSpecialFieldSpecified As Boolean
        
        Private outOfStockBehaviorField As ItemOutOfStockBehavior
        
        Private outOfStockBehaviorFieldSpecified As Boolean
        
        Private relatedItemsDescriptionField As String
        
        ''' <summary>
        ''' Sent whenever it is not Nothing, even while onSpecial is False or unflagged.
        ''' </summary>
        Private specialsDescriptionField As String
        
        ''' <summary>
        ''' When this is Nothing the whole task template list is left out of the request.
        ''' </summary>
        Private itemTaskTemplatesListField As ServiceItemTaskTemplatesList
        
        Private featuredDescriptionField As String
        
        Private customFormField As RecordRef
        
        ''' <summary>
        ''' An ordinary child element holding its own value; assigning it changes neither the
        ''' internalId nor the externalId attribute.
        ''' </summary>
        Private itemIdField As String
        
        ''' <summary>
        ''' Held as text, so a code with leading zeros such as 0123 keeps them; nothing here parses
        ''' it as a number.
        ''' </summary>
        Private upcCodeField As String
        
        Private displayNameField As String
        
        ''' <summary>
        ''' A RecordRef, not a ServiceSaleItem object, so assigning it links no item objects in
        ''' memory and the serializer follows no chain of parents.
        ''' </summary>
        Private parentField As RecordRef
        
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
        ''' department, class and location are three independent references; each is written only
        ''' when it is not Nothing.
        ''' </summary>
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' For array fields, Nothing leaves out the whole list element. An empty array still writes
        ''' the wrapper element, with no entries in it.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        ''' <summary>
        ''' Like the other object-valued lists below, it is replaced whole by assignment, and
        ''' Nothing keeps its element out of the request.
        ''' </summary>
        Private billingRatesMatrixField As BillingRatesMatrix
        
        Private accountingBookDetailListField As ItemAccountingBookDetailList
        
        ''' <summary>
        ''' IsNullable False on the entry attribute makes the writer skip a Nothing entry instead of
        ''' writing it. Example: an array holding a, Nothing and b writes two itemOptions entries,
        ''' and reading that XML back gives an array of length 2, so positions after the gap shift
        ''' down by one.
        ''' </summary>
        Private itemOptionsListField() As RecordRef
        
        Private matrixOptionListField() As SelectCustomFieldRef
        
        Private pricingMatrixField As PricingMatrix
        
        ''' <summary>
        ''' purchaseTaxCode and salesTaxCode are independent; setting one leaves the other Nothing
        ''' and unsent.
        ''' </summary>
        Private purchaseTaxCodeField As RecordRef
        
        Private rateField As Double
        
        Private rateFieldSpecified As Boolean
        
        Private salesTaxCodeField As RecordRef
        
        Private siteCategoryListField As SiteCategoryList
        
        Private translationsListField As TranslationList
        
        Private presentationItemListField As PresentationItemList
        
        Private hierarchyVersionsListField As ServiceSaleItemHierarchyVersionsList
        
        Private consumptionUnitField As RecordRef
        
        ''' <summary>
        ''' The three variance account references are independent; each is sent only when an object
        ''' is assigned to it.
        ''' </summary>
        Private billQtyVarianceAcctField As RecordRef
        
        Private billPriceVarianceAcctField As RecordRef
        
        Private billExchRateVarianceAcctField As RecordRef
        
        ''' <summary>
        ''' The setter stores the caller's array, not a copy; changing an element of that array
        ''' after assignment changes what this item sends.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Together with externalId, this is written as an attribute on the record element, not as
        ''' a child element.
        ''' </summary>
        Private internalIdField As String
        
        ''' <summary>
        ''' Held as a String, so values that differ only in leading zeros, such as 0012 and 12, stay
        ''' distinct here.
        ''' </summary>
        Private externalIdField As String
        
        Public Property createdDate() As Date
            Get
                ' Returns the stored Date whether or not the flag is set, so an item never given a
                ' date returns Date.MinValue.
                Return Me.createdDateField
            End Get
            Set
                ' This setter only stores the value and leaves createdDateSpecified untouched. A
                ' date assigned without also setting the flag never reaches the service.
                Me.createdDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer finds it by the name
        ''' pattern &lt;member&gt;Specified: it reads the flag to decide whether to write
        ''' createdDate, and sets it True when a response contains that element. Renaming either
        ''' property silently breaks the pairing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property createdDateSpecified() As Boolean
            Get
                ' When this is False after reading a response, createdDate holds the default Date
                ' value, not a timestamp from the service.
                Return Me.createdDateFieldSpecified
            End Get
            Set
                ' Setting this True while createdDate is still unset sends Date.MinValue to the
                ' service as an actual value.
                Me.createdDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: two items read from responses that both omitted lastModifiedDate hold
        ''' Date.MinValue and compare equal; a comparison means something only when both flags are
        ''' True.
        ''' </summary>
        Public Property lastModifiedDate() As Date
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
                ' Read this flag before trusting lastModifiedDate. An unflagged value is the type
                ' default, not data.
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' After a response, Nothing here means the element was absent, while an empty string means
        ''' it was present but empty, because the serializer reads an empty element as an empty
        ''' string.
        ''' </summary>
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
        
        ''' <summary>
        ''' Example: includeChildren = False with this flag False writes nothing. With the flag True
        ''' it writes &lt;includeChildren&gt;false&lt;/includeChildren&gt;. The two cases differ on
        ''' the wire even though the property holds the same value.
        ''' </summary>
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
        ''' The getter hands back the stored object itself, so changing a member through the
        ''' returned RecordRef alters this item's request without passing through the setter.
        ''' </summary>
        Public Property incomeAccount() As RecordRef
            Get
                Return Me.incomeAccountField
            End Get
            Set
                Me.incomeAccountField = value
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
                ' After a response, isTaxable = False with this flag False means the element was
                ' absent, not that the item was reported as non-taxable.
                Return Me.isTaxableFieldSpecified
            End Get
            Set
                Me.isTaxableFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as the XML name of the enum member, not its number. A value that matches no
        ''' member of ItemMatrixType, such as one cast from an arbitrary Integer, makes
        ''' serialization fail instead of being sent.
        ''' </summary>
        Public Property matrixType() As ItemMatrixType
            Get
                Return Me.matrixTypeField
            End Get
            Set
                Me.matrixTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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
        
        ''' <summary>
        ''' Assigning a member here does not set costEstimateTypeSpecified; with the flag False
        ''' neither the enum nor any substitute is written.
        ''' </summary>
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
        
        Public Property saleUnit() As RecordRef
            Get
                Return Me.saleUnitField
            End Get
            Set
                Me.saleUnitField = value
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
        
        Public Property costEstimateUnits() As String
            Get
                Return Me.costEstimateUnitsField
            End Get
            Set
                Me.costEstimateUnitsField = value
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
        
        Public Property revRecSchedule() As RecordRef
            Get
                Return Me.revRecScheduleField
            End Get
            Set
                Me.revRecScheduleField = value
            End Set
        End Property
        
        ''' <summary>
        ''' No range or ordering between minimumQuantity and maximumQuantity is checked in this
        ''' class; whatever is assigned is what gets sent.
        ''' </summary>
        Public Property minimumQuantity() As Long
            Get
                Return Me.minimumQuantityField
            End Get
            Set
                Me.minimumQuantityField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set this to True to send minimumQuantity. Setting the quantity alone has no effect on
        ''' the request.
        ''' </summary>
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
        ''' Has its own flag, maximumQuantitySpecified; a value here is never sent just because
        ''' minimumQuantitySpecified is True. On reading, text such as 2.5 is not a valid Long and
        ''' makes the read fail.
        ''' </summary>
        Public Property maximumQuantity() As Long
            Get
                Return Me.maximumQuantityField
            End Get
            Set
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
        
        Public Property pricesIncludeTax() As Boolean
            Get
                Return Me.pricesIncludeTaxField
            End Get
            Set
                Me.pricesIncludeTaxField = value
            End Set
        End Property
        
        ''' <summary>
        ''' pricesIncludeTax and its flag follow the same pairing. Sending False requires this flag
        ''' to be True.
        ''' </summary>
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
        
        ''' <summary>
        ''' Example: a response whose overallQuantityPricingType text matches a member sets both the
        ''' value and its flag; the value is then that member, even when it is the enum's zero
        ''' member.
        ''' </summary>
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
        
        ''' <summary>
        ''' A response that omits isFulfillable leaves both the value and this flag False, the same
        ''' state as a brand-new item.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isFulfillableSpecified() As Boolean
            Get
                Return Me.isFulfillableFieldSpecified
            End Get
            Set
                Me.isFulfillableFieldSpecified = value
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
        
        Public Property pricingGroup() As RecordRef
            Get
                Return Me.pricingGroupField
            End Get
            Set
                Me.pricingGroupField = value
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
        
        ''' <summary>
        ''' Double value, written only when vsoePriceSpecified is True. Zero is a legal value to
        ''' send and is distinct from omitting the element.
        ''' </summary>
        Public Property vsoePrice() As Double
            Get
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
        
        ''' <summary>
        ''' Setting vsoeSopGroupSpecified True without assigning this property sends the enum's zero
        ''' member, whichever member that is.
        ''' </summary>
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
        
        ''' <summary>
        ''' revenueRecognitionRule and revRecForecastRule are separate references; assigning one
        ''' never fills in the other.
        ''' </summary>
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
        
        ''' <summary>
        ''' With no XmlElement attribute, the property name is the element name. Renaming
        ''' storeDisplayName would change the element written, and an incoming element under the old
        ''' name would no longer match, so the serializer would skip it and leave this property
        ''' Nothing.
        ''' </summary>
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
        
        ''' <summary>
        ''' storeDisplayThumbnail and storeDisplayImage are independent references; assigning one
        ''' object to both sends it under both element names.
        ''' </summary>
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
        
        ''' <summary>
        ''' No URL encoding happens in this class; a value with a space or a slash is sent with that
        ''' character, escaped only as XML requires.
        ''' </summary>
        Public Property urlComponent() As String
            Get
                Return Me.urlComponentField
            End Get
            Set
                Me.urlComponentField = value
            End Set
        End Property
        
        Public Property metaTagHtml() As String
            Get
                Return Me.metaTagHtmlField
            End Get
            Set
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
        ''' sitemapPriority and excludeFromSitemap each carry a flag; sending one says nothing about
        ''' the other.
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
        
        ''' <summary>
        ''' A single String; separators between keywords are sent exactly as assigned, with no
        ''' splitting or trimming here.
        ''' </summary>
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
        
        ''' <summary>
        ''' isDonationItem, showDefaultDonationAmount and maxDonationAmount each carry their own
        ''' flag. Setting one flag does not cause the others to be written.
        ''' </summary>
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
        ''' Replaced wholesale by assignment. The list object's replaceAll attribute travels with it
        ''' and is written only when False.
        ''' </summary>
        Public Property itemTaskTemplatesList() As ServiceItemTaskTemplatesList
            Get
                ' Returns the stored list object itself. Adding rows means assigning a new
                ' taskTemplates array to it, since an existing array cannot grow in place.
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
        
        ''' <summary>
        ''' No accessor in this class takes a lock, so changing an item on one thread while another
        ''' thread serializes it can produce a request mixing old and new values.
        ''' </summary>
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns Nothing until a RecordRef is assigned or a response supplies one, so reading a
        ''' member of parent without a check throws NullReferenceException.
        ''' </summary>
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
        ''' Example: isInactive = True on its own does nothing on the wire. isInactiveSpecified must
        ''' also be True for &lt;isInactive&gt;true&lt;/isInactive&gt; to be sent.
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
        ''' The brackets escape the Visual Basic keyword. The XML element is still named class.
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
        ''' Each subsidiary is written as a recordRef element in the core platform namespace, inside
        ''' a subsidiaryList wrapper in this type's namespace. IsNullable False means entries are
        ''' never written with xsi:nil.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property subsidiaryList() As RecordRef()
            Get
                ' Returns the stored array itself, not a copy, so writing to an entry of the
                ' returned array changes what this item sends.
                Return Me.subsidiaryListField
            End Get
            Set
                Me.subsidiaryListField = value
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
        ''' Entries are named itemOptions. No namespace is given, so they stay in this type's
        ''' namespace, unlike subsidiaryList even though both hold RecordRef.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("itemOptions", IsNullable:=false)>  _
        Public Property itemOptionsList() As RecordRef()
            Get
                Return Me.itemOptionsListField
            End Get
            Set
                Me.itemOptionsListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Entries are named matrixOption and stay in this type's namespace. The Nothing versus
        ''' empty-array rule for arrays applies.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("matrixOption", IsNullable:=false)>  _
        Public Property matrixOptionList() As SelectCustomFieldRef()
            Get
                Return Me.matrixOptionListField
            End Get
            Set
                Me.matrixOptionListField = value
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
        
        Public Property purchaseTaxCode() As RecordRef
            Get
                Return Me.purchaseTaxCodeField
            End Get
            Set
                Me.purchaseTaxCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' rate is written only when rateSpecified is True. With the flag False, a value assigned
        ''' here is dropped from the request.
        ''' </summary>
        Public Property rate() As Double
            Get
                ' Returns the stored Double even when rateSpecified is False: 0 for a new item, or
                ' whatever was last assigned.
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
        
        Public Property presentationItemList() As PresentationItemList
            Get
                Return Me.presentationItemListField
            End Get
            Set
                Me.presentationItemListField = value
            End Set
        End Property
        
        Public Property hierarchyVersionsList() As ServiceSaleItemHierarchyVersionsList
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
        ''' Custom fields use the same shape as subsidiaryList: a customFieldList wrapper here, with
        ''' customField entries in the core platform namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                ' A Nothing entry is skipped because of IsNullable False, so the written list can
                ' be shorter than the array.
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an attribute on the record element. When Nothing the attribute is left out,
        ''' and an empty string writes internalId="".
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                ' Example: internalId 0012 is sent as 0012, not 12; the string is copied into the
                ' attribute with no numeric parsing here.
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an attribute like internalId, with the same Nothing and empty-string
        ''' behavior.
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
    ''' Wrapper for the task template rows of a service item, plus a replaceAll attribute on the
    ''' wrapper element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ServiceItemTaskTemplatesList
        
        ''' <summary>
        ''' When Nothing, no taskTemplates elements are written at all.
        ''' </summary>
        Private taskTemplatesField() As ServiceItemTaskTemplates
        
        ''' <summary>
        ''' This initializer must match the DefaultValue(true) below. XmlSerializer omits the
        ''' attribute when the value equals the default, and on reading, a missing attribute leaves
        ''' the field at its initial value. Together these keep both new and deserialized lists at
        ''' True. Without the initializer, new objects would start False and be written as
        ''' replaceAll="false".
        ''' </summary>
        Private replaceAllField As Boolean = True
        
        ''' <summary>
        ''' XmlElement flattens the array. Each entry becomes its own taskTemplates element directly
        ''' under the list element, with no wrapper between them. Entries are written in array
        ''' order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("taskTemplates")>  _
        Public Property taskTemplates() As ServiceItemTaskTemplates()
            Get
                ' Because the array is flattened, Nothing and an empty array look the same on the
                ' wire: neither writes any taskTemplates element, unlike the wrapped
                ' subsidiaryList.
                Return Me.taskTemplatesField
            End Get
            Set
                ' A Nothing entry in the assigned array is skipped when writing, so three slots
                ' with one Nothing send two rows.
                Me.taskTemplatesField = value
            End Set
        End Property
        
        ''' <summary>
        ''' True is never written. Only False appears in the XML, as replaceAll="false".
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Example: a list read without the attribute holds True; one read with replaceAll
                ' set to false holds False and writes the attribute again if sent back.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds one task template row: a name, a start offset sent only when its flag is set, and a
    ''' duration with no flag of its own. Rows sit in the taskTemplates array of
    ''' ServiceItemTaskTemplatesList and are written in that array's order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ServiceItemTaskTemplates
        
        ''' <summary>
        ''' Written whenever it is not Nothing; nothing here checks that names are unique across
        ''' rows, so duplicates are sent as given.
        ''' </summary>
        Private taskNameField As String
        
        ''' <summary>
        ''' Written only when taskStartOffsetSpecified is True. An unflagged offset is left out,
        ''' which differs from sending 0.
        ''' </summary>
        Private taskStartOffsetField As Long
        
        Private taskStartOffsetFieldSpecified As Boolean
        
        ''' <summary>
        ''' Has no Specified partner, so whether it appears depends only on the value held here, not
        ''' on any flag.
        ''' </summary>
        Private taskDurationField As Duration
        
        Public Property taskName() As String
            Get
                Return Me.taskNameField
            End Get
            Set
                Me.taskNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: taskStartOffset = 3 with its flag True writes 3; assigning 0 with the flag True
        ''' sends an explicit 0.
        ''' </summary>
        Public Property taskStartOffset() As Long
            Get
                Return Me.taskStartOffsetField
            End Get
            Set
                Me.taskStartOffsetField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting taskStartOffset alone does not set this flag. Both must be set for the offset to
        ''' be sent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taskStartOffsetSpecified() As Boolean
            Get
                ' When a row is read, this goes True only if that row's XML contained a
                ' taskStartOffset element; rows without one keep 0 and False.
                Return Me.taskStartOffsetFieldSpecified
            End Get
            Set
                Me.taskStartOffsetFieldSpecified = value
            End Set
        End Property
        
        Public Property taskDuration() As Duration
            Get
                Return Me.taskDurationField
            End Get
            Set
                Me.taskDurationField = value
            End Set
        End Property
    End Class
    
End Namespace
