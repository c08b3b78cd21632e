' Holds an intercompany transfer order, its shipping address and its item list as plain classes
' that XmlSerializer writes to and reads from SOAP message XML. Every property only gets or sets
' its private field, with no checks or conversion, so values go straight to the serializer.
' Value-type members (Date, Double, Boolean, orderStatus and country) each have an XmlIgnore'd
' Specified flag that decides whether the element is written. Reference-type members are left out
' when Nothing. The order reaches an Address through shippingAddress and an
' InterCompanyTransferOrderItemList through itemList, whose replaceAll attribute is written only
' when False.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class InterCompanyTransferOrder
        Inherits Record
        
        ''' <summary>
        ''' A Date can never be Nothing, so the serializer cannot tell an unset createdDate from a
        ''' real one by value alone. The companion createdDateFieldSpecified flag makes that
        ''' decision.
        ''' </summary>
        Private createdDateField As Date
        
        ''' <summary>
        ''' XmlSerializer pairs a member X with a public XSpecified Boolean. While this is False,
        ''' the createdDate element is left out of the output. When reading, the serializer sets it
        ''' to True if the element was present.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' The value is written as an xs:dateTime element, because no DataType override is given. A
        ''' value still at its default of Date.MinValue is sent only if
        ''' lastModifiedDateFieldSpecified is True.
        ''' </summary>
        Private lastModifiedDateField As Date
        
        ''' <summary>
        ''' Default is False, so a freshly built order omits lastModifiedDate until a caller sets
        ''' this flag.
        ''' </summary>
        Private lastModifiedDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' RecordRef is a reference type, so there is no Specified flag. Leaving this Nothing drops
        ''' the customForm element, and assigning any RecordRef writes it.
        ''' </summary>
        Private customFormField As RecordRef
        
        ''' <summary>
        ''' Example: setting shippingCost to 12.5 without also setting shippingCostSpecified to True
        ''' leaves shippingCost out of the message entirely.
        ''' </summary>
        Private shippingCostField As Double
        
        ''' <summary>
        ''' The two can also fail in the opposite direction. Setting this to True while shippingCost
        ''' is untouched sends an explicit 0 for shippingCost.
        ''' </summary>
        Private shippingCostFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same Double-plus-flag pattern as shippingCost; subTotal is only sent or read as present
        ''' together with subTotalFieldSpecified.
        ''' </summary>
        Private subTotalField As Double
        
        ''' <summary>
        ''' After a response is read, this tells whether subTotal came from the XML or is just the
        ''' Double default of 0.
        ''' </summary>
        Private subTotalFieldSpecified As Boolean
        
        ''' <summary>
        ''' Strings need no flag: Nothing omits the element, while an empty string still writes an
        ''' empty status element.
        ''' </summary>
        Private statusField As String
        
        ''' <summary>
        ''' Nested object: when not Nothing it is written as a shippingAddress child element, and
        ''' its own members use the namespace declared on the Address type.
        ''' </summary>
        Private shippingAddressField As Address
        
        ''' <summary>
        ''' For a Boolean, False is both the default and a real value. Without the flag below, a
        ''' deliberate False could not be told apart from "not set".
        ''' </summary>
        Private shipIsResidentialField As Boolean
        
        ''' <summary>
        ''' Must be True for shipIsResidential to be written at all, whether its value is True or
        ''' False.
        ''' </summary>
        Private shipIsResidentialFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reference member without a flag; only emitted when a RecordRef is assigned.
        ''' </summary>
        Private shipAddressListField As RecordRef
        
        Private fobField As String
        
        ''' <summary>
        ''' tranDate follows the Date-plus-flag rule: it is written only while
        ''' tranDateFieldSpecified is True.
        ''' </summary>
        Private tranDateField As Date
        
        ''' <summary>
        ''' Leaving this False omits tranDate from requests even if tranDate holds a non-default
        ''' value.
        ''' </summary>
        Private tranDateFieldSpecified As Boolean
        
        Private tranIdField As String
        
        Private sourceField As String
        
        ''' <summary>
        ''' orderStatus has a companion Specified flag, so it is handled like the other value
        ''' members. A set value is written only when orderStatusFieldSpecified is True.
        ''' </summary>
        Private orderStatusField As TransferOrderOrderStatus
        
        ''' <summary>
        ''' When reading, False here means no orderStatus element was present, and orderStatus holds
        ''' its type's default.
        ''' </summary>
        Private orderStatusFieldSpecified As Boolean
        
        ''' <summary>
        ''' subsidiary and toSubsidiary are independent references. Each is emitted only when
        ''' non-Nothing, and nothing here relates or compares the two.
        ''' </summary>
        Private subsidiaryField As RecordRef
        
        Private toSubsidiaryField As RecordRef
        
        Private employeeField As RecordRef
        
        ''' <summary>
        ''' useItemCostAsTransferCost is a Boolean, so it needs its own Specified flag to send False
        ''' on purpose.
        ''' </summary>
        Private useItemCostAsTransferCostField As Boolean
        
        ''' <summary>
        ''' Example: to send useItemCostAsTransferCost = False, set this to True as well; otherwise
        ''' the element is omitted.
        ''' </summary>
        Private useItemCostAsTransferCostFieldSpecified As Boolean
        
        Private incotermField As RecordRef
        
        Private departmentField As RecordRef
        
        ''' <summary>
        ''' The property over this field is named [class] in brackets because Class is a Visual
        ''' Basic keyword. The serialized element name is still class.
        ''' </summary>
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        Private transferLocationField As RecordRef
        
        Private memoField As String
        
        ''' <summary>
        ''' shipDate is written only when shipDateFieldSpecified is True, the same rule as the other
        ''' Date members.
        ''' </summary>
        Private shipDateField As Date
        
        ''' <summary>
        ''' Default False keeps shipDate out of the message until a caller opts in.
        ''' </summary>
        Private shipDateFieldSpecified As Boolean
        
        Private shipMethodField As RecordRef
        
        ''' <summary>
        ''' trackingNumbers and linkedTrackingNumbers are passed through as single strings. No
        ''' splitting or parsing happens in this class.
        ''' </summary>
        Private trackingNumbersField As String
        
        Private linkedTrackingNumbersField As String
        
        ''' <summary>
        ''' shipComplete is another Boolean paired with a Specified flag, so True and False are both
        ''' sendable only with shipCompleteFieldSpecified set.
        ''' </summary>
        Private shipCompleteField As Boolean
        
        Private shipCompleteFieldSpecified As Boolean
        
        ''' <summary>
        ''' altShippingCost is written only with altShippingCostFieldSpecified True, independent of
        ''' shippingCost and its flag.
        ''' </summary>
        Private altShippingCostField As Double
        
        Private altShippingCostFieldSpecified As Boolean
        
        ''' <summary>
        ''' Each of the four tax-rate Doubles below has its own flag. Setting one rate's flag does
        ''' not cause any other rate to be written.
        ''' </summary>
        Private shippingTax1RateField As Double
        
        Private shippingTax1RateFieldSpecified As Boolean
        
        Private handlingTax1RateField As Double
        
        Private handlingTax1RateFieldSpecified As Boolean
        
        Private shippingTax2RateField As Double
        
        Private shippingTax2RateFieldSpecified As Boolean
        
        Private handlingTax2RateField As Double
        
        Private handlingTax2RateFieldSpecified As Boolean
        
        ''' <summary>
        ''' The tax-code references carry no flag; Nothing leaves the element out, independent of
        ''' the rate flags above.
        ''' </summary>
        Private shippingTaxCodeField As RecordRef
        
        Private handlingTaxCodeField As RecordRef
        
        ''' <summary>
        ''' total is not computed from subTotal, shippingCost or anything else here. It holds only
        ''' what is assigned or read.
        ''' </summary>
        Private totalField As Double
        
        ''' <summary>
        ''' When reading a response, check this before trusting total, since an absent element
        ''' leaves total at 0.
        ''' </summary>
        Private totalFieldSpecified As Boolean
        
        ''' <summary>
        ''' When not Nothing, the line items are written under an itemList element whose content
        ''' follows InterCompanyTransferOrderItemList.
        ''' </summary>
        Private itemListField As InterCompanyTransferOrderItemList
        
        ''' <summary>
        ''' Reference member; omitted when Nothing, otherwise serialized according to the
        ''' AccountingBookDetailList type.
        ''' </summary>
        Private accountingBookDetailListField As AccountingBookDetailList
        
        ''' <summary>
        ''' Array field: the setter stores the caller's array reference, not a copy. Later changes
        ''' to that array's elements show up when the order is serialized.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' internalId and externalId are serialized as XML attributes on the order element, not as
        ''' child elements. Nothing omits the attribute.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                ' Setters store the value as-is. No range or format checks happen, so invalid
                ' values surface only when the service processes the message.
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
                ' Setting a Specified property affects only whether createdDate is written; it
                ' does not change the createdDate value.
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
        Public Property customForm() As RecordRef
            Get
                Return Me.customFormField
            End Get
            Set
                Me.customFormField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property shippingCost() As Double
            Get
                Return Me.shippingCostField
            End Get
            Set
                Me.shippingCostField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shippingCostSpecified() As Boolean
            Get
                Return Me.shippingCostFieldSpecified
            End Get
            Set
                ' shippingCost and this flag must be set together for a cost to be sent.
                Me.shippingCostFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subTotal() As Double
            Get
                Return Me.subTotalField
            End Get
            Set
                Me.subTotalField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property subTotalSpecified() As Boolean
            Get
                Return Me.subTotalFieldSpecified
            End Get
            Set
                Me.subTotalFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property shippingAddress() As Address
            Get
                Return Me.shippingAddressField
            End Get
            Set
                ' Assigning a new Address replaces the reference. Setting Nothing drops the whole
                ' shippingAddress element, not just its fields.
                Me.shippingAddressField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property shipIsResidential() As Boolean
            Get
                Return Me.shipIsResidentialField
            End Get
            Set
                Me.shipIsResidentialField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shipIsResidentialSpecified() As Boolean
            Get
                Return Me.shipIsResidentialFieldSpecified
            End Get
            Set
                Me.shipIsResidentialFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property shipAddressList() As RecordRef
            Get
                Return Me.shipAddressListField
            End Get
            Set
                Me.shipAddressListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fob() As String
            Get
                Return Me.fobField
            End Get
            Set
                Me.fobField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tranDate() As Date
            Get
                Return Me.tranDateField
            End Get
            Set
                Me.tranDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tranDateSpecified() As Boolean
            Get
                Return Me.tranDateFieldSpecified
            End Get
            Set
                Me.tranDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tranId() As String
            Get
                Return Me.tranIdField
            End Get
            Set
                Me.tranIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property source() As String
            Get
                Return Me.sourceField
            End Get
            Set
                Me.sourceField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property orderStatus() As TransferOrderOrderStatus
            Get
                Return Me.orderStatusField
            End Get
            Set
                ' Assigning orderStatus does not set orderStatusSpecified; both must be set for
                ' the value to be written.
                Me.orderStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property orderStatusSpecified() As Boolean
            Get
                Return Me.orderStatusFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps this flag itself out of the XML; it only steers whether
                ' orderStatus is written.
                Me.orderStatusFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property toSubsidiary() As RecordRef
            Get
                Return Me.toSubsidiaryField
            End Get
            Set
                Me.toSubsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property employee() As RecordRef
            Get
                Return Me.employeeField
            End Get
            Set
                Me.employeeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property useItemCostAsTransferCost() As Boolean
            Get
                Return Me.useItemCostAsTransferCostField
            End Get
            Set
                Me.useItemCostAsTransferCostField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property useItemCostAsTransferCostSpecified() As Boolean
            Get
                Return Me.useItemCostAsTransferCostFieldSpecified
            End Get
            Set
                Me.useItemCostAsTransferCostFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property incoterm() As RecordRef
            Get
                Return Me.incotermField
            End Get
            Set
                Me.incotermField = value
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
                ' The bracketed property name lets the keyword be used as a member; callers write
                ' order.class or order.[class].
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
        Public Property transferLocation() As RecordRef
            Get
                Return Me.transferLocationField
            End Get
            Set
                Me.transferLocationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property shipDate() As Date
            Get
                Return Me.shipDateField
            End Get
            Set
                Me.shipDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shipDateSpecified() As Boolean
            Get
                Return Me.shipDateFieldSpecified
            End Get
            Set
                Me.shipDateFieldSpecified = value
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
        Public Property trackingNumbers() As String
            Get
                Return Me.trackingNumbersField
            End Get
            Set
                Me.trackingNumbersField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property linkedTrackingNumbers() As String
            Get
                Return Me.linkedTrackingNumbersField
            End Get
            Set
                Me.linkedTrackingNumbersField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property shipComplete() As Boolean
            Get
                Return Me.shipCompleteField
            End Get
            Set
                Me.shipCompleteField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shipCompleteSpecified() As Boolean
            Get
                Return Me.shipCompleteFieldSpecified
            End Get
            Set
                Me.shipCompleteFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property altShippingCost() As Double
            Get
                Return Me.altShippingCostField
            End Get
            Set
                Me.altShippingCostField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property altShippingCostSpecified() As Boolean
            Get
                Return Me.altShippingCostFieldSpecified
            End Get
            Set
                Me.altShippingCostFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property shippingTax1Rate() As Double
            Get
                Return Me.shippingTax1RateField
            End Get
            Set
                Me.shippingTax1RateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shippingTax1RateSpecified() As Boolean
            Get
                Return Me.shippingTax1RateFieldSpecified
            End Get
            Set
                Me.shippingTax1RateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property handlingTax1Rate() As Double
            Get
                Return Me.handlingTax1RateField
            End Get
            Set
                Me.handlingTax1RateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property handlingTax1RateSpecified() As Boolean
            Get
                Return Me.handlingTax1RateFieldSpecified
            End Get
            Set
                Me.handlingTax1RateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property shippingTax2Rate() As Double
            Get
                Return Me.shippingTax2RateField
            End Get
            Set
                Me.shippingTax2RateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shippingTax2RateSpecified() As Boolean
            Get
                Return Me.shippingTax2RateFieldSpecified
            End Get
            Set
                Me.shippingTax2RateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property handlingTax2Rate() As Double
            Get
                Return Me.handlingTax2RateField
            End Get
            Set
                Me.handlingTax2RateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property handlingTax2RateSpecified() As Boolean
            Get
                Return Me.handlingTax2RateFieldSpecified
            End Get
            Set
                Me.handlingTax2RateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property shippingTaxCode() As RecordRef
            Get
                Return Me.shippingTaxCodeField
            End Get
            Set
                Me.shippingTaxCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property handlingTaxCode() As RecordRef
            Get
                Return Me.handlingTaxCodeField
            End Get
            Set
                Me.handlingTaxCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property total() As Double
            Get
                Return Me.totalField
            End Get
            Set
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
        Public Property itemList() As InterCompanyTransferOrderItemList
            Get
                Return Me.itemListField
            End Get
            Set
                ' The item list object is shared by reference. Changes made to it after assignment
                ' appear in the serialized order.
                Me.itemListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property accountingBookDetailList() As AccountingBookDetailList
            Get
                Return Me.accountingBookDetailListField
            End Get
            Set
                Me.accountingBookDetailListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                ' The array is written as a customFieldList wrapper holding customField elements
                ' in the core platform namespace. A Nothing array writes no wrapper, and an empty
                ' array writes an empty wrapper.
                Return Me.customFieldListField
            End Get
            Set
                ' IsNullable False on the item mapping means Nothing entries inside the array are
                ' not written as xsi:nil customField elements.
                Me.customFieldListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                ' Because of XmlAttribute this appears as internalId="..." on the order element,
                ' so it must be a plain string with no nested structure.
                Return Me.internalIdField
            End Get
            Set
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class Address
        Inherits Record
        
        ''' <summary>
        ''' Unlike internalId on the order, this one has no XmlAttribute, so it is written as an
        ''' internalId child element of the address.
        ''' </summary>
        Private internalIdField As String
        
        ''' <summary>
        ''' country is paired with countryFieldSpecified and is written only when that flag is True.
        ''' </summary>
        Private countryField As Country
        
        ''' <summary>
        ''' Default False: an Address built in code sends no country until this flag is set,
        ''' whatever country holds.
        ''' </summary>
        Private countryFieldSpecified As Boolean
        
        Private attentionField As String
        
        Private addresseeField As String
        
        Private addrPhoneField As String
        
        ''' <summary>
        ''' addr1, addr2 and addr3 are independent strings. Each is omitted when Nothing, and none
        ''' is filled in from another.
        ''' </summary>
        Private addr1Field As String
        
        Private addr2Field As String
        
        Private addr3Field As String
        
        Private cityField As String
        
        Private stateField As String
        
        Private zipField As String
        
        ''' <summary>
        ''' addrText is held separately from the individual address parts. Nothing here builds it
        ''' from them or keeps the two in step.
        ''' </summary>
        Private addrTextField As String
        
        ''' <summary>
        ''' override is a Boolean, so sending False on purpose needs overrideFieldSpecified set to
        ''' True as well.
        ''' </summary>
        Private overrideField As Boolean
        
        ''' <summary>
        ''' When reading, True means an override element was present, so override then reflects a
        ''' sent value rather than the default False.
        ''' </summary>
        Private overrideFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same mapping as the order's customFieldList: customField items in the core namespace
        ''' under a customFieldList wrapper, with Nothing omitting the wrapper.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        '''<remarks/>
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property country() As Country
            Get
                Return Me.countryField
            End Get
            Set
                ' Assigning country alone changes nothing in the output until countrySpecified is
                ' also True.
                Me.countryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property countrySpecified() As Boolean
            Get
                Return Me.countryFieldSpecified
            End Get
            Set
                Me.countryFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property attention() As String
            Get
                Return Me.attentionField
            End Get
            Set
                Me.attentionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property addressee() As String
            Get
                Return Me.addresseeField
            End Get
            Set
                Me.addresseeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property addrPhone() As String
            Get
                Return Me.addrPhoneField
            End Get
            Set
                Me.addrPhoneField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property addr1() As String
            Get
                Return Me.addr1Field
            End Get
            Set
                Me.addr1Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property addr2() As String
            Get
                Return Me.addr2Field
            End Get
            Set
                Me.addr2Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property addr3() As String
            Get
                Return Me.addr3Field
            End Get
            Set
                Me.addr3Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property city() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property state() As String
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property zip() As String
            Get
                Return Me.zipField
            End Get
            Set
                Me.zipField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property addrText() As String
            Get
                Return Me.addrTextField
            End Get
            Set
                Me.addrTextField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property override() As Boolean
            Get
                Return Me.overrideField
            End Get
            Set
                Me.overrideField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property overrideSpecified() As Boolean
            Get
                Return Me.overrideFieldSpecified
            End Get
            Set
                Me.overrideFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                ' Stores the caller's array without copying, the same ownership rule as the
                ' order's custom field list.
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class InterCompanyTransferOrderItemList
        
        ''' <summary>
        ''' XmlElement("item") on the property flattens the array. Each entry becomes a direct item
        ''' child of the list element, with no extra wrapper, so two items give two sibling item
        ''' elements.
        ''' </summary>
        Private itemField() As InterCompanyTransferOrderItem
        
        ''' <summary>
        ''' Initialized to True so an object built in code, or read from XML lacking the attribute,
        ''' both end up with True.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("item")>  _
        Public Property item() As InterCompanyTransferOrderItem()
            Get
                ' Returns the stored array itself, so callers can change elements in place.
                Return Me.itemField
            End Get
            Set
                ' Replacing the array reference replaces the whole set of item elements written on
                ' the next serialization.
                Me.itemField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' With DefaultValue(true), XmlSerializer skips the attribute while the value is
                ' True. Example: True writes no replaceAll attribute, and False writes
                ' replaceAll="false".
                Return Me.replaceAllField
            End Get
            Set
                ' Only setting False changes the output; setting True again just restores the
                ' omitted default.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
End Namespace
