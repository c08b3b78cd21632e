' Holds XML-serializable data classes that XmlSerializer maps to and from SOAP message elements:
' purchase requisition item lines, a vendor return authorization record, its expense lines, and
' the list wrappers that carry those lines. No logic runs beyond storage, because every public
' property reads or writes one private backing field, so the serializer sends exactly what the
' caller set. A caller builds a VendorReturnAuthorization, attaches expenseList and itemList
' wrappers that hold arrays of line objects, and hands the graph to the serializer; reading a
' response fills the same graph. Each value-type member is paired with a Boolean ...Specified flag
' that the serializer checks before writing it, so callers must set both. Reference members are
' left out when Nothing, and the list wrappers carry a replaceAll attribute that defaults to True.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' One purchase requisition line. XmlType places the type and, by default, its child elements
    ''' in the purchases namespace, and each element takes the property name. Serializable allows
    ''' runtime serialization of instances, and DebuggerStepThrough makes the debugger step over the
    ''' plain accessors below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class PurchaseRequisitionItem
        
        ''' <summary>
        ''' Long matches a 64-bit integer schema type. Zero is both the default and a possible
        ''' value, so this field alone cannot show whether a line number was supplied;
        ''' lineFieldSpecified carries that.
        ''' </summary>
        Private lineField As Long
        
        ''' <summary>
        ''' Starts False, so a newly built item sends no line element until the caller sets
        ''' lineSpecified to True.
        ''' </summary>
        Private lineFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reference-type members such as this RecordRef have no Specified partner, because the
        ''' serializer simply leaves out the element when the field is Nothing.
        ''' </summary>
        Private itemField As RecordRef
        
        Private vendorNameField As String
        
        Private poVendorField As RecordRef
        
        ''' <summary>
        ''' For example, setting quantity to 2.5 while quantityFieldSpecified stays False produces
        ''' no quantity element, and the 2.5 is silently dropped from the message.
        ''' </summary>
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        Private unitsField As RecordRef
        
        Private serialNumbersField As String
        
        Private inventoryDetailField As InventoryDetail
        
        Private descriptionField As String
        
        Private estimatedRateField As Double
        
        Private estimatedRateFieldSpecified As Boolean
        
        Private estimatedAmountField As Double
        
        Private estimatedAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Unlike estimatedRate, rate is held as text and has no Specified flag, so it is left out
        ''' only when Nothing. Any string placed here is written verbatim, which leaves number
        ''' formatting such as the decimal separator to the caller.
        ''' </summary>
        Private rateField As String
        
        Private amountField As Double
        
        Private amountFieldSpecified As Boolean
        
        Private taxCodeField As RecordRef
        
        Private taxRate1Field As Double
        
        Private taxRate1FieldSpecified As Boolean
        
        Private taxRate2Field As Double
        
        Private taxRate2FieldSpecified As Boolean
        
        Private grossAmtField As Double
        
        Private grossAmtFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Nothing array writes no options element at all. An empty array still writes an empty
        ''' wrapper element, so Nothing and zero entries are not the same on the wire.
        ''' </summary>
        Private optionsField() As CustomFieldRef
        
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private customerField As RecordRef
        
        Private isBillableField As Boolean
        
        Private isBillableFieldSpecified As Boolean
        
        Private linkedOrderListField() As RecordRef
        
        Private linkedOrderStatusField As String
        
        ''' <summary>
        ''' Date's default value is indistinguishable from a real date in the serialized form, which
        ''' is why expectedReceiptDateFieldSpecified must decide whether the element is written.
        ''' </summary>
        Private expectedReceiptDateField As Date
        
        Private expectedReceiptDateFieldSpecified As Boolean
        
        Private isClosedField As Boolean
        
        Private isClosedFieldSpecified As Boolean
        
        Private expandItemGroupField As Boolean
        
        Private expandItemGroupFieldSpecified As Boolean
        
        ''' <summary>
        ''' The getter and setter pass the value through unchanged. Zero or negative line numbers
        ''' are stored and serialized without any check here.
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
        ''' XmlIgnore keeps the flag out of the XML. XmlSerializer pairs it with line by the
        ''' ...Specified naming pattern: it writes line only when this is True, and when reading it
        ''' sets this to True if a line element was present.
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
        
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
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
        
        Public Property poVendor() As RecordRef
            Get
                Return Me.poVendorField
            End Get
            Set
                Me.poVendorField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The setter does not touch quantitySpecified, so assigning a quantity is not enough to
        ''' send it; the flag must also be set, in either order, before serializing.
        ''' </summary>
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
        
        Public Property serialNumbers() As String
            Get
                Return Me.serialNumbersField
            End Get
            Set
                Me.serialNumbersField = value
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
        
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored independently of quantity and estimatedAmount. With estimatedRate 4 and quantity
        ''' 3, estimatedAmount stays 0 and unsent unless the caller sets it to 12 and marks it
        ''' specified.
        ''' </summary>
        Public Property estimatedRate() As Double
            Get
                Return Me.estimatedRateField
            End Get
            Set
                Me.estimatedRateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property estimatedRateSpecified() As Boolean
            Get
                Return Me.estimatedRateFieldSpecified
            End Get
            Set
                Me.estimatedRateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' No derivation happens in this class, so estimatedAmount, amount and grossAmt must each
        ''' be filled and flagged by the caller if they are to be sent.
        ''' </summary>
        Public Property estimatedAmount() As Double
            Get
                Return Me.estimatedAmountField
            End Get
            Set
                Me.estimatedAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property estimatedAmountSpecified() As Boolean
            Get
                Return Me.estimatedAmountFieldSpecified
            End Get
            Set
                Me.estimatedAmountFieldSpecified = value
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
        
        ''' <summary>
        ''' amount is a Double with its own flag, while rate above is a String. The two are never
        ''' reconciled here, so a caller can send an amount with no rate or the reverse.
        ''' </summary>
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
        
        ''' <summary>
        ''' Tax rates are stored exactly as given; a value of 8.25 stays 8.25 with no percentage or
        ''' fraction conversion. taxRate1 and taxRate2 are flagged separately, so either can be sent
        ''' alone.
        ''' </summary>
        Public Property taxRate1() As Double
            Get
                Return Me.taxRate1Field
            End Get
            Set
                Me.taxRate1Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxRate1Specified() As Boolean
            Get
                Return Me.taxRate1FieldSpecified
            End Get
            Set
                Me.taxRate1FieldSpecified = value
            End Set
        End Property
        
        Public Property taxRate2() As Double
            Get
                Return Me.taxRate2Field
            End Get
            Set
                Me.taxRate2Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxRate2Specified() As Boolean
            Get
                Return Me.taxRate2FieldSpecified
            End Get
            Set
                Me.taxRate2FieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' grossAmt is not computed from amount and the tax rates. With amount 100 and taxRate1 10,
        ''' grossAmt remains 0 and is omitted unless set and flagged.
        ''' </summary>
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
        
        ''' <summary>
        ''' Serialized as a wrapper element named options that holds customField children in the
        ''' core namespace rather than the purchases namespace used by the surrounding elements.
        ''' IsNullable False means no xsi:nil entries are written for items.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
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
        ''' The brackets escape the Visual Basic keyword Class; the XML element name is still class.
        ''' </summary>
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                Me.classField = value
            End Set
        End Property
        
        Public Property customer() As RecordRef
            Get
                Return Me.customerField
            End Get
            Set
                Me.customerField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Three states reach the wire: isBillable False with the flag True writes false, True with
        ''' the flag True writes true, and the flag False writes nothing whatever the value.
        ''' </summary>
        Public Property isBillable() As Boolean
            Get
                Return Me.isBillableField
            End Get
            Set
                Me.isBillableField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isBillableSpecified() As Boolean
            Get
                Return Me.isBillableFieldSpecified
            End Get
            Set
                Me.isBillableFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each RecordRef is written as a recordRef child in the core namespace inside a
        ''' linkedOrderList wrapper. A Nothing array omits the wrapper.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property linkedOrderList() As RecordRef()
            Get
                Return Me.linkedOrderListField
            End Get
            Set
                Me.linkedOrderListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain text with no Specified flag, sent whenever it is not Nothing. No check here ties
        ''' it to linkedOrderList.
        ''' </summary>
        Public Property linkedOrderStatus() As String
            Get
                Return Me.linkedOrderStatusField
            End Get
            Set
                Me.linkedOrderStatusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized as an XML dateTime. The DateTime Kind decides the form: Utc values get a Z
        ''' suffix, Local values get an offset, and Unspecified values get neither.
        ''' </summary>
        Public Property expectedReceiptDate() As Date
            Get
                Return Me.expectedReceiptDateField
            End Get
            Set
                Me.expectedReceiptDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expectedReceiptDateSpecified() As Boolean
            Get
                Return Me.expectedReceiptDateFieldSpecified
            End Get
            Set
                Me.expectedReceiptDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' isClosed and expandItemGroup follow the same pattern as isBillable: a False value is
        ''' sent only when its flag is True.
        ''' </summary>
        Public Property isClosed() As Boolean
            Get
                Return Me.isClosedField
            End Get
            Set
                Me.isClosedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isClosedSpecified() As Boolean
            Get
                Return Me.isClosedFieldSpecified
            End Get
            Set
                Me.isClosedFieldSpecified = value
            End Set
        End Property
        
        Public Property expandItemGroup() As Boolean
            Get
                Return Me.expandItemGroupField
            End Get
            Set
                Me.expandItemGroupField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expandItemGroupSpecified() As Boolean
            Get
                Return Me.expandItemGroupFieldSpecified
            End Get
            Set
                Me.expandItemGroupFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries purchase requisition expense lines. XmlElement on the array writes each entry as a
    ''' repeated purchaseRequisitionExpense child directly under this element, with no inner
    ''' wrapper, and replaceAll is written as an attribute of this element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class PurchaseRequisitionExpenseList
        
        Private purchaseRequisitionExpenseField() As PurchaseRequisitionExpense
        
        ''' <summary>
        ''' The True initializer must stay in step with DefaultValue(true) below. The serializer
        ''' leaves out the attribute when the value equals DefaultValue, and a reader keeps the
        ''' initializer when the attribute is absent. If the initializer were False, a True value
        ''' would be omitted on write and read back as False.
        ''' </summary>
        Private replaceAllField As Boolean = True
        
        ''' <summary>
        ''' A Nothing array writes no purchaseRequisitionExpense children. The list element itself
        ''' is still written whenever the owner holds a non-Nothing list object.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("purchaseRequisitionExpense")>  _
        Public Property purchaseRequisitionExpense() As PurchaseRequisitionExpense()
            Get
                Return Me.purchaseRequisitionExpenseField
            End Get
            Set
                Me.purchaseRequisitionExpenseField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Because the default is True, only replaceAll False ever appears in the XML, as
        ''' replaceAll="false" on the list element.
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
    ''' The vendor return authorization record, made of header fields, expense and item line lists,
    ''' accounting book and tax detail lists, and custom fields. Inheriting Record lets an instance
    ''' go wherever a Record is expected.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class VendorReturnAuthorization
        Inherits Record
        
        ''' <summary>
        ''' createdDate and lastModifiedDate are never set by this class. After a response is read,
        ''' their Specified flags show whether the response contained them; on requests they stay
        ''' out unless the caller flags them.
        ''' </summary>
        Private createdDateField As Date
        
        Private createdDateFieldSpecified As Boolean
        
        Private lastModifiedDateField As Date
        
        Private lastModifiedDateFieldSpecified As Boolean
        
        Private nexusField As RecordRef
        
        Private subsidiaryTaxRegNumField As RecordRef
        
        Private taxRegOverrideField As Boolean
        
        Private taxRegOverrideFieldSpecified As Boolean
        
        Private taxDetailsOverrideField As Boolean
        
        Private taxDetailsOverrideFieldSpecified As Boolean
        
        Private customFormField As RecordRef
        
        Private tranIdField As String
        
        Private createdFromField As RecordRef
        
        Private entityField As RecordRef
        
        ''' <summary>
        ''' An enum field defaults to the enum's zero value, which looks the same as a deliberately
        ''' chosen first member. orderStatusFieldSpecified is the only way to tell whether a status
        ''' is to be sent or was received.
        ''' </summary>
        Private orderStatusField As VendorReturnAuthorizationOrderStatus
        
        Private orderStatusFieldSpecified As Boolean
        
        Private tranDateField As Date
        
        Private tranDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' userTotal and userTaxTotal are stored as given. No total is summed from expenseList or
        ''' itemList lines here.
        ''' </summary>
        Private userTotalField As Double
        
        Private userTotalFieldSpecified As Boolean
        
        Private currencyField As RecordRef
        
        Private currencyNameField As String
        
        Private billingAddressField As Address
        
        Private billAddressListField As RecordRef
        
        Private memoField As String
        
        ''' <summary>
        ''' Leaving exchangeRate at 0 with its flag False omits the element instead of sending a
        ''' rate of 0. Setting the flag while the value is still 0 would send 0 explicitly.
        ''' </summary>
        Private exchangeRateField As Double
        
        Private exchangeRateFieldSpecified As Boolean
        
        Private entityTaxRegNumField As RecordRef
        
        Private taxPointDateField As Date
        
        Private taxPointDateFieldSpecified As Boolean
        
        Private userTaxTotalField As Double
        
        Private userTaxTotalFieldSpecified As Boolean
        
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        Private subsidiaryField As RecordRef
        
        Private intercoTransactionField As RecordRef
        
        ''' <summary>
        ''' Like orderStatus, this enum relies on intercoStatusFieldSpecified to separate an unset
        ''' value from the enum's zero member.
        ''' </summary>
        Private intercoStatusField As IntercoStatus
        
        Private intercoStatusFieldSpecified As Boolean
        
        ''' <summary>
        ''' When Nothing, the whole expenseList element is left out. When set, the list's own
        ''' replaceAll attribute is written with it.
        ''' </summary>
        Private expenseListField As VendorReturnAuthorizationExpenseList
        
        Private itemListField As VendorReturnAuthorizationItemList
        
        Private accountingBookDetailListField As AccountingBookDetailList
        
        Private taxDetailsListField As TaxDetailsList
        
        ''' <summary>
        ''' Serialized like options on the requisition item: a customFieldList wrapper holding
        ''' customField children in the core namespace.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Both identifiers are declared in one statement, both String, and both Nothing until set.
        ''' </summary>
        Private internalIdField, externalIdField As String
        
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                Me.createdDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property createdDateSpecified() As Boolean
            Get
                Return Me.createdDateFieldSpecified
            End Get
            Set
                Me.createdDateFieldSpecified = value
            End Set
        End Property
        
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
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        Public Property nexus() As RecordRef
            Get
                Return Me.nexusField
            End Get
            Set
                Me.nexusField = value
            End Set
        End Property
        
        Public Property subsidiaryTaxRegNum() As RecordRef
            Get
                Return Me.subsidiaryTaxRegNumField
            End Get
            Set
                Me.subsidiaryTaxRegNumField = value
            End Set
        End Property
        
        Public Property taxRegOverride() As Boolean
            Get
                Return Me.taxRegOverrideField
            End Get
            Set
                Me.taxRegOverrideField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxRegOverrideSpecified() As Boolean
            Get
                Return Me.taxRegOverrideFieldSpecified
            End Get
            Set
                Me.taxRegOverrideFieldSpecified = value
            End Set
        End Property
        
        Public Property taxDetailsOverride() As Boolean
            Get
                Return Me.taxDetailsOverrideField
            End Get
            Set
                Me.taxDetailsOverrideField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxDetailsOverrideSpecified() As Boolean
            Get
                Return Me.taxDetailsOverrideFieldSpecified
            End Get
            Set
                Me.taxDetailsOverrideFieldSpecified = value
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
        
        Public Property tranId() As String
            Get
                Return Me.tranIdField
            End Get
            Set
                Me.tranIdField = value
            End Set
        End Property
        
        Public Property createdFrom() As RecordRef
            Get
                Return Me.createdFromField
            End Get
            Set
                Me.createdFromField = value
            End Set
        End Property
        
        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property
        
        Public Property orderStatus() As VendorReturnAuthorizationOrderStatus
            Get
                Return Me.orderStatusField
            End Get
            Set
                Me.orderStatusField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property orderStatusSpecified() As Boolean
            Get
                Return Me.orderStatusFieldSpecified
            End Get
            Set
                Me.orderStatusFieldSpecified = value
            End Set
        End Property
        
        Public Property tranDate() As Date
            Get
                Return Me.tranDateField
            End Get
            Set
                Me.tranDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tranDateSpecified() As Boolean
            Get
                Return Me.tranDateFieldSpecified
            End Get
            Set
                Me.tranDateFieldSpecified = value
            End Set
        End Property
        
        Public Property userTotal() As Double
            Get
                Return Me.userTotalField
            End Get
            Set
                Me.userTotalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property userTotalSpecified() As Boolean
            Get
                Return Me.userTotalFieldSpecified
            End Get
            Set
                Me.userTotalFieldSpecified = value
            End Set
        End Property
        
        Public Property currency() As RecordRef
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        Public Property currencyName() As String
            Get
                Return Me.currencyNameField
            End Get
            Set
                Me.currencyNameField = value
            End Set
        End Property
        
        Public Property billingAddress() As Address
            Get
                Return Me.billingAddressField
            End Get
            Set
                Me.billingAddressField = value
            End Set
        End Property
        
        Public Property billAddressList() As RecordRef
            Get
                Return Me.billAddressListField
            End Get
            Set
                Me.billAddressListField = value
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
        
        Public Property exchangeRate() As Double
            Get
                Return Me.exchangeRateField
            End Get
            Set
                Me.exchangeRateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property exchangeRateSpecified() As Boolean
            Get
                Return Me.exchangeRateFieldSpecified
            End Get
            Set
                Me.exchangeRateFieldSpecified = value
            End Set
        End Property
        
        Public Property entityTaxRegNum() As RecordRef
            Get
                Return Me.entityTaxRegNumField
            End Get
            Set
                Me.entityTaxRegNumField = value
            End Set
        End Property
        
        Public Property taxPointDate() As Date
            Get
                Return Me.taxPointDateField
            End Get
            Set
                Me.taxPointDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxPointDateSpecified() As Boolean
            Get
                Return Me.taxPointDateFieldSpecified
            End Get
            Set
                Me.taxPointDateFieldSpecified = value
            End Set
        End Property
        
        Public Property userTaxTotal() As Double
            Get
                Return Me.userTaxTotalField
            End Get
            Set
                Me.userTaxTotalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property userTaxTotalSpecified() As Boolean
            Get
                Return Me.userTaxTotalFieldSpecified
            End Get
            Set
                Me.userTaxTotalFieldSpecified = value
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
        
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        Public Property intercoTransaction() As RecordRef
            Get
                Return Me.intercoTransactionField
            End Get
            Set
                Me.intercoTransactionField = value
            End Set
        End Property
        
        Public Property intercoStatus() As IntercoStatus
            Get
                Return Me.intercoStatusField
            End Get
            Set
                Me.intercoStatusField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property intercoStatusSpecified() As Boolean
            Get
                Return Me.intercoStatusFieldSpecified
            End Get
            Set
                Me.intercoStatusFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The setter stores the reference without copying, so changes made to the list object
        ''' after assignment are still seen when the record is serialized.
        ''' </summary>
        Public Property expenseList() As VendorReturnAuthorizationExpenseList
            Get
                Return Me.expenseListField
            End Get
            Set
                Me.expenseListField = value
            End Set
        End Property
        
        Public Property itemList() As VendorReturnAuthorizationItemList
            Get
                Return Me.itemListField
            End Get
            Set
                Me.itemListField = value
            End Set
        End Property
        
        Public Property accountingBookDetailList() As AccountingBookDetailList
            Get
                Return Me.accountingBookDetailListField
            End Get
            Set
                Me.accountingBookDetailListField = value
            End Set
        End Property
        
        Public Property taxDetailsList() As TaxDetailsList
            Get
                Return Me.taxDetailsListField
            End Get
            Set
                Me.taxDetailsListField = value
            End Set
        End Property
        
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
        ''' XmlAttribute writes internalId as an attribute of this record's element rather than as a
        ''' child element. When the value is Nothing the attribute is omitted.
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
        ''' Handled the same way as internalId. The two are independent, so a record may carry
        ''' either one, both, or neither.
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
    ''' Wraps the record's expense lines. XmlElement("expense") writes each array entry as a
    ''' repeated expense child directly under this element, and replaceAll follows the same
    ''' default-True rule as the other list wrappers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class VendorReturnAuthorizationExpenseList
        
        Private expenseField() As VendorReturnAuthorizationExpense
        
        ''' <summary>
        ''' Must agree with DefaultValue(true) on replaceAll, for the same round-trip reason
        ''' described for the requisition expense list.
        ''' </summary>
        Private replaceAllField As Boolean = True
        
        <System.Xml.Serialization.XmlElementAttribute("expense")>  _
        Public Property expense() As VendorReturnAuthorizationExpense()
            Get
                Return Me.expenseField
            End Get
            Set
                Me.expenseField = value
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
    ''' One expense line of a vendor return authorization: an account or category, amounts and tax
    ''' figures, the department, class and location fields, billing flags, and amortization
    ''' settings. Every value-type member again pairs with its own Specified flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class VendorReturnAuthorizationExpense
        
        ''' <summary>
        ''' orderLine and line are two independent Long numbers, each with its own flag. Nothing
        ''' here links one to the other or checks them against other lines in the list.
        ''' </summary>
        Private orderLineField As Long
        
        Private orderLineFieldSpecified As Boolean
        
        Private lineField As Long
        
        Private lineFieldSpecified As Boolean
        
        Private categoryField As RecordRef
        
        Private accountField As RecordRef
        
        Private amountField As Double
        
        Private amountFieldSpecified As Boolean
        
        ''' <summary>
        ''' taxAmount, tax1Amt and grossAmt are separate stored values. With amount 100 and taxRate1
        ''' 10, none of them becomes 10 or 110 on its own; each stays 0 and unsent until set and
        ''' flagged.
        ''' </summary>
        Private taxAmountField As Double
        
        Private taxAmountFieldSpecified As Boolean
        
        Private taxCodeField As RecordRef
        
        Private taxRate1Field As Double
        
        Private taxRate1FieldSpecified As Boolean
        
        Private taxRate2Field As Double
        
        Private taxRate2FieldSpecified As Boolean
        
        Private tax1AmtField As Double
        
        Private tax1AmtFieldSpecified As Boolean
        
        Private grossAmtField As Double
        
        Private grossAmtFieldSpecified As Boolean
        
        ''' <summary>
        ''' Plain text sent whenever it is not Nothing. Nothing in this class checks it against the
        ''' parent record's taxDetailsList.
        ''' </summary>
        Private taxDetailsReferenceField As String
        
        Private memoField As String
        
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        Private customerField As RecordRef
        
        Private isBillableField As Boolean
        
        Private isBillableFieldSpecified As Boolean
        
        Private amortizationSchedField As RecordRef
        
        ''' <summary>
        ''' The amortization start and end dates are flagged separately, and no check here keeps the
        ''' start on or before the end.
        ''' </summary>
        Private amortizStartDateField As Date
        
        Private amortizStartDateFieldSpecified As Boolean
        
        Private amortizationEndDateField As Date
        
        Private amortizationEndDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Held as text with no Specified partner, so it is omitted only when Nothing.
        ''' </summary>
        Private amortizationResidualField As String
        
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Pass-through accessor. Assigning orderLine leaves orderLineSpecified unchanged, so both
        ''' must be set for the value to be sent.
        ''' </summary>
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
        
        Public Property line() As Long
            Get
                Return Me.lineField
            End Get
            Set
                Me.lineField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lineSpecified() As Boolean
            Get
                Return Me.lineFieldSpecified
            End Get
            Set
                Me.lineFieldSpecified = value
            End Set
        End Property
        
        Public Property category() As RecordRef
            Get
                Return Me.categoryField
            End Get
            Set
                Me.categoryField = value
            End Set
        End Property
        
        Public Property account() As RecordRef
            Get
                Return Me.accountField
            End Get
            Set
                Me.accountField = value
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
        
        Public Property taxCode() As RecordRef
            Get
                Return Me.taxCodeField
            End Get
            Set
                Me.taxCodeField = value
            End Set
        End Property
        
        Public Property taxRate1() As Double
            Get
                Return Me.taxRate1Field
            End Get
            Set
                Me.taxRate1Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxRate1Specified() As Boolean
            Get
                Return Me.taxRate1FieldSpecified
            End Get
            Set
                Me.taxRate1FieldSpecified = value
            End Set
        End Property
        
        Public Property taxRate2() As Double
            Get
                Return Me.taxRate2Field
            End Get
            Set
                Me.taxRate2Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxRate2Specified() As Boolean
            Get
                Return Me.taxRate2FieldSpecified
            End Get
            Set
                Me.taxRate2FieldSpecified = value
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
        
        Public Property taxDetailsReference() As String
            Get
                Return Me.taxDetailsReferenceField
            End Get
            Set
                Me.taxDetailsReferenceField = value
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
        
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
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
        
        Public Property customer() As RecordRef
            Get
                Return Me.customerField
            End Get
            Set
                Me.customerField = value
            End Set
        End Property
        
        Public Property isBillable() As Boolean
            Get
                Return Me.isBillableField
            End Get
            Set
                Me.isBillableField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isBillableSpecified() As Boolean
            Get
                Return Me.isBillableFieldSpecified
            End Get
            Set
                Me.isBillableFieldSpecified = value
            End Set
        End Property
        
        Public Property amortizationSched() As RecordRef
            Get
                Return Me.amortizationSchedField
            End Get
            Set
                Me.amortizationSchedField = value
            End Set
        End Property
        
        Public Property amortizStartDate() As Date
            Get
                Return Me.amortizStartDateField
            End Get
            Set
                Me.amortizStartDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amortizStartDateSpecified() As Boolean
            Get
                Return Me.amortizStartDateFieldSpecified
            End Get
            Set
                Me.amortizStartDateFieldSpecified = value
            End Set
        End Property
        
        Public Property amortizationEndDate() As Date
            Get
                Return Me.amortizationEndDateField
            End Get
            Set
                Me.amortizationEndDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amortizationEndDateSpecified() As Boolean
            Get
                Return Me.amortizationEndDateFieldSpecified
            End Get
            Set
                Me.amortizationEndDateFieldSpecified = value
            End Set
        End Property
        
        Public Property amortizationResidual() As String
            Get
                Return Me.amortizationResidualField
            End Get
            Set
                Me.amortizationResidualField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Custom fields on this line serialize as customField children in the core namespace
        ''' inside a customFieldList element, and they stay separate from the parent record's own
        ''' customFieldList.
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
    End Class
    
    ''' <summary>
    ''' Wraps the record's item lines. Each array entry is written as a repeated item child directly
    ''' under this element, with replaceAll as an attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class VendorReturnAuthorizationItemList
        
        Private itemField() As VendorReturnAuthorizationItem
        
        ''' <summary>
        ''' Initialized to True to match the DefaultValue on replaceAll, so an absent attribute
        ''' reads back as True.
        ''' </summary>
        Private replaceAllField As Boolean = True
        
        <System.Xml.Serialization.XmlElementAttribute("item")>  _
        Public Property item() As VendorReturnAuthorizationItem()
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Only replaceAll False is written, as an attribute on the itemList element. True is
        ''' omitted because it equals the declared default.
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
