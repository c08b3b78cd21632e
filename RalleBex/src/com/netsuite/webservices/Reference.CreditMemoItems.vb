' Holds the XML shapes for credit-memo line items, a credit memo's partner and apply lists, and
' single apply rows, as the XmlSerializer writes and reads them for a SOAP service. The classes
' have no logic: each property reads or writes one private field, and the serializer walks the
' public properties to build or parse elements in the customers transactions namespace. In
' CreditMemoItem and CreditMemoApply, every value-type member has a companion Specified flag that
' the serializer checks, so callers must set both the value and its flag before it is sent. The
' two list classes wrap repeated elements and carry a replaceAll attribute that defaults to true
' and is written only when false.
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
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class CreditMemoItem
        
        ''' <summary>
        ''' Reference-typed members like this one have no Specified companion, because the
        ''' XmlSerializer simply writes no element when the field is Nothing and leaves it Nothing
        ''' when the element is absent on read.
        ''' </summary>
        Private jobField As RecordRef
        
        Private itemField As RecordRef
        
        ''' <summary>
        ''' A Long cannot be Nothing, so whether this value is sent depends on
        ''' orderLineFieldSpecified and not on the number itself.
        ''' </summary>
        Private orderLineField As Long
        
        ''' <summary>
        ''' The XmlSerializer finds this flag through the public orderLineSpecified property: when
        ''' False no orderLine element is written, and on read it is set True when the element was
        ''' present.
        ''' </summary>
        Private orderLineFieldSpecified As Boolean
        
        ''' <summary>
        ''' Paired with lineFieldSpecified; a line of 0 with the flag False is not sent, while 0
        ''' with the flag True is written as an explicit 0.
        ''' </summary>
        Private lineField As Long
        
        Private lineFieldSpecified As Boolean
        
        ''' <summary>
        ''' Example: quantity = 5 with quantitySpecified left False produces no quantity element, so
        ''' the 5 is silently dropped from the request.
        ''' </summary>
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' Strings need no flag: Nothing writes no element, while an empty string still writes an
        ''' empty description element.
        ''' </summary>
        Private descriptionField As String
        
        ''' <summary>
        ''' Held as one string, not an array, so any list of bins has to be packed into this single
        ''' value by the caller.
        ''' </summary>
        Private binNumbersField As String
        
        Private priceField As RecordRef
        
        ''' <summary>
        ''' Typed as String while amount is a Double, so the rate text is passed through as assigned
        ''' without being parsed or checked here.
        ''' </summary>
        Private rateField As String
        
        ''' <summary>
        ''' When read from a response with no amount element, this stays 0 and amountFieldSpecified
        ''' stays False; check the flag to tell the two apart.
        ''' </summary>
        Private amountField As Double
        
        Private amountFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Boolean False is indistinguishable from "not given" without isTaxableFieldSpecified,
        ''' which must be True for False to be sent.
        ''' </summary>
        Private isTaxableField As Boolean
        
        Private isTaxableFieldSpecified As Boolean
        
        ''' <summary>
        ''' Serialized as an options wrapper element whose children are customField elements in the
        ''' core platform namespace, per the attribute on the options property.
        ''' </summary>
        Private optionsField() As CustomFieldRef
        
        Private shipAddressField As RecordRef
        
        ''' <summary>
        ''' An unset enum field holds the enum's zero value, so it is meaningful only when
        ''' shipCarrierFieldSpecified is True.
        ''' </summary>
        Private shipCarrierField As ShippingCarrier
        
        Private shipCarrierFieldSpecified As Boolean
        
        Private shipMethodField As RecordRef
        
        Private taxCodeField As RecordRef
        
        ''' <summary>
        ''' Stored and sent as assigned; nothing in this class relates it to taxCode or computes tax
        ''' from it.
        ''' </summary>
        Private taxRate1Field As Double
        
        Private taxRate1FieldSpecified As Boolean
        
        ''' <summary>
        ''' Independent of taxRate1 with its own Specified flag, so either rate can be sent without
        ''' the other.
        ''' </summary>
        Private taxRate2Field As Double
        
        Private taxRate2FieldSpecified As Boolean
        
        Private tax1AmtField As Double
        
        Private tax1AmtFieldSpecified As Boolean
        
        Private grossAmtField As Double
        
        Private grossAmtFieldSpecified As Boolean
        
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Enum value sent only when costEstimateTypeFieldSpecified is True; otherwise it holds the
        ''' enum's zero value.
        ''' </summary>
        Private costEstimateTypeField As ItemCostEstimateType
        
        Private costEstimateTypeFieldSpecified As Boolean
        
        Private costEstimateField As Double
        
        Private costEstimateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Plain text reference with no flag; Nothing keeps the element out of the request.
        ''' </summary>
        Private taxDetailsReferenceField As String
        
        Private revRecScheduleField As RecordRef
        
        ''' <summary>
        ''' An unset Date is Date.MinValue, which is only sent if revRecStartDateFieldSpecified is
        ''' True; the XmlSerializer writes it as an xs:dateTime.
        ''' </summary>
        Private revRecStartDateField As Date
        
        Private revRecStartDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Stored separately from the start and end dates; nothing here derives one from the
        ''' others.
        ''' </summary>
        Private revRecTermInMonthsField As Long
        
        Private revRecTermInMonthsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Has its own Specified flag, so an end date can be sent with or without a start date or
        ''' term.
        ''' </summary>
        Private revRecEndDateField As Date
        
        Private revRecEndDateFieldSpecified As Boolean
        
        Private unitsField As RecordRef
        
        ''' <summary>
        ''' A nested complex type that the XmlSerializer writes recursively as a child element;
        ''' Nothing omits it.
        ''' </summary>
        Private inventoryDetailField As InventoryDetail
        
        ''' <summary>
        ''' One string, so several serial numbers must be combined into this value by the caller.
        ''' </summary>
        Private serialNumbersField As String
        
        ''' <summary>
        ''' Needs deferRevRecFieldSpecified set True for a False value to reach the XML.
        ''' </summary>
        Private deferRevRecField As Boolean
        
        Private deferRevRecFieldSpecified As Boolean
        
        ''' <summary>
        ''' The gift certificate fields are plain strings, each omitted when Nothing and not checked
        ''' here.
        ''' </summary>
        Private giftCertFromField As String
        
        Private giftCertRecipientNameField As String
        
        Private giftCertRecipientEmailField As String
        
        Private giftCertMessageField As String
        
        ''' <summary>
        ''' Distinct from tax1AmtField; the two are stored and sent independently.
        ''' </summary>
        Private taxAmountField As Double
        
        Private taxAmountFieldSpecified As Boolean
        
        Private giftCertNumberField As String
        
        ''' <summary>
        ''' Enum with its own flag; holds the enum's zero value until assigned.
        ''' </summary>
        Private vsoeSopGroupField As VsoeSopGroup
        
        Private vsoeSopGroupFieldSpecified As Boolean
        
        Private vsoeIsEstimateField As Boolean
        
        Private vsoeIsEstimateFieldSpecified As Boolean
        
        ''' <summary>
        ''' The vsoe numeric fields are independent Doubles, each gated by its own Specified flag,
        ''' with no calculation linking them in this class.
        ''' </summary>
        Private vsoePriceField As Double
        
        Private vsoePriceFieldSpecified As Boolean
        
        Private vsoeAmountField As Double
        
        Private vsoeAmountFieldSpecified As Boolean
        
        Private vsoeAllocationField As Double
        
        Private vsoeAllocationFieldSpecified As Boolean
        
        ''' <summary>
        ''' Enum gated by vsoeDeferralFieldSpecified, like the other enum members here.
        ''' </summary>
        Private vsoeDeferralField As VsoeDeferral
        
        Private vsoeDeferralFieldSpecified As Boolean
        
        ''' <summary>
        ''' Enum gated by vsoePermitDiscountFieldSpecified.
        ''' </summary>
        Private vsoePermitDiscountField As VsoePermitDiscount
        
        Private vsoePermitDiscountFieldSpecified As Boolean
        
        Private vsoeDeliveredField As Boolean
        
        Private vsoeDeliveredFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reference fields from here down, like jobField, are omitted from the XML when Nothing.
        ''' </summary>
        Private catchUpPeriodField As RecordRef
        
        Private chargeTypeField As RecordRef
        
        Private subscriptionLineField As RecordRef
        
        ''' <summary>
        ''' Written as a chargesList wrapper whose items are recordRef elements in the core platform
        ''' namespace.
        ''' </summary>
        Private chargesListField() As RecordRef
        
        ''' <summary>
        ''' Written as a customFieldList wrapper with customField children, the same item shape used
        ''' by options.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        '''<remarks/>
        Public Property job() As RecordRef
            Get
                ' Returns the stored reference as is; nothing is built or defaulted on read.
                Return Me.jobField
            End Get
            Set
                ' Assigning Nothing removes the job element from the next serialized request.
                Me.jobField = value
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
        Public Property orderLine() As Long
            Get
                Return Me.orderLineField
            End Get
            Set
                ' Does not touch orderLineSpecified; set that flag True as well or the new value
                ' is not serialized.
                Me.orderLineField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property orderLineSpecified() As Boolean
            Get
                Return Me.orderLineFieldSpecified
            End Get
            Set
                ' Setting this True while orderLine is still 0 sends an explicit 0 rather than
                ' leaving the element out.
                Me.orderLineFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property line() As Long
            Get
                Return Me.lineField
            End Get
            Set
                Me.lineField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lineSpecified() As Boolean
            Get
                Return Me.lineFieldSpecified
            End Get
            Set
                Me.lineFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
                ' Stores the value only; the Specified flag must be set separately for it to be
                ' sent.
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
                ' Marked XmlIgnore so the flag itself never appears in the XML; it only steers
                ' whether quantity is written.
                Me.quantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                ' No trimming or length check is done here; the string is serialized exactly as
                ' stored.
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property binNumbers() As String
            Get
                Return Me.binNumbersField
            End Get
            Set
                Me.binNumbersField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property price() As RecordRef
            Get
                Return Me.priceField
            End Get
            Set
                Me.priceField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property rate() As String
            Get
                Return Me.rateField
            End Get
            Set
                ' Any text is accepted; formatting the rate is left to the caller.
                Me.rateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property amount() As Double
            Get
                Return Me.amountField
            End Get
            Set
                Me.amountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amountSpecified() As Boolean
            Get
                Return Me.amountFieldSpecified
            End Get
            Set
                ' After deserialization this tells whether the amount element was present, since
                ' amount alone reads 0 either way.
                Me.amountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isTaxable() As Boolean
            Get
                Return Me.isTaxableField
            End Get
            Set
                ' The value and isTaxableSpecified are separate, so assigning False here alone has
                ' no effect on the request.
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
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property options() As CustomFieldRef()
            Get
                ' Arrays are reference types, so the caller gets the same array instance and
                ' changing its entries changes this item's options.
                Return Me.optionsField
            End Get
            Set
                ' Nothing omits the options wrapper, while an empty array writes an empty wrapper
                ' element.
                Me.optionsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property shipAddress() As RecordRef
            Get
                Return Me.shipAddressField
            End Get
            Set
                Me.shipAddressField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property shipCarrier() As ShippingCarrier
            Get
                Return Me.shipCarrierField
            End Get
            Set
                ' Remember to set shipCarrierSpecified too, or the chosen carrier is not written.
                Me.shipCarrierField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shipCarrierSpecified() As Boolean
            Get
                Return Me.shipCarrierFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps this flag out of the XML; it only controls whether shipCarrier
                ' is written.
                Me.shipCarrierFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property shipMethod() As RecordRef
            Get
                Return Me.shipMethodField
            End Get
            Set
                Me.shipMethodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property taxCode() As RecordRef
            Get
                Return Me.taxCodeField
            End Get
            Set
                Me.taxCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property taxRate1() As Double
            Get
                Return Me.taxRate1Field
            End Get
            Set
                ' No range check is done, so any Double, including a negative one, is stored and
                ' sent as assigned.
                Me.taxRate1Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxRate1Specified() As Boolean
            Get
                Return Me.taxRate1FieldSpecified
            End Get
            Set
                Me.taxRate1FieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property taxRate2() As Double
            Get
                Return Me.taxRate2Field
            End Get
            Set
                Me.taxRate2Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxRate2Specified() As Boolean
            Get
                Return Me.taxRate2FieldSpecified
            End Get
            Set
                Me.taxRate2FieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tax1Amt() As Double
            Get
                Return Me.tax1AmtField
            End Get
            Set
                ' Stored as assigned and not recomputed from the tax rates or the amount.
                Me.tax1AmtField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tax1AmtSpecified() As Boolean
            Get
                Return Me.tax1AmtFieldSpecified
            End Get
            Set
                Me.tax1AmtFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property grossAmt() As Double
            Get
                Return Me.grossAmtField
            End Get
            Set
                ' Not derived from amount and tax1Amt here; a caller that changes those must
                ' update this value too.
                Me.grossAmtField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property grossAmtSpecified() As Boolean
            Get
                Return Me.grossAmtFieldSpecified
            End Get
            Set
                Me.grossAmtFieldSpecified = value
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
                ' The brackets escape the Visual Basic keyword Class, and the XmlSerializer still
                ' uses the property name class as the element name.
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
        Public Property costEstimateType() As ItemCostEstimateType
            Get
                Return Me.costEstimateTypeField
            End Get
            Set
                ' Assigning an enum value leaves costEstimateTypeSpecified unchanged.
                Me.costEstimateTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property costEstimateTypeSpecified() As Boolean
            Get
                Return Me.costEstimateTypeFieldSpecified
            End Get
            Set
                Me.costEstimateTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property costEstimate() As Double
            Get
                Return Me.costEstimateField
            End Get
            Set
                ' Stored as given with its own flag; unrelated in this code to costEstimateType.
                Me.costEstimateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property costEstimateSpecified() As Boolean
            Get
                Return Me.costEstimateFieldSpecified
            End Get
            Set
                Me.costEstimateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property taxDetailsReference() As String
            Get
                Return Me.taxDetailsReferenceField
            End Get
            Set
                Me.taxDetailsReferenceField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property revRecSchedule() As RecordRef
            Get
                Return Me.revRecScheduleField
            End Get
            Set
                Me.revRecScheduleField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property revRecStartDate() As Date
            Get
                Return Me.revRecStartDateField
            End Get
            Set
                ' The Date is stored as given, with no adjustment of its Kind or time zone, before
                ' it is written as an xs:dateTime.
                Me.revRecStartDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property revRecStartDateSpecified() As Boolean
            Get
                Return Me.revRecStartDateFieldSpecified
            End Get
            Set
                Me.revRecStartDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property revRecTermInMonths() As Long
            Get
                Return Me.revRecTermInMonthsField
            End Get
            Set
                ' Any Long is accepted, including 0 or a negative number; nothing checks it
                ' against the dates.
                Me.revRecTermInMonthsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property revRecTermInMonthsSpecified() As Boolean
            Get
                Return Me.revRecTermInMonthsFieldSpecified
            End Get
            Set
                Me.revRecTermInMonthsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property revRecEndDate() As Date
            Get
                Return Me.revRecEndDateField
            End Get
            Set
                ' Nothing here checks that the end date falls after revRecStartDate.
                Me.revRecEndDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property revRecEndDateSpecified() As Boolean
            Get
                Return Me.revRecEndDateFieldSpecified
            End Get
            Set
                Me.revRecEndDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property units() As RecordRef
            Get
                Return Me.unitsField
            End Get
            Set
                Me.unitsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property inventoryDetail() As InventoryDetail
            Get
                Return Me.inventoryDetailField
            End Get
            Set
                ' Holds the nested object by reference; Nothing omits the inventoryDetail element
                ' entirely.
                Me.inventoryDetailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property serialNumbers() As String
            Get
                Return Me.serialNumbersField
            End Get
            Set
                ' Stored text only, with no splitting or checking of serial numbers.
                Me.serialNumbersField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property deferRevRec() As Boolean
            Get
                Return Me.deferRevRecField
            End Get
            Set
                ' The Boolean value goes out only when deferRevRecSpecified is also True.
                Me.deferRevRecField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property deferRevRecSpecified() As Boolean
            Get
                Return Me.deferRevRecFieldSpecified
            End Get
            Set
                Me.deferRevRecFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property giftCertFrom() As String
            Get
                Return Me.giftCertFromField
            End Get
            Set
                Me.giftCertFromField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property giftCertRecipientName() As String
            Get
                Return Me.giftCertRecipientNameField
            End Get
            Set
                Me.giftCertRecipientNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property giftCertRecipientEmail() As String
            Get
                Return Me.giftCertRecipientEmailField
            End Get
            Set
                ' Not validated as an address here; the string is passed through as is.
                Me.giftCertRecipientEmailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property giftCertMessage() As String
            Get
                Return Me.giftCertMessageField
            End Get
            Set
                Me.giftCertMessageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property taxAmount() As Double
            Get
                Return Me.taxAmountField
            End Get
            Set
                ' Separate from tax1Amt; setting one does not change the other.
                Me.taxAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxAmountSpecified() As Boolean
            Get
                Return Me.taxAmountFieldSpecified
            End Get
            Set
                Me.taxAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property giftCertNumber() As String
            Get
                Return Me.giftCertNumberField
            End Get
            Set
                Me.giftCertNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vsoeSopGroup() As VsoeSopGroup
            Get
                Return Me.vsoeSopGroupField
            End Get
            Set
                ' Needs vsoeSopGroupSpecified set True for the chosen enum value to be sent.
                Me.vsoeSopGroupField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property vsoeSopGroupSpecified() As Boolean
            Get
                Return Me.vsoeSopGroupFieldSpecified
            End Get
            Set
                Me.vsoeSopGroupFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vsoeIsEstimate() As Boolean
            Get
                Return Me.vsoeIsEstimateField
            End Get
            Set
                Me.vsoeIsEstimateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property vsoeIsEstimateSpecified() As Boolean
            Get
                Return Me.vsoeIsEstimateFieldSpecified
            End Get
            Set
                Me.vsoeIsEstimateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vsoePrice() As Double
            Get
                Return Me.vsoePriceField
            End Get
            Set
                ' Each vsoe numeric setter stores only its own field and leaves its Specified flag
                ' as it was.
                Me.vsoePriceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property vsoePriceSpecified() As Boolean
            Get
                Return Me.vsoePriceFieldSpecified
            End Get
            Set
                Me.vsoePriceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vsoeAmount() As Double
            Get
                Return Me.vsoeAmountField
            End Get
            Set
                ' Stored as assigned; not computed from vsoePrice or quantity here.
                Me.vsoeAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property vsoeAmountSpecified() As Boolean
            Get
                Return Me.vsoeAmountFieldSpecified
            End Get
            Set
                Me.vsoeAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vsoeAllocation() As Double
            Get
                Return Me.vsoeAllocationField
            End Get
            Set
                ' Stored as assigned with no range check.
                Me.vsoeAllocationField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property vsoeAllocationSpecified() As Boolean
            Get
                Return Me.vsoeAllocationFieldSpecified
            End Get
            Set
                Me.vsoeAllocationFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vsoeDeferral() As VsoeDeferral
            Get
                Return Me.vsoeDeferralField
            End Get
            Set
                ' Enum value reaches the XML only when vsoeDeferralSpecified is True.
                Me.vsoeDeferralField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property vsoeDeferralSpecified() As Boolean
            Get
                Return Me.vsoeDeferralFieldSpecified
            End Get
            Set
                Me.vsoeDeferralFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vsoePermitDiscount() As VsoePermitDiscount
            Get
                Return Me.vsoePermitDiscountField
            End Get
            Set
                ' Enum value reaches the XML only when vsoePermitDiscountSpecified is True.
                Me.vsoePermitDiscountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property vsoePermitDiscountSpecified() As Boolean
            Get
                Return Me.vsoePermitDiscountFieldSpecified
            End Get
            Set
                Me.vsoePermitDiscountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vsoeDelivered() As Boolean
            Get
                Return Me.vsoeDeliveredField
            End Get
            Set
                ' False is only sent when vsoeDeliveredSpecified is True.
                Me.vsoeDeliveredField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property vsoeDeliveredSpecified() As Boolean
            Get
                Return Me.vsoeDeliveredFieldSpecified
            End Get
            Set
                Me.vsoeDeliveredFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property catchUpPeriod() As RecordRef
            Get
                Return Me.catchUpPeriodField
            End Get
            Set
                ' Reference value; Nothing omits the element.
                Me.catchUpPeriodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property chargeType() As RecordRef
            Get
                Return Me.chargeTypeField
            End Get
            Set
                Me.chargeTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subscriptionLine() As RecordRef
            Get
                Return Me.subscriptionLineField
            End Get
            Set
                Me.subscriptionLineField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property chargesList() As RecordRef()
            Get
                ' Returns the live array, so edits to its entries change this item's charges.
                Return Me.chargesListField
            End Get
            Set
                ' Nothing omits the chargesList wrapper, while an empty array writes an empty
                ' wrapper.
                Me.chargesListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                ' Returns the live array of custom field references held by this item.
                Return Me.customFieldListField
            End Get
            Set
                ' Replaces the whole array; entries are written inside a customFieldList wrapper
                ' as customField elements.
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class CreditMemoPartnersList
        
        ''' <summary>
        ''' XmlElement on the property makes each array entry a repeated partners element directly
        ''' inside the list, with no extra wrapper element.
        ''' </summary>
        Private partnersField() As Partners
        
        ''' <summary>
        ''' Starts as true to match the DefaultValue(true) on replaceAll, so a new list and a list
        ''' read from XML without the attribute agree.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("partners")>  _
        Public Property partners() As Partners()
            Get
                ' Returns the live array, so changing its entries changes what will be serialized.
                Return Me.partnersField
            End Get
            Set
                ' Assigning Nothing writes no partners elements at all.
                Me.partnersField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' Read back as true when the XML had no replaceAll attribute, because the
                ' initializer value is left in place.
                Return Me.replaceAllField
            End Get
            Set
                ' Because of DefaultValue(true), true is not written; e.g. setting False emits
                ' replaceAll="false" as an XML attribute on the list element.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class CreditMemoApplyList
        
        ''' <summary>
        ''' Each array entry is written as a repeated apply element directly inside the list, with
        ''' no extra wrapper element.
        ''' </summary>
        Private applyField() As CreditMemoApply
        
        ''' <summary>
        ''' Initialized true to agree with the DefaultValue(true) on replaceAll, so the attribute is
        ''' written only for false.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("apply")>  _
        Public Property apply() As CreditMemoApply()
            Get
                ' Returns the live array of apply rows, so edits to its entries are reflected in
                ' the next serialization.
                Return Me.applyField
            End Get
            Set
                ' Nothing writes no apply elements; each row is serialized as a CreditMemoApply.
                Me.applyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' True when the attribute is absent from the XML, since the field keeps its
                ' initializer.
                Return Me.replaceAllField
            End Get
            Set
                ' Only False changes the output, where it is written as replaceAll="false"; true
                ' matches the default and is left out.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class CreditMemoApply
        
        ''' <summary>
        ''' The Boolean apply of one row, distinct from the apply array on CreditMemoApplyList; it
        ''' is sent only when applyFieldSpecified is True.
        ''' </summary>
        Private applyField As Boolean
        
        Private applyFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Long with its own flag, so 0 with docFieldSpecified False is not sent.
        ''' </summary>
        Private docField As Long
        
        Private docFieldSpecified As Boolean
        
        ''' <summary>
        ''' Date.MinValue until assigned, and written as an xs:dateTime only when
        ''' applyDateFieldSpecified is True.
        ''' </summary>
        Private applyDateField As Date
        
        Private applyDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Plain text here, whereas CreditMemoItem holds job as a RecordRef; the two are not
        ''' interchangeable.
        ''' </summary>
        Private jobField As String
        
        ''' <summary>
        ''' The string fields in this class have no flags and are omitted when Nothing.
        ''' </summary>
        Private typeField As String
        
        Private refNumField As String
        
        ''' <summary>
        ''' Stored as given; nothing in this class links total, due and amount.
        ''' </summary>
        Private totalField As Double
        
        Private totalFieldSpecified As Boolean
        
        ''' <summary>
        ''' When read from a response without a due element this stays 0 with dueFieldSpecified
        ''' False.
        ''' </summary>
        Private dueField As Double
        
        Private dueFieldSpecified As Boolean
        
        ''' <summary>
        ''' Held as text, not a reference object, and passed through unchanged.
        ''' </summary>
        Private currencyField As String
        
        ''' <summary>
        ''' Needs amountFieldSpecified True to be written, even when the amount is non-zero.
        ''' </summary>
        Private amountField As Double
        
        Private amountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Paired with lineFieldSpecified like the other value-type members of this row.
        ''' </summary>
        Private lineField As Long
        
        Private lineFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property apply() As Boolean
            Get
                Return Me.applyField
            End Get
            Set
                ' Setting apply alone is not enough; applySpecified must also be True for the
                ' value to be sent.
                Me.applyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property applySpecified() As Boolean
            Get
                Return Me.applyFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps this flag out of the XML; it only controls whether apply is
                ' written.
                Me.applyFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property doc() As Long
            Get
                Return Me.docField
            End Get
            Set
                ' Stores the value and leaves docSpecified unchanged.
                Me.docField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property docSpecified() As Boolean
            Get
                Return Me.docFieldSpecified
            End Get
            Set
                Me.docFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property applyDate() As Date
            Get
                Return Me.applyDateField
            End Get
            Set
                ' Stored without adjusting its Kind or time zone; set applyDateSpecified as well.
                Me.applyDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property applyDateSpecified() As Boolean
            Get
                Return Me.applyDateFieldSpecified
            End Get
            Set
                Me.applyDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property job() As String
            Get
                Return Me.jobField
            End Get
            Set
                ' Assigning Nothing omits the job element for this row.
                Me.jobField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property refNum() As String
            Get
                Return Me.refNumField
            End Get
            Set
                Me.refNumField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property total() As Double
            Get
                Return Me.totalField
            End Get
            Set
                ' No check against due or amount is made when the total is assigned.
                Me.totalField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalSpecified() As Boolean
            Get
                Return Me.totalFieldSpecified
            End Get
            Set
                Me.totalFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property due() As Double
            Get
                Return Me.dueField
            End Get
            Set
                ' Stored only; due is not recalculated from total or amount.
                Me.dueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dueSpecified() As Boolean
            Get
                Return Me.dueFieldSpecified
            End Get
            Set
                Me.dueFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property currency() As String
            Get
                Return Me.currencyField
            End Get
            Set
                ' Any text is accepted; nothing checks it against a currency list.
                Me.currencyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property amount() As Double
            Get
                Return Me.amountField
            End Get
            Set
                ' Remember to set amountSpecified too, or the amount is dropped from the XML.
                Me.amountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amountSpecified() As Boolean
            Get
                Return Me.amountFieldSpecified
            End Get
            Set
                Me.amountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property line() As Long
            Get
                Return Me.lineField
            End Get
            Set
                ' Stores the value only; lineSpecified decides whether it is written.
                Me.lineField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lineSpecified() As Boolean
            Get
                Return Me.lineFieldSpecified
            End Get
            Set
                ' Set True with line left at 0 to send an explicit 0; leave False to omit the
                ' element.
                Me.lineFieldSpecified = value
            End Set
        End Property
    End Class
End Namespace
