' Holds the data for inbound shipment records, their landed-cost and item lines, and purchase
' requisition item lists, in a shape that XmlSerializer maps to and from the web service's
' purchases schema. No member computes or checks anything; every property reads or writes its
' backing field directly. InboundShipment owns two list wrappers, and each wrapper owns an array
' of line objects. Value-type members come in pairs with a Specified flag that decides whether the
' element is written at all. The list wrappers add a replaceAll attribute that defaults to true.
' Option Strict Off permits implicit narrowing and late binding here; Option Explicit On still
' requires declarations.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' The record is serialized as an element in the purchases namespace, with its properties as
    ''' child elements and internalId and externalId as attributes. XmlSerializer takes property
    ''' order from reflection, which normally follows declaration order, so moving properties can
    ''' change the element order in the output. DebuggerStepThrough makes the debugger step over
    ''' these trivial accessors. DesignerCategory("code") opens the file in the code editor, not a
    ''' designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class InboundShipment
        Inherits Record
        
        ''' <summary>
        ''' A null reference-type field such as this one produces no element, so leaving it unset
        ''' simply omits customForm from the request.
        ''' </summary>
        Private customFormField As RecordRef
        
        Private shipmentNumberField As String
        
        Private externalDocumentNumberField As String
        
        ''' <summary>
        ''' Each value-type field below is followed by a Boolean flag. An enum or Date cannot be
        ''' null, so the flag alone records whether the value was meant to be sent.
        ''' </summary>
        Private shipmentStatusField As InboundShipmentShipmentStatus
        
        Private shipmentStatusFieldSpecified As Boolean
        
        ''' <summary>
        ''' While its Specified flag is False, this Date is not written even if it holds a real
        ''' value. The default Date is never sent by accident.
        ''' </summary>
        Private expectedShippingDateField As Date
        
        Private expectedShippingDateFieldSpecified As Boolean
        
        Private actualShippingDateField As Date
        
        Private actualShippingDateFieldSpecified As Boolean
        
        Private expectedDeliveryDateField As Date
        
        Private expectedDeliveryDateFieldSpecified As Boolean
        
        Private actualDeliveryDateField As Date
        
        Private actualDeliveryDateFieldSpecified As Boolean
        
        Private shipmentMemoField As String
        
        Private vesselNumberField As String
        
        Private billOfLadingField As String
        
        ''' <summary>
        ''' The two list wrappers carry their own replaceAll attribute. A null wrapper writes no
        ''' element for that list.
        ''' </summary>
        Private landedCostListField As InboundShipmentLandedCostList
        
        Private itemsListField As InboundShipmentItemsList
        
        Private shipmentBaseCurrencyField As RecordRef
        
        ''' <summary>
        ''' The getter returns this array itself, not a copy. Changing its entries through the
        ''' returned reference changes the record.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' These two identifiers are written as XML attributes of the record element. A null string
        ''' leaves its attribute out.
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
        
        Public Property shipmentNumber() As String
            Get
                Return Me.shipmentNumberField
            End Get
            Set
                Me.shipmentNumberField = value
            End Set
        End Property
        
        Public Property externalDocumentNumber() As String
            Get
                Return Me.externalDocumentNumberField
            End Get
            Set
                Me.externalDocumentNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting shipmentStatus does not set shipmentStatusSpecified. Callers must set both, or
        ''' the status is dropped on output.
        ''' </summary>
        Public Property shipmentStatus() As InboundShipmentShipmentStatus
            Get
                Return Me.shipmentStatusField
            End Get
            Set
                Me.shipmentStatusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer still reads it by name to
        ''' decide whether shipmentStatus is written, and sets it to True when a response contains
        ''' the element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shipmentStatusSpecified() As Boolean
            Get
                Return Me.shipmentStatusFieldSpecified
            End Get
            Set
                Me.shipmentStatusFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: assigning a date here and leaving expectedShippingDateSpecified False sends no
        ''' expectedShippingDate element. After deserializing, a False flag means the element was
        ''' absent, whatever this property holds.
        ''' </summary>
        Public Property expectedShippingDate() As Date
            Get
                Return Me.expectedShippingDateField
            End Get
            Set
                Me.expectedShippingDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expectedShippingDateSpecified() As Boolean
            Get
                Return Me.expectedShippingDateFieldSpecified
            End Get
            Set
                Me.expectedShippingDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the expected date, the actual shipping date is only emitted when
        ''' actualShippingDateSpecified is True.
        ''' </summary>
        Public Property actualShippingDate() As Date
            Get
                Return Me.actualShippingDateField
            End Get
            Set
                Me.actualShippingDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property actualShippingDateSpecified() As Boolean
            Get
                Return Me.actualShippingDateFieldSpecified
            End Get
            Set
                Me.actualShippingDateFieldSpecified = value
            End Set
        End Property
        
        Public Property expectedDeliveryDate() As Date
            Get
                Return Me.expectedDeliveryDateField
            End Get
            Set
                Me.expectedDeliveryDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expectedDeliveryDateSpecified() As Boolean
            Get
                Return Me.expectedDeliveryDateFieldSpecified
            End Get
            Set
                Me.expectedDeliveryDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Both delivery dates follow the same pairing rule. Read the Specified flag before
        ''' trusting the Date value.
        ''' </summary>
        Public Property actualDeliveryDate() As Date
            Get
                Return Me.actualDeliveryDateField
            End Get
            Set
                Me.actualDeliveryDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property actualDeliveryDateSpecified() As Boolean
            Get
                Return Me.actualDeliveryDateFieldSpecified
            End Get
            Set
                Me.actualDeliveryDateFieldSpecified = value
            End Set
        End Property
        
        Public Property shipmentMemo() As String
            Get
                Return Me.shipmentMemoField
            End Get
            Set
                Me.shipmentMemoField = value
            End Set
        End Property
        
        Public Property vesselNumber() As String
            Get
                Return Me.vesselNumberField
            End Get
            Set
                Me.vesselNumberField = value
            End Set
        End Property
        
        Public Property billOfLading() As String
            Get
                Return Me.billOfLadingField
            End Get
            Set
                Me.billOfLadingField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning Nothing removes the landedCostList element from the output entirely. That is
        ''' different from sending an empty wrapper, which still carries its replaceAll attribute.
        ''' </summary>
        Public Property landedCostList() As InboundShipmentLandedCostList
            Get
                Return Me.landedCostListField
            End Get
            Set
                Me.landedCostListField = value
            End Set
        End Property
        
        Public Property itemsList() As InboundShipmentItemsList
            Get
                Return Me.itemsListField
            End Get
            Set
                Me.itemsListField = value
            End Set
        End Property
        
        Public Property shipmentBaseCurrency() As RecordRef
            Get
                Return Me.shipmentBaseCurrencyField
            End Get
            Set
                Me.shipmentBaseCurrencyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike the flat arrays in the list classes, this array gets a customFieldList wrapper
        ''' element with one customField child per entry in the core namespace. IsNullable:=false
        ''' means entries are not marked with xsi:nil.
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
        ''' XmlAttribute makes internalId an attribute of the record element, not a child element.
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
    ''' Wraps the landed-cost lines of an inbound shipment. replaceAll travels as an attribute of
    ''' the wrapper element, and the lines travel as repeated child elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class InboundShipmentLandedCostList
        
        Private inboundShipmentLandedCostField() As InboundShipmentLandedCost
        
        ''' <summary>
        ''' The initializer must stay equal to the DefaultValue below. When the attribute is absent
        ''' on input, the field keeps this initial True. If the two values differed, an omitted
        ''' value would read back wrongly.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' XmlElement on an array writes each entry directly as an inboundShipmentLandedCost
        ''' element, with no extra wrapper. For example, three entries give three sibling elements.
        ''' A null array writes none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("inboundShipmentLandedCost")>  _
        Public Property inboundShipmentLandedCost() As InboundShipmentLandedCost()
            Get
                Return Me.inboundShipmentLandedCostField
            End Get
            Set
                Me.inboundShipmentLandedCostField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DefaultValue(true) makes XmlSerializer omit the attribute when it is True, so only
        ''' replaceAll="false" ever appears in the XML. Leaving it True is the same on the wire as
        ''' leaving it out.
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
    ''' Same shape as the landed-cost wrapper, but it holds inboundShipmentItems lines. The same
    ''' replaceAll and flattening rules apply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class InboundShipmentItemsList
        
        Private inboundShipmentItemsField() As InboundShipmentItems
        
        ''' <summary>
        ''' Keep this initializer in step with DefaultValue(true). An absent attribute on input
        ''' leaves it True.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Entries are written as repeated inboundShipmentItems elements directly inside the
        ''' wrapper. The returned array is the stored one, not a copy.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("inboundShipmentItems")>  _
        Public Property inboundShipmentItems() As InboundShipmentItems()
            Get
                Return Me.inboundShipmentItemsField
            End Get
            Set
                Me.inboundShipmentItemsField = value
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
    ''' One item line of an inbound shipment. Its numeric and date members each have a Specified
    ''' flag, and its references, strings and inventory detail are omitted when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class InboundShipmentItems
        
        ''' <summary>
        ''' The line id is a Long, so zero cannot mean absent. idSpecified decides whether an id
        ''' element is written, and a response with an id sets it True.
        ''' </summary>
        Private idField As Long
        
        Private idFieldSpecified As Boolean
        
        Private purchaseOrderField As RecordRef
        
        Private shipmentItemField As RecordRef
        
        Private shipmentItemDescriptionField As String
        
        Private poVendorField As String
        
        Private receivingLocationField As RecordRef
        
        ''' <summary>
        ''' The three quantity fields are stored independently. Nothing here derives
        ''' quantityRemaining from the other two or checks them against each other.
        ''' </summary>
        Private quantityReceivedField As Double
        
        Private quantityReceivedFieldSpecified As Boolean
        
        Private quantityExpectedField As Double
        
        Private quantityExpectedFieldSpecified As Boolean
        
        Private quantityRemainingField As Double
        
        Private quantityRemainingFieldSpecified As Boolean
        
        Private unitField As RecordRef
        
        ''' <summary>
        ''' The rate, exchange rate, landed cost, unit cost and amount fields below are plain
        ''' Doubles with Specified flags. None of them is calculated from another in this class.
        ''' </summary>
        Private poRateField As Double
        
        Private poRateFieldSpecified As Boolean
        
        Private expectedRateField As Double
        
        Private expectedRateFieldSpecified As Boolean
        
        Private shipmentItemExchangeRateField As Double
        
        Private shipmentItemExchangeRateFieldSpecified As Boolean
        
        ''' <summary>
        ''' The effective date is written only when its flag is True, like the record-level dates.
        ''' </summary>
        Private shipmentItemEffectiveDateField As Date
        
        Private shipmentItemEffectiveDateFieldSpecified As Boolean
        
        Private unitLandedCostField As Double
        
        Private unitLandedCostFieldSpecified As Boolean
        
        Private totalUnitCostField As Double
        
        Private totalUnitCostFieldSpecified As Boolean
        
        Private shipmentItemAmountField As Double
        
        Private shipmentItemAmountFieldSpecified As Boolean
        
        Private poCurrencyField As RecordRef
        
        Private incotermField As RecordRef
        
        ''' <summary>
        ''' The inventory detail object is held by reference and written as a nested element when
        ''' not Nothing.
        ''' </summary>
        Private inventoryDetailField As InventoryDetail
        
        ''' <summary>
        ''' Setting id alone is not enough to send it. Set idSpecified to True as well.
        ''' </summary>
        Public Property id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property idSpecified() As Boolean
            Get
                Return Me.idFieldSpecified
            End Get
            Set
                Me.idFieldSpecified = value
            End Set
        End Property
        
        Public Property purchaseOrder() As RecordRef
            Get
                Return Me.purchaseOrderField
            End Get
            Set
                Me.purchaseOrderField = value
            End Set
        End Property
        
        Public Property shipmentItem() As RecordRef
            Get
                Return Me.shipmentItemField
            End Get
            Set
                Me.shipmentItemField = value
            End Set
        End Property
        
        Public Property shipmentItemDescription() As String
            Get
                Return Me.shipmentItemDescriptionField
            End Get
            Set
                Me.shipmentItemDescriptionField = value
            End Set
        End Property
        
        Public Property poVendor() As String
            Get
                Return Me.poVendorField
            End Get
            Set
                Me.poVendorField = value
            End Set
        End Property
        
        Public Property receivingLocation() As RecordRef
            Get
                Return Me.receivingLocationField
            End Get
            Set
                Me.receivingLocationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: quantityReceived = 0 with quantityReceivedSpecified = True sends an explicit 0.
        ''' With the flag False, nothing is sent, so zero and absent can be told apart.
        ''' </summary>
        Public Property quantityReceived() As Double
            Get
                Return Me.quantityReceivedField
            End Get
            Set
                Me.quantityReceivedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantityReceivedSpecified() As Boolean
            Get
                Return Me.quantityReceivedFieldSpecified
            End Get
            Set
                Me.quantityReceivedFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' quantityExpected needs quantityExpectedSpecified set to True before it appears in the
        ''' XML.
        ''' </summary>
        Public Property quantityExpected() As Double
            Get
                Return Me.quantityExpectedField
            End Get
            Set
                Me.quantityExpectedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantityExpectedSpecified() As Boolean
            Get
                Return Me.quantityExpectedFieldSpecified
            End Get
            Set
                Me.quantityExpectedFieldSpecified = value
            End Set
        End Property
        
        Public Property quantityRemaining() As Double
            Get
                Return Me.quantityRemainingField
            End Get
            Set
                Me.quantityRemainingField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantityRemainingSpecified() As Boolean
            Get
                Return Me.quantityRemainingFieldSpecified
            End Get
            Set
                Me.quantityRemainingFieldSpecified = value
            End Set
        End Property
        
        Public Property unit() As RecordRef
            Get
                Return Me.unitField
            End Get
            Set
                Me.unitField = value
            End Set
        End Property
        
        ''' <summary>
        ''' poRate and expectedRate are separate values. Each needs its own Specified flag set to be
        ''' sent.
        ''' </summary>
        Public Property poRate() As Double
            Get
                Return Me.poRateField
            End Get
            Set
                Me.poRateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property poRateSpecified() As Boolean
            Get
                Return Me.poRateFieldSpecified
            End Get
            Set
                Me.poRateFieldSpecified = value
            End Set
        End Property
        
        Public Property expectedRate() As Double
            Get
                Return Me.expectedRateField
            End Get
            Set
                Me.expectedRateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expectedRateSpecified() As Boolean
            Get
                Return Me.expectedRateFieldSpecified
            End Get
            Set
                Me.expectedRateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The exchange rate is stored as given, with no rounding or range check.
        ''' </summary>
        Public Property shipmentItemExchangeRate() As Double
            Get
                Return Me.shipmentItemExchangeRateField
            End Get
            Set
                Me.shipmentItemExchangeRateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shipmentItemExchangeRateSpecified() As Boolean
            Get
                Return Me.shipmentItemExchangeRateFieldSpecified
            End Get
            Set
                Me.shipmentItemExchangeRateFieldSpecified = value
            End Set
        End Property
        
        Public Property shipmentItemEffectiveDate() As Date
            Get
                Return Me.shipmentItemEffectiveDateField
            End Get
            Set
                Me.shipmentItemEffectiveDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shipmentItemEffectiveDateSpecified() As Boolean
            Get
                Return Me.shipmentItemEffectiveDateFieldSpecified
            End Get
            Set
                Me.shipmentItemEffectiveDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' unitLandedCost, totalUnitCost and shipmentItemAmount are not recomputed when rates or
        ''' quantities change. Each holds exactly what was last assigned or deserialized.
        ''' </summary>
        Public Property unitLandedCost() As Double
            Get
                Return Me.unitLandedCostField
            End Get
            Set
                Me.unitLandedCostField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property unitLandedCostSpecified() As Boolean
            Get
                Return Me.unitLandedCostFieldSpecified
            End Get
            Set
                Me.unitLandedCostFieldSpecified = value
            End Set
        End Property
        
        Public Property totalUnitCost() As Double
            Get
                Return Me.totalUnitCostField
            End Get
            Set
                Me.totalUnitCostField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalUnitCostSpecified() As Boolean
            Get
                Return Me.totalUnitCostFieldSpecified
            End Get
            Set
                Me.totalUnitCostFieldSpecified = value
            End Set
        End Property
        
        Public Property shipmentItemAmount() As Double
            Get
                Return Me.shipmentItemAmountField
            End Get
            Set
                Me.shipmentItemAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shipmentItemAmountSpecified() As Boolean
            Get
                Return Me.shipmentItemAmountFieldSpecified
            End Get
            Set
                Me.shipmentItemAmountFieldSpecified = value
            End Set
        End Property
        
        Public Property poCurrency() As RecordRef
            Get
                Return Me.poCurrencyField
            End Get
            Set
                Me.poCurrencyField = value
            End Set
        End Property
        
        Public Property incoterm() As RecordRef
            Get
                Return Me.incotermField
            End Get
            Set
                Me.incotermField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns the stored InventoryDetail reference, so changes made through it affect this
        ''' line directly.
        ''' </summary>
        Public Property inventoryDetail() As InventoryDetail
            Get
                Return Me.inventoryDetailField
            End Get
            Set
                Me.inventoryDetailField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps purchase requisition item lines with the same pattern as the shipment lists: flat
    ''' repeated child elements plus a replaceAll attribute that is only written when False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class PurchaseRequisitionItemList
        
        Private purchaseRequisitionItemField() As PurchaseRequisitionItem
        
        ''' <summary>
        ''' Starts True to match the DefaultValue below. A missing replaceAll attribute therefore
        ''' deserializes as True.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Each array entry becomes one purchaseRequisitionItem element. A null array writes no
        ''' line elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("purchaseRequisitionItem")>  _
        Public Property purchaseRequisitionItem() As PurchaseRequisitionItem()
            Get
                Return Me.purchaseRequisitionItemField
            End Get
            Set
                Me.purchaseRequisitionItemField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Because True is the declared default, XmlSerializer writes this attribute only when a
        ''' caller sets it to False.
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
