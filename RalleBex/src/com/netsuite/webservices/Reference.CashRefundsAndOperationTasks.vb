' Holds the data shapes that XmlSerializer maps to and from the web service's XML. They cover a
' cash refund's item, sales team and partners lists, and a manufacturing operation task with its
' cost detail and predecessor lists. Each class here is only private fields behind get/set
' properties, and the attributes on classes and members alone decide element names, namespaces and
' what is written. Every list wrapper pairs an entry array with a replaceAll flag that starts True
' and is written only when False. Each value-typed element member is sent only while its Specified
' flag is True, so callers set both and readers check the flag before trusting the value.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' Wraps the refund's item lines for the XML. Because the item property uses XmlElement rather
    ''' than XmlArray, entries appear as repeated item elements directly inside this list's own
    ''' element, with no inner wrapper. A Nothing or empty array writes no item elements at all. The
    ''' XmlType namespace puts this type in the customers transactions schema, not the core
    ''' namespace used for custom fields.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class CashRefundItemList
        
        ''' <summary>
        ''' Stores the caller's array reference as is, because the setter makes no copy. Changes
        ''' made to that array after assignment therefore still show up when the object is
        ''' serialized.
        ''' </summary>
        Private itemField() As CashRefundItem
        
        ''' <summary>
        ''' Initialized to True, so both a newly built list and one read from XML without a
        ''' replaceAll attribute report True. This initializer must stay equal to the DefaultValue
        ''' on the property. Otherwise a value the serializer treats as default and omits would read
        ''' back as something else.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' The explicit name item fixes the tag, so renaming this property leaves the XML
        ''' unchanged. On reading, XmlSerializer gathers the item child elements into this array in
        ''' document order; for example, three item elements give a three-entry array.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("item")>  _
        Public Property item() As CashRefundItem()
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Emitted as an XML attribute on the list element rather than as a child.
        ''' DefaultValue(true) makes XmlSerializer skip it whenever it equals True, so only False
        ''' ever reaches the XML, as replaceAll="false".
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
    ''' One refund line. Reference members such as RecordRef, String and the arrays are written only
    ''' when not Nothing. Each Long, Double, Boolean, Date and enum member is instead gated by a
    ''' companion Specified flag, because a value type has no Nothing to mark it absent. Elements
    ''' take the property names, so renaming a property changes the XML it reads and writes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class CashRefundItem
        
        Private jobField As RecordRef
        
        Private itemField As RecordRef
        
        ''' <summary>
        ''' Long maps to xs:long. Its default 0 cannot be told apart from an explicit 0, which is
        ''' why the decision to send it rests on lineFieldSpecified rather than on this value.
        ''' </summary>
        Private lineField As Long
        
        ''' <summary>
        ''' Starts False, so a new item omits line even after lineField is set. When XmlSerializer
        ''' reads a line element, it sets this flag to True.
        ''' </summary>
        Private lineFieldSpecified As Boolean
        
        ''' <summary>
        ''' Independent of line: each has its own flag, so sending line does not send orderLine, and
        ''' the reverse holds too.
        ''' </summary>
        Private orderLineField As Long
        
        Private orderLineFieldSpecified As Boolean
        
        ''' <summary>
        ''' Example: setting quantity to 2.5 but leaving quantitySpecified False writes no quantity
        ''' element. Setting the flag to True as well writes the element with the value 2.5.
        ''' </summary>
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        Private unitsField As RecordRef
        
        ''' <summary>
        ''' A nested object, serialized as an inventoryDetail child element when not Nothing. Its
        ''' inner shape belongs to the InventoryDetail type, not to this class.
        ''' </summary>
        Private inventoryDetailField As InventoryDetail
        
        ''' <summary>
        ''' Nothing omits the binNumbers element, but an empty string still writes an empty one. The
        ''' two are therefore not interchangeable when a caller means to send nothing.
        ''' </summary>
        Private binNumbersField As String
        
        ''' <summary>
        ''' Stored and sent as one string exactly as set; this class neither splits nor checks its
        ''' contents.
        ''' </summary>
        Private serialNumbersField As String
        
        Private descriptionField As String
        
        Private priceField As RecordRef
        
        ''' <summary>
        ''' Unlike amount, rate is a String, so it is written exactly as set with no number
        ''' formatting. It needs no Specified flag because Nothing is its absent state.
        ''' </summary>
        Private rateField As String
        
        ''' <summary>
        ''' Goes out only while amountSpecified is True. A value of 0 with the flag True is written
        ''' as 0, which differs from leaving the element out.
        ''' </summary>
        Private amountField As Double
        
        Private amountFieldSpecified As Boolean
        
        Private taxCodeField As RecordRef
        
        ''' <summary>
        ''' Both tax rates are kept as text, like rate, so they travel without numeric conversion
        ''' and are omitted when Nothing.
        ''' </summary>
        Private taxRate1Field As String
        
        Private taxRate2Field As String
        
        ''' <summary>
        ''' tax1Amt, grossAmt and taxAmount are separate Doubles with separate flags. Nothing here
        ''' derives one from another, so each must be set and flagged on its own.
        ''' </summary>
        Private tax1AmtField As Double
        
        Private tax1AmtFieldSpecified As Boolean
        
        Private grossAmtField As Double
        
        Private grossAmtFieldSpecified As Boolean
        
        ''' <summary>
        ''' False is also a Boolean's default, so without isTaxableFieldSpecified a deliberate False
        ''' could not be told apart from a value never set.
        ''' </summary>
        Private isTaxableField As Boolean
        
        Private isTaxableFieldSpecified As Boolean
        
        ''' <summary>
        ''' Written inside an options wrapper element whose children are customField elements in the
        ''' core platform namespace. The list classes here differ: their entries sit directly under
        ''' the list element.
        ''' </summary>
        Private optionsField() As CustomFieldRef
        
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        Private revRecScheduleField As RecordRef
        
        ''' <summary>
        ''' Defaults to Date.MinValue. XmlSerializer writes Date as xs:dateTime by default, so only
        ''' revRecStartDateFieldSpecified keeps that placeholder from being sent.
        ''' </summary>
        Private revRecStartDateField As Date
        
        Private revRecStartDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Gated separately from the start date, so sending one date does not send the other.
        ''' </summary>
        Private revRecEndDateField As Date
        
        Private revRecEndDateFieldSpecified As Boolean
        
        Private catchUpPeriodField As RecordRef
        
        ''' <summary>
        ''' Another Boolean whose False default is ambiguous without its flag;
        ''' deferRevRecFieldSpecified decides whether any value is written.
        ''' </summary>
        Private deferRevRecField As Boolean
        
        Private deferRevRecFieldSpecified As Boolean
        
        Private giftCertFromField As String
        
        ''' <summary>
        ''' Holds the enum's zero value until assigned. XmlSerializer writes an enum as text, so
        ''' without the Specified flag that zero value would be sent as if it had been chosen.
        ''' </summary>
        Private costEstimateTypeField As ItemCostEstimateType
        
        Private costEstimateTypeFieldSpecified As Boolean
        
        Private costEstimateField As Double
        
        Private costEstimateFieldSpecified As Boolean
        
        Private taxDetailsReferenceField As String
        
        ''' <summary>
        ''' The gift certificate fields are all Strings. Each is written only when not Nothing,
        ''' independently of the others, and this class does no format checking on the email or any
        ''' other text.
        ''' </summary>
        Private giftCertRecipientNameField As String
        
        Private giftCertRecipientEmailField As String
        
        Private giftCertMessageField As String
        
        Private taxAmountField As Double
        
        Private taxAmountFieldSpecified As Boolean
        
        Private giftCertNumberField As String
        
        ''' <summary>
        ''' The vsoe members are each gated by their own flag, so any subset can be sent. An enum
        ''' such as this one still starts at its zero value.
        ''' </summary>
        Private vsoeSopGroupField As VsoeSopGroup
        
        Private vsoeSopGroupFieldSpecified As Boolean
        
        Private vsoeIsEstimateField As Boolean
        
        Private vsoeIsEstimateFieldSpecified As Boolean
        
        ''' <summary>
        ''' vsoePrice, vsoeAmount and vsoeAllocation are stored independently. No member here keeps
        ''' them consistent with each other or with amount.
        ''' </summary>
        Private vsoePriceField As Double
        
        Private vsoePriceFieldSpecified As Boolean
        
        Private vsoeAmountField As Double
        
        Private vsoeAmountFieldSpecified As Boolean
        
        Private vsoeAllocationField As Double
        
        Private vsoeAllocationFieldSpecified As Boolean
        
        Private vsoeDeferralField As VsoeDeferral
        
        Private vsoeDeferralFieldSpecified As Boolean
        
        Private vsoePermitDiscountField As VsoePermitDiscount
        
        Private vsoePermitDiscountFieldSpecified As Boolean
        
        Private vsoeDeliveredField As Boolean
        
        Private vsoeDeliveredFieldSpecified As Boolean
        
        Private chargeTypeField As RecordRef
        
        ''' <summary>
        ''' An array of references, written inside a chargesList element as recordRef items in the
        ''' core namespace. Nothing omits the wrapper element entirely.
        ''' </summary>
        Private chargesListField() As RecordRef
        
        ''' <summary>
        ''' Custom fields for the line, serialized under their own customFieldList wrapper, separate
        ''' from the options array.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        Public Property job() As RecordRef
            Get
                Return Me.jobField
            End Get
            Set
                Me.jobField = value
            End Set
        End Property
        
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reading a line element sets this value and lineSpecified together. Writing depends only
        ''' on the flag, so a nonzero line with the flag False is still dropped.
        ''' </summary>
        Public Property line() As Long
            Get
                Return Me.lineField
            End Get
            Set
                Me.lineField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer still finds it by the name
        ''' line plus Specified, so renaming either member silently breaks the pairing, and line
        ''' would then always be written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lineSpecified() As Boolean
            Get
                Return Me.lineFieldSpecified
            End Get
            Set
                Me.lineFieldSpecified = value
            End Set
        End Property
        
        Public Property orderLine() As Long
            Get
                Return Me.orderLineField
            End Get
            Set
                Me.orderLineField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property orderLineSpecified() As Boolean
            Get
                Return Me.orderLineFieldSpecified
            End Get
            Set
                Me.orderLineFieldSpecified = value
            End Set
        End Property
        
        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantitySpecified() As Boolean
            Get
                Return Me.quantityFieldSpecified
            End Get
            Set
                Me.quantityFieldSpecified = value
            End Set
        End Property
        
        Public Property units() As RecordRef
            Get
                Return Me.unitsField
            End Get
            Set
                Me.unitsField = value
            End Set
        End Property
        
        Public Property inventoryDetail() As InventoryDetail
            Get
                Return Me.inventoryDetailField
            End Get
            Set
                Me.inventoryDetailField = value
            End Set
        End Property
        
        Public Property binNumbers() As String
            Get
                Return Me.binNumbersField
            End Get
            Set
                Me.binNumbersField = value
            End Set
        End Property
        
        Public Property serialNumbers() As String
            Get
                Return Me.serialNumbersField
            End Get
            Set
                Me.serialNumbersField = value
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
        
        Public Property price() As RecordRef
            Get
                Return Me.priceField
            End Get
            Set
                Me.priceField = value
            End Set
        End Property
        
        Public Property rate() As String
            Get
                Return Me.rateField
            End Get
            Set
                Me.rateField = value
            End Set
        End Property
        
        Public Property amount() As Double
            Get
                Return Me.amountField
            End Get
            Set
                Me.amountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amountSpecified() As Boolean
            Get
                Return Me.amountFieldSpecified
            End Get
            Set
                Me.amountFieldSpecified = value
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
        
        Public Property taxRate1() As String
            Get
                Return Me.taxRate1Field
            End Get
            Set
                Me.taxRate1Field = value
            End Set
        End Property
        
        Public Property taxRate2() As String
            Get
                Return Me.taxRate2Field
            End Get
            Set
                Me.taxRate2Field = value
            End Set
        End Property
        
        Public Property tax1Amt() As Double
            Get
                Return Me.tax1AmtField
            End Get
            Set
                Me.tax1AmtField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tax1AmtSpecified() As Boolean
            Get
                Return Me.tax1AmtFieldSpecified
            End Get
            Set
                Me.tax1AmtFieldSpecified = value
            End Set
        End Property
        
        Public Property grossAmt() As Double
            Get
                Return Me.grossAmtField
            End Get
            Set
                Me.grossAmtField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property grossAmtSpecified() As Boolean
            Get
                Return Me.grossAmtFieldSpecified
            End Get
            Set
                Me.grossAmtFieldSpecified = value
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
        
        ''' <summary>
        ''' IsNullable:=false means Nothing entries in the array get no nil marker in the XML. The
        ''' Namespace places each customField item in the core platform schema rather than this
        ''' type's own namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property options() As CustomFieldRef()
            Get
                Return Me.optionsField
            End Get
            Set
                Me.optionsField = value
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
        ''' The brackets escape the VB keyword Class. The XML element is still named class, since
        ''' XmlSerializer uses the member name without brackets.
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
        
        Public Property revRecSchedule() As RecordRef
            Get
                Return Me.revRecScheduleField
            End Get
            Set
                Me.revRecScheduleField = value
            End Set
        End Property
        
        Public Property revRecStartDate() As Date
            Get
                Return Me.revRecStartDateField
            End Get
            Set
                Me.revRecStartDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property revRecStartDateSpecified() As Boolean
            Get
                Return Me.revRecStartDateFieldSpecified
            End Get
            Set
                Me.revRecStartDateFieldSpecified = value
            End Set
        End Property
        
        Public Property revRecEndDate() As Date
            Get
                Return Me.revRecEndDateField
            End Get
            Set
                Me.revRecEndDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property revRecEndDateSpecified() As Boolean
            Get
                Return Me.revRecEndDateFieldSpecified
            End Get
            Set
                Me.revRecEndDateFieldSpecified = value
            End Set
        End Property
        
        Public Property catchUpPeriod() As RecordRef
            Get
                Return Me.catchUpPeriodField
            End Get
            Set
                Me.catchUpPeriodField = value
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
        
        Public Property giftCertFrom() As String
            Get
                Return Me.giftCertFromField
            End Get
            Set
                Me.giftCertFromField = value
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
        
        Public Property taxDetailsReference() As String
            Get
                Return Me.taxDetailsReferenceField
            End Get
            Set
                Me.taxDetailsReferenceField = value
            End Set
        End Property
        
        Public Property giftCertRecipientName() As String
            Get
                Return Me.giftCertRecipientNameField
            End Get
            Set
                Me.giftCertRecipientNameField = value
            End Set
        End Property
        
        Public Property giftCertRecipientEmail() As String
            Get
                Return Me.giftCertRecipientEmailField
            End Get
            Set
                Me.giftCertRecipientEmailField = value
            End Set
        End Property
        
        Public Property giftCertMessage() As String
            Get
                Return Me.giftCertMessageField
            End Get
            Set
                Me.giftCertMessageField = value
            End Set
        End Property
        
        Public Property taxAmount() As Double
            Get
                Return Me.taxAmountField
            End Get
            Set
                Me.taxAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxAmountSpecified() As Boolean
            Get
                Return Me.taxAmountFieldSpecified
            End Get
            Set
                Me.taxAmountFieldSpecified = value
            End Set
        End Property
        
        Public Property giftCertNumber() As String
            Get
                Return Me.giftCertNumberField
            End Get
            Set
                Me.giftCertNumberField = value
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
        
        Public Property vsoeIsEstimate() As Boolean
            Get
                Return Me.vsoeIsEstimateField
            End Get
            Set
                Me.vsoeIsEstimateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property vsoeIsEstimateSpecified() As Boolean
            Get
                Return Me.vsoeIsEstimateFieldSpecified
            End Get
            Set
                Me.vsoeIsEstimateFieldSpecified = value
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property vsoePriceSpecified() As Boolean
            Get
                Return Me.vsoePriceFieldSpecified
            End Get
            Set
                Me.vsoePriceFieldSpecified = value
            End Set
        End Property
        
        Public Property vsoeAmount() As Double
            Get
                Return Me.vsoeAmountField
            End Get
            Set
                Me.vsoeAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property vsoeAmountSpecified() As Boolean
            Get
                Return Me.vsoeAmountFieldSpecified
            End Get
            Set
                Me.vsoeAmountFieldSpecified = value
            End Set
        End Property
        
        Public Property vsoeAllocation() As Double
            Get
                Return Me.vsoeAllocationField
            End Get
            Set
                Me.vsoeAllocationField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property vsoeAllocationSpecified() As Boolean
            Get
                Return Me.vsoeAllocationFieldSpecified
            End Get
            Set
                Me.vsoeAllocationFieldSpecified = value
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
        
        Public Property chargeType() As RecordRef
            Get
                Return Me.chargeTypeField
            End Get
            Set
                Me.chargeTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The property name gives the wrapper element chargesList. Reading fills the array from
        ''' its recordRef children in order.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property chargesList() As RecordRef()
            Get
                Return Me.chargesListField
            End Get
            Set
                Me.chargesListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same item shape as options but under a customFieldList wrapper. A custom field placed in
        ''' the wrong array is therefore sent under the wrong element.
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
    End Class
    
    ''' <summary>
    ''' Wraps the refund's sales team entries the same way as the item list: repeated salesTeam
    ''' elements sit directly inside the list element, plus a replaceAll attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class CashRefundSalesTeamList
        
        ''' <summary>
        ''' The array reference is kept without copying. An empty array and Nothing both produce no
        ''' salesTeam elements.
        ''' </summary>
        Private salesTeamField() As CashRefundSalesTeam
        
        ''' <summary>
        ''' Follows the True-by-default rule of the other list wrappers, so a list read from XML
        ''' without the attribute keeps this True.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        <System.Xml.Serialization.XmlElementAttribute("salesTeam")>  _
        Public Property salesTeam() As CashRefundSalesTeam()
            Get
                Return Me.salesTeamField
            End Get
            Set
                Me.salesTeamField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting False is the only way the attribute appears in the XML. Assigning True leaves
        ''' the output identical to that of a fresh list.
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
    ''' One sales team entry: two record references plus two value members, each value member gated
    ''' by its own Specified flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class CashRefundSalesTeam
        
        Private employeeField As RecordRef
        
        Private salesRoleField As RecordRef
        
        ''' <summary>
        ''' isPrimary and its flag both default to False. An entry therefore never sends isPrimary
        ''' unless the flag is set, even when the intended value is False.
        ''' </summary>
        Private isPrimaryField As Boolean
        
        Private isPrimaryFieldSpecified As Boolean
        
        ''' <summary>
        ''' No range check is applied. Whatever Double is set, for example 50 or 150, goes out
        ''' unchanged once contributionSpecified is True.
        ''' </summary>
        Private contributionField As Double
        
        Private contributionFieldSpecified As Boolean
        
        Public Property employee() As RecordRef
            Get
                Return Me.employeeField
            End Get
            Set
                Me.employeeField = value
            End Set
        End Property
        
        Public Property salesRole() As RecordRef
            Get
                Return Me.salesRoleField
            End Get
            Set
                Me.salesRoleField = value
            End Set
        End Property
        
        Public Property isPrimary() As Boolean
            Get
                Return Me.isPrimaryField
            End Get
            Set
                Me.isPrimaryField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isPrimarySpecified() As Boolean
            Get
                Return Me.isPrimaryFieldSpecified
            End Get
            Set
                Me.isPrimaryFieldSpecified = value
            End Set
        End Property
        
        Public Property contribution() As Double
            Get
                Return Me.contributionField
            End Get
            Set
                Me.contributionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property contributionSpecified() As Boolean
            Get
                Return Me.contributionFieldSpecified
            End Get
            Set
                Me.contributionFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps entries of the Partners type as repeated partners elements directly under the list
    ''' element. The entry type's own members decide what each element contains.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class CashRefundPartnersList
        
        ''' <summary>
        ''' Holds the caller's array by reference; a Nothing array writes no partners elements but
        ''' leaves the list element itself in place.
        ''' </summary>
        Private partnersField() As Partners
        
        ''' <summary>
        ''' True from the start, matching the DefaultValue below, so the attribute is absent from
        ''' the XML unless a caller sets False.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' The element name partners is fixed by the XmlElement attribute, so renaming this
        ''' property does not change the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("partners")>  _
        Public Property partners() As Partners()
            Get
                Return Me.partnersField
            End Get
            Set
                Me.partnersField = value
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
    ''' A top-level record in the supply chain lists namespace that inherits from Record. Like
    ''' CashRefundItem, it mixes reference members with Specified-gated value members. Its two
    ''' sublists, however, are wrapper objects rather than bare arrays. Its internalId and
    ''' externalId are XML attributes on the record's own element rather than child elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ManufacturingOperationTask
        Inherits Record
        
        Private customFormField As RecordRef
        
        Private manufacturingWorkCenterField As RecordRef
        
        Private manufacturingCostTemplateField As RecordRef
        
        Private titleField As String
        
        ''' <summary>
        ''' A Long gated by its flag. Nothing in this class checks the sequence against other tasks.
        ''' </summary>
        Private operationSequenceField As Long
        
        Private operationSequenceFieldSpecified As Boolean
        
        ''' <summary>
        ''' workOrder and order are separate references, and each is written independently when not
        ''' Nothing.
        ''' </summary>
        Private workOrderField As RecordRef
        
        Private orderField As RecordRef
        
        ''' <summary>
        ''' The status enum starts at its zero value. statusFieldSpecified must be True for any
        ''' status to be sent, including that zero value.
        ''' </summary>
        Private statusField As ManufacturingOperationTaskStatus
        
        Private statusFieldSpecified As Boolean
        
        Private messageField As String
        
        ''' <summary>
        ''' estimatedWork, actualWork and remainingWork are stored independently, and no member here
        ''' derives one from the others. Each must be set, with its own flag, to be sent.
        ''' </summary>
        Private estimatedWorkField As Double
        
        Private estimatedWorkFieldSpecified As Boolean
        
        Private actualWorkField As Double
        
        Private actualWorkFieldSpecified As Boolean
        
        Private remainingWorkField As Double
        
        Private remainingWorkFieldSpecified As Boolean
        
        ''' <summary>
        ''' The input and completed quantities are likewise separate. Setting completedQuantity
        ''' alone, with its flag, sends only that element.
        ''' </summary>
        Private inputQuantityField As Double
        
        Private inputQuantityFieldSpecified As Boolean
        
        Private completedQuantityField As Double
        
        Private completedQuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' setupTime and runRate are Doubles with no unit conversion here; the numbers go out
        ''' exactly as set once their flags are True.
        ''' </summary>
        Private setupTimeField As Double
        
        Private setupTimeFieldSpecified As Boolean
        
        Private runRateField As Double
        
        Private runRateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Like the refund dates, this defaults to Date.MinValue and relies on
        ''' startDateFieldSpecified to stay off the wire. endDate is gated separately.
        ''' </summary>
        Private startDateField As Date
        
        Private startDateFieldSpecified As Boolean
        
        Private endDateField As Date
        
        Private endDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Boolean whose flag is what distinguishes an explicit False from an unset value.
        ''' </summary>
        Private autoCalculateLagField As Boolean
        
        Private autoCalculateLagFieldSpecified As Boolean
        
        ''' <summary>
        ''' machineResources and laborResources each have their own flag, so either can be sent
        ''' without the other.
        ''' </summary>
        Private machineResourcesField As Double
        
        Private machineResourcesFieldSpecified As Boolean
        
        Private laborResourcesField As Double
        
        Private laborResourcesFieldSpecified As Boolean
        
        ''' <summary>
        ''' A wrapper object, not an array. Nothing omits the costDetailList element entirely, while
        ''' an instance holding a Nothing array still writes the element, with a replaceAll
        ''' attribute only if that flag is False.
        ''' </summary>
        Private costDetailListField As ManufacturingCostDetailList
        
        ''' <summary>
        ''' Follows the same presence rule as costDetailList, through its own wrapper type.
        ''' </summary>
        Private predecessorListField As ManufacturingOperationTaskPredecessorList
        
        ''' <summary>
        ''' Custom fields for the task, written under a customFieldList wrapper as core-namespace
        ''' customField items.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Written as an attribute of the record element. Nothing leaves the attribute off, since
        ''' this String has no Specified flag.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        Public Property customForm() As RecordRef
            Get
                Return Me.customFormField
            End Get
            Set
                Me.customFormField = value
            End Set
        End Property
        
        Public Property manufacturingWorkCenter() As RecordRef
            Get
                Return Me.manufacturingWorkCenterField
            End Get
            Set
                Me.manufacturingWorkCenterField = value
            End Set
        End Property
        
        Public Property manufacturingCostTemplate() As RecordRef
            Get
                Return Me.manufacturingCostTemplateField
            End Get
            Set
                Me.manufacturingCostTemplateField = value
            End Set
        End Property
        
        Public Property title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        Public Property operationSequence() As Long
            Get
                Return Me.operationSequenceField
            End Get
            Set
                Me.operationSequenceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property operationSequenceSpecified() As Boolean
            Get
                Return Me.operationSequenceFieldSpecified
            End Get
            Set
                Me.operationSequenceFieldSpecified = value
            End Set
        End Property
        
        Public Property workOrder() As RecordRef
            Get
                Return Me.workOrderField
            End Get
            Set
                Me.workOrderField = value
            End Set
        End Property
        
        Public Property order() As RecordRef
            Get
                Return Me.orderField
            End Get
            Set
                Me.orderField = value
            End Set
        End Property
        
        Public Property status() As ManufacturingOperationTaskStatus
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property statusSpecified() As Boolean
            Get
                Return Me.statusFieldSpecified
            End Get
            Set
                Me.statusFieldSpecified = value
            End Set
        End Property
        
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
        
        Public Property estimatedWork() As Double
            Get
                Return Me.estimatedWorkField
            End Get
            Set
                Me.estimatedWorkField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property estimatedWorkSpecified() As Boolean
            Get
                Return Me.estimatedWorkFieldSpecified
            End Get
            Set
                Me.estimatedWorkFieldSpecified = value
            End Set
        End Property
        
        Public Property actualWork() As Double
            Get
                Return Me.actualWorkField
            End Get
            Set
                Me.actualWorkField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property actualWorkSpecified() As Boolean
            Get
                Return Me.actualWorkFieldSpecified
            End Get
            Set
                Me.actualWorkFieldSpecified = value
            End Set
        End Property
        
        Public Property remainingWork() As Double
            Get
                Return Me.remainingWorkField
            End Get
            Set
                Me.remainingWorkField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property remainingWorkSpecified() As Boolean
            Get
                Return Me.remainingWorkFieldSpecified
            End Get
            Set
                Me.remainingWorkFieldSpecified = value
            End Set
        End Property
        
        Public Property inputQuantity() As Double
            Get
                Return Me.inputQuantityField
            End Get
            Set
                Me.inputQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property inputQuantitySpecified() As Boolean
            Get
                Return Me.inputQuantityFieldSpecified
            End Get
            Set
                Me.inputQuantityFieldSpecified = value
            End Set
        End Property
        
        Public Property completedQuantity() As Double
            Get
                Return Me.completedQuantityField
            End Get
            Set
                Me.completedQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property completedQuantitySpecified() As Boolean
            Get
                Return Me.completedQuantityFieldSpecified
            End Get
            Set
                Me.completedQuantityFieldSpecified = value
            End Set
        End Property
        
        Public Property setupTime() As Double
            Get
                Return Me.setupTimeField
            End Get
            Set
                Me.setupTimeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property setupTimeSpecified() As Boolean
            Get
                Return Me.setupTimeFieldSpecified
            End Get
            Set
                Me.setupTimeFieldSpecified = value
            End Set
        End Property
        
        Public Property runRate() As Double
            Get
                Return Me.runRateField
            End Get
            Set
                Me.runRateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property runRateSpecified() As Boolean
            Get
                Return Me.runRateFieldSpecified
            End Get
            Set
                Me.runRateFieldSpecified = value
            End Set
        End Property
        
        Public Property startDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
                Me.startDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property startDateSpecified() As Boolean
            Get
                Return Me.startDateFieldSpecified
            End Get
            Set
                Me.startDateFieldSpecified = value
            End Set
        End Property
        
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property endDateSpecified() As Boolean
            Get
                Return Me.endDateFieldSpecified
            End Get
            Set
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        Public Property autoCalculateLag() As Boolean
            Get
                Return Me.autoCalculateLagField
            End Get
            Set
                Me.autoCalculateLagField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property autoCalculateLagSpecified() As Boolean
            Get
                Return Me.autoCalculateLagFieldSpecified
            End Get
            Set
                Me.autoCalculateLagFieldSpecified = value
            End Set
        End Property
        
        Public Property machineResources() As Double
            Get
                Return Me.machineResourcesField
            End Get
            Set
                Me.machineResourcesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property machineResourcesSpecified() As Boolean
            Get
                Return Me.machineResourcesFieldSpecified
            End Get
            Set
                Me.machineResourcesFieldSpecified = value
            End Set
        End Property
        
        Public Property laborResources() As Double
            Get
                Return Me.laborResourcesField
            End Get
            Set
                Me.laborResourcesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property laborResourcesSpecified() As Boolean
            Get
                Return Me.laborResourcesFieldSpecified
            End Get
            Set
                Me.laborResourcesFieldSpecified = value
            End Set
        End Property
        
        Public Property costDetailList() As ManufacturingCostDetailList
            Get
                Return Me.costDetailListField
            End Get
            Set
                Me.costDetailListField = value
            End Set
        End Property
        
        Public Property predecessorList() As ManufacturingOperationTaskPredecessorList
            Get
                Return Me.predecessorListField
            End Get
            Set
                Me.predecessorListField = value
            End Set
        End Property
        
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
        ''' XmlAttribute moves internalId onto the record element itself, for example
        ''' internalId="42". It is therefore read back from that attribute rather than from a child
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
        ''' Same attribute handling as internalId, and the two are independent: either, both or
        ''' neither may appear.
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
    ''' Wraps cost detail entries as repeated manufacturingCostDetail elements directly inside the
    ''' costDetailList element. The replaceAll attribute follows the same rule as in the refund
    ''' lists.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ManufacturingCostDetailList
        
        Private manufacturingCostDetailField() As ManufacturingCostDetail
        
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' The explicit element name manufacturingCostDetail keeps each entry's tag fixed even if
        ''' the property is renamed.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("manufacturingCostDetail")>  _
        Public Property manufacturingCostDetail() As ManufacturingCostDetail()
            Get
                Return Me.manufacturingCostDetailField
            End Get
            Set
                Me.manufacturingCostDetailField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Only False is emitted here, because of DefaultValue(true); reading XML without the
        ''' attribute leaves the initializer's True in place.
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
    ''' Wraps predecessor entries as repeated manufacturingOperationTaskPredecessor elements
    ''' directly under the predecessorList element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ManufacturingOperationTaskPredecessorList
        
        Private manufacturingOperationTaskPredecessorField() As ManufacturingOperationTaskPredecessor
        
        ''' <summary>
        ''' Initialized True to agree with the DefaultValue on replaceAll, as in every list wrapper
        ''' here.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' The tag is fixed by XmlElement, and a Nothing array writes no predecessor elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("manufacturingOperationTaskPredecessor")>  _
        Public Property manufacturingOperationTaskPredecessor() As ManufacturingOperationTaskPredecessor()
            Get
                Return Me.manufacturingOperationTaskPredecessorField
            End Get
            Set
                Me.manufacturingOperationTaskPredecessorField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Appears in the XML only as replaceAll="false"; True is never written.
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
    
End Namespace
