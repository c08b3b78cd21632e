' Defines the XML shapes of a custom purchase transaction and its line collections, so that the
' .NET XmlSerializer can turn them into web service messages and read them back. CustomPurchase
' holds header values, references to other records as RecordRef objects, and child list objects.
' InstallmentList, CustomPurchaseExpenseList, CustomPurchaseItemList and LandedCostDataList each
' wrap an array of line objects plus a replaceAll attribute. CustomPurchaseItem can carry a
' LandedCost, whose LandedCostDataList nests one level further. No property holds logic; each one
' only reads or writes its backing field, so all behaviour comes from the serialization
' attributes. Value-typed members pair with an ignored ...Specified flag that the serializer
' checks before writing the element and sets when it reads one, so callers must set both the value
' and its flag.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' The XmlType namespace qualifies this class's member elements under the customization setup
    ''' namespace, while InstallmentList, Installment, LandedCost and LandedCostDataList use the
    ''' common platform namespace. Editing either string changes the element names the other side
    ''' must match. Serializable permits runtime serialization of instances, DebuggerStepThrough
    ''' makes the debugger skip these accessor bodies, and DesignerCategory("code") opens the class
    ''' in the code view rather than a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomPurchase
        Inherits Record
        
        ''' <summary>
        ''' Date is a value type, so an unset field holds Date.MinValue rather than Nothing. That is
        ''' why createdDateFieldSpecified, not this value, decides whether a createdDate element is
        ''' written.
        ''' </summary>
        Private createdDateField As Date
        
        ''' <summary>
        ''' False on a new instance. When a received message contains createdDate, deserialization
        ''' sets this True, which lets a caller tell a returned date apart from the MinValue
        ''' default.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Follows the same value-plus-flag pairing as createdDate. Without the flag, a zero date
        ''' and a missing date would look identical.
        ''' </summary>
        Private lastModifiedDateField As Date
        
        Private lastModifiedDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' RecordRef members are reference types with no Specified companion. Nothing leaves the
        ''' element out entirely, and any non-null instance is written as a nested element holding
        ''' that reference's own members.
        ''' </summary>
        Private tranTypeField As RecordRef
        
        Private nexusField As RecordRef
        
        Private subsidiaryTaxRegNumField As RecordRef
        
        ''' <summary>
        ''' Boolean flags need their own Specified partner because False is both the type default
        ''' and a meaningful answer. With taxRegOverride = False and its flag False, nothing is
        ''' sent; with the flag True, an explicit false element is written.
        ''' </summary>
        Private taxRegOverrideField As Boolean
        
        Private taxRegOverrideFieldSpecified As Boolean
        
        ''' <summary>
        ''' Tracked separately from taxRegOverride. Each of the two Booleans is sent only when its
        ''' own Specified flag is True.
        ''' </summary>
        Private taxDetailsOverrideField As Boolean
        
        Private taxDetailsOverrideFieldSpecified As Boolean
        
        Private customFormField As RecordRef
        
        Private billAddressListField As RecordRef
        
        Private accountField As RecordRef
        
        Private entityField As RecordRef
        
        Private subsidiaryField As RecordRef
        
        Private postingPeriodField As RecordRef
        
        ''' <summary>
        ''' The transaction date follows the Date-plus-flag rule. A default-constructed record never
        ''' sends a tranDate until tranDateFieldSpecified is set.
        ''' </summary>
        Private tranDateField As Date
        
        Private tranDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' String members have no Specified flag. Nothing omits the element, while any non-null
        ''' string, even an empty one, is written.
        ''' </summary>
        Private currencyNameField As String
        
        ''' <summary>
        ''' Serialized as a nested billingAddress element containing the Address object's members;
        ''' Nothing omits it. It sits next to billAddressList, which is only a reference, and the
        ''' two are written independently.
        ''' </summary>
        Private billingAddressField As Address
        
        ''' <summary>
        ''' Double defaults to 0, which can be a legitimate value. Worked case: exchangeRate = 0
        ''' with exchangeRateFieldSpecified = True writes
        ''' &lt;exchangeRate&gt;0&lt;/exchangeRate&gt;, while the same value with the flag False
        ''' writes nothing.
        ''' </summary>
        Private exchangeRateField As Double
        
        Private exchangeRateFieldSpecified As Boolean
        
        Private entityTaxRegNumField As RecordRef
        
        Private termsField As RecordRef
        
        ''' <summary>
        ''' dueDate and discountDate each have their own flag. No code here relates the two dates,
        ''' so each is written or skipped independently.
        ''' </summary>
        Private dueDateField As Date
        
        Private dueDateFieldSpecified As Boolean
        
        Private discountDateField As Date
        
        Private discountDateFieldSpecified As Boolean
        
        Private tranIdField As String
        
        Private createdFromField As RecordRef
        
        ''' <summary>
        ''' userTotal, discountAmount and taxTotal are separate Doubles. Nothing in this class
        ''' computes one from another; each is sent exactly as assigned when its flag is True.
        ''' </summary>
        Private userTotalField As Double
        
        Private userTotalFieldSpecified As Boolean
        
        ''' <summary>
        ''' Example: setting discountAmount = 12.5 without discountAmountFieldSpecified = True
        ''' produces no discountAmount element at all, so the value is silently not transmitted.
        ''' </summary>
        Private discountAmountField As Double
        
        Private discountAmountFieldSpecified As Boolean
        
        Private taxTotalField As Double
        
        Private taxTotalFieldSpecified As Boolean
        
        ''' <summary>
        ''' paymentHold behaves like taxRegOverride. An explicit False is only sent when
        ''' paymentHoldFieldSpecified is True.
        ''' </summary>
        Private paymentHoldField As Boolean
        
        Private paymentHoldFieldSpecified As Boolean
        
        Private memoField As String
        
        Private tranStatusField As RecordRef
        
        ''' <summary>
        ''' Reading a response fills this value and sets its flag only when the element is present.
        ''' Check availableVendorCreditFieldSpecified before trusting a 0.
        ''' </summary>
        Private availableVendorCreditField As Double
        
        Private availableVendorCreditFieldSpecified As Boolean
        
        ''' <summary>
        ''' Enum field: an unset value holds the enum's zero value. Without
        ''' landedCostMethodFieldSpecified, the serializer cannot tell that from a chosen member and
        ''' writes nothing.
        ''' </summary>
        Private landedCostMethodField As LandedCostMethod
        
        Private landedCostMethodFieldSpecified As Boolean
        
        Private landedCostPerLineField As Boolean
        
        Private landedCostPerLineFieldSpecified As Boolean
        
        Private currencyField As RecordRef
        
        Private incotermField As RecordRef
        
        ''' <summary>
        ''' Backs the [class] property; the field name avoids the keyword clash that the property
        ''' solves with brackets.
        ''' </summary>
        Private classField As RecordRef
        
        Private departmentField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Plain text status, distinct from the tranStatus RecordRef. Both can be present in one
        ''' message and neither is derived from the other.
        ''' </summary>
        Private statusField As String
        
        Private transactionNumberField As String
        
        ''' <summary>
        ''' Same Boolean-plus-flag pattern. It is written beside installmentList, and nothing in
        ''' this class checks that the two are set together.
        ''' </summary>
        Private overrideInstallmentsField As Boolean
        
        Private overrideInstallmentsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Child list object; it must itself be non-null for its element to be written. Its array
        ''' and replaceAll attribute are serialized inside that element.
        ''' </summary>
        Private installmentListField As InstallmentList
        
        Private expenseListField As CustomPurchaseExpenseList
        
        Private accountingBookDetailListField As AccountingBookDetailList
        
        Private itemListField As CustomPurchaseItemList
        
        Private landedCostsListField As PurchLandedCostList
        
        ''' <summary>
        ''' A plain array rather than a wrapper class; its element layout comes from the
        ''' XmlArrayItem attribute on purchaseOrderList.
        ''' </summary>
        Private purchaseOrderListField() As RecordRef
        
        Private taxDetailsListField As TaxDetailsList
        
        ''' <summary>
        ''' Array of custom field values for the header; its element layout is set by the
        ''' XmlArrayItem attribute on customFieldList.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' internalIdField and externalIdField become XML attributes of the record's own element
        ''' (see their properties), not child elements.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                Me.createdDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag out of the message itself. The serializer pairs it with
        ''' createdDate purely by the "Specified" name suffix, so renaming either property silently
        ''' breaks the pairing.
        ''' </summary>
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
        
        ''' <summary>
        ''' Set this True before sending a lastModifiedDate; after a read, False means the element
        ''' was absent and lastModifiedDate is still Date.MinValue.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        Public Property tranType() As RecordRef
            Get
                Return Me.tranTypeField
            End Get
            Set
                Me.tranTypeField = value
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
        
        ''' <summary>
        ''' Controls whether taxRegOverride is emitted; it has no effect on the Boolean's value.
        ''' </summary>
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
        
        Public Property billAddressList() As RecordRef
            Get
                Return Me.billAddressListField
            End Get
            Set
                Me.billAddressListField = value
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
        
        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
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
        
        Public Property postingPeriod() As RecordRef
            Get
                Return Me.postingPeriodField
            End Get
            Set
                Me.postingPeriodField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning tranDate alone changes nothing in the output; tranDateSpecified = True must
        ''' also be set for the date to be written.
        ''' </summary>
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
        
        ''' <summary>
        ''' Callers reading exchangeRate should check exchangeRateSpecified first, because an absent
        ''' element leaves the Double at 0.
        ''' </summary>
        Public Property exchangeRate() As Double
            Get
                Return Me.exchangeRateField
            End Get
            Set
                Me.exchangeRateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Keeps exchangeRate out of the message until set True; deserialization sets it when the
        ''' element appears.
        ''' </summary>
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
        
        Public Property terms() As RecordRef
            Get
                Return Me.termsField
            End Get
            Set
                Me.termsField = value
            End Set
        End Property
        
        Public Property dueDate() As Date
            Get
                Return Me.dueDateField
            End Get
            Set
                Me.dueDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Pairs with dueDate by name; the same suffix rule as createdDateSpecified applies.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dueDateSpecified() As Boolean
            Get
                Return Me.dueDateFieldSpecified
            End Get
            Set
                Me.dueDateFieldSpecified = value
            End Set
        End Property
        
        Public Property discountDate() As Date
            Get
                Return Me.discountDateField
            End Get
            Set
                Me.discountDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property discountDateSpecified() As Boolean
            Get
                Return Me.discountDateFieldSpecified
            End Get
            Set
                Me.discountDateFieldSpecified = value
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
        
        ''' <summary>
        ''' Returned or sent as-is; the setter does no rounding or validation, so any Double,
        ''' including negative values, passes through.
        ''' </summary>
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
        
        Public Property discountAmount() As Double
            Get
                Return Me.discountAmountField
            End Get
            Set
                Me.discountAmountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Gates discountAmount output; leave it False to omit the discount and keep whatever the
        ''' receiver already holds.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property discountAmountSpecified() As Boolean
            Get
                Return Me.discountAmountFieldSpecified
            End Get
            Set
                Me.discountAmountFieldSpecified = value
            End Set
        End Property
        
        Public Property taxTotal() As Double
            Get
                Return Me.taxTotalField
            End Get
            Set
                Me.taxTotalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxTotalSpecified() As Boolean
            Get
                Return Me.taxTotalFieldSpecified
            End Get
            Set
                Me.taxTotalFieldSpecified = value
            End Set
        End Property
        
        Public Property paymentHold() As Boolean
            Get
                Return Me.paymentHoldField
            End Get
            Set
                Me.paymentHoldField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property paymentHoldSpecified() As Boolean
            Get
                Return Me.paymentHoldFieldSpecified
            End Get
            Set
                Me.paymentHoldFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text member: Nothing omits the element, while an empty string writes an empty memo
        ''' element.
        ''' </summary>
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        Public Property tranStatus() As RecordRef
            Get
                Return Me.tranStatusField
            End Get
            Set
                Me.tranStatusField = value
            End Set
        End Property
        
        Public Property availableVendorCredit() As Double
            Get
                Return Me.availableVendorCreditField
            End Get
            Set
                Me.availableVendorCreditField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property availableVendorCreditSpecified() As Boolean
            Get
                Return Me.availableVendorCreditFieldSpecified
            End Get
            Set
                Me.availableVendorCreditFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns the enum value even when landedCostMethodSpecified is False, in which case it is
        ''' the enum's zero value rather than received data.
        ''' </summary>
        Public Property landedCostMethod() As LandedCostMethod
            Get
                Return Me.landedCostMethodField
            End Get
            Set
                Me.landedCostMethodField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property landedCostMethodSpecified() As Boolean
            Get
                Return Me.landedCostMethodFieldSpecified
            End Get
            Set
                Me.landedCostMethodFieldSpecified = value
            End Set
        End Property
        
        Public Property landedCostPerLine() As Boolean
            Get
                Return Me.landedCostPerLineField
            End Get
            Set
                Me.landedCostPerLineField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property landedCostPerLineSpecified() As Boolean
            Get
                Return Me.landedCostPerLineFieldSpecified
            End Get
            Set
                Me.landedCostPerLineFieldSpecified = value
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
        
        Public Property incoterm() As RecordRef
            Get
                Return Me.incotermField
            End Get
            Set
                Me.incotermField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The brackets escape the Visual Basic keyword Class. The serializer still names the
        ''' element class, taken from the property name without the brackets.
        ''' </summary>
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                Me.classField = value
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
        
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' String status with no Specified flag; compare tranStatus, which is a reference object.
        ''' </summary>
        Public Property status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property transactionNumber() As String
            Get
                Return Me.transactionNumberField
            End Get
            Set
                Me.transactionNumberField = value
            End Set
        End Property
        
        Public Property overrideInstallments() As Boolean
            Get
                Return Me.overrideInstallmentsField
            End Get
            Set
                Me.overrideInstallmentsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property overrideInstallmentsSpecified() As Boolean
            Get
                Return Me.overrideInstallmentsFieldSpecified
            End Get
            Set
                Me.overrideInstallmentsFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning a new InstallmentList replaces the whole object reference; the setter does not
        ''' merge with a previous list.
        ''' </summary>
        Public Property installmentList() As InstallmentList
            Get
                Return Me.installmentListField
            End Get
            Set
                Me.installmentListField = value
            End Set
        End Property
        
        Public Property expenseList() As CustomPurchaseExpenseList
            Get
                Return Me.expenseListField
            End Get
            Set
                Me.expenseListField = value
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
        
        Public Property itemList() As CustomPurchaseItemList
            Get
                Return Me.itemListField
            End Get
            Set
                Me.itemListField = value
            End Set
        End Property
        
        Public Property landedCostsList() As PurchLandedCostList
            Get
                Return Me.landedCostsListField
            End Get
            Set
                Me.landedCostsListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArrayItem writes a purchaseOrderList wrapper whose children are each named recordRef
        ''' in the core platform namespace. For example, an array of two RecordRefs yields one
        ''' wrapper with two recordRef children, and Nothing yields no wrapper.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property purchaseOrderList() As RecordRef()
            Get
                Return Me.purchaseOrderListField
            End Get
            Set
                Me.purchaseOrderListField = value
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
        
        ''' <summary>
        ''' Same layout as purchaseOrderList: a customFieldList wrapper holding one customField
        ''' element, in the core namespace, per array entry.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an attribute on the record element rather than as a child; Nothing leaves the
        ''' attribute off.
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
        ''' Also written as an attribute, independent of internalId; either, both or neither may be
        ''' present.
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
    ''' Wraps the installment schedule: the Installment array and the replaceAll attribute together
    ''' form a single list element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class InstallmentList
        
        Private installmentField() As Installment
        
        ''' <summary>
        ''' Initialized to True to match DefaultValue(True) on the property. If the two disagreed, a
        ''' fresh list would hold a non-default value and the attribute would be written
        ''' unexpectedly.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' XmlElement on an array writes each Installment as a sibling installment element directly
        ''' inside the list, with no extra wrapper, unlike the XmlArrayItem members of
        ''' CustomPurchase.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("installment")>  _
        Public Property installment() As Installment()
            Get
                Return Me.installmentField
            End Get
            Set
                Me.installmentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Because of DefaultValue(True), the serializer omits replaceAll while it is True and
        ''' writes replaceAll="false" only after it is set False, so a fresh list sends no attribute
        ''' at all.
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
    ''' One installment line with four value-typed members, each with its own Specified flag, plus a
    ''' text status.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class Installment
        
        ''' <summary>
        ''' amount and amountDue are independent Doubles; no code here derives one from the other.
        ''' </summary>
        Private amountField As Double
        
        Private amountFieldSpecified As Boolean
        
        Private dueDateField As Date
        
        Private dueDateFieldSpecified As Boolean
        
        Private amountDueField As Double
        
        Private amountDueFieldSpecified As Boolean
        
        ''' <summary>
        ''' Long sequence number. A seqNum of 0 can only be told apart from "not sent" by
        ''' seqNumFieldSpecified.
        ''' </summary>
        Private seqNumField As Long
        
        Private seqNumFieldSpecified As Boolean
        
        ''' <summary>
        ''' Text status with no flag; Nothing omits it.
        ''' </summary>
        Private statusField As String
        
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
        
        ''' <summary>
        ''' Installment due date; written only when dueDateSpecified is True, like the header's
        ''' dueDate.
        ''' </summary>
        Public Property dueDate() As Date
            Get
                Return Me.dueDateField
            End Get
            Set
                Me.dueDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dueDateSpecified() As Boolean
            Get
                Return Me.dueDateFieldSpecified
            End Get
            Set
                Me.dueDateFieldSpecified = value
            End Set
        End Property
        
        Public Property amountDue() As Double
            Get
                Return Me.amountDueField
            End Get
            Set
                Me.amountDueField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amountDueSpecified() As Boolean
            Get
                Return Me.amountDueFieldSpecified
            End Get
            Set
                Me.amountDueFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns 0 when unset; check seqNumSpecified before using it to order installments.
        ''' </summary>
        Public Property seqNum() As Long
            Get
                Return Me.seqNumField
            End Get
            Set
                Me.seqNumField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property seqNumSpecified() As Boolean
            Get
                Return Me.seqNumFieldSpecified
            End Get
            Set
                Me.seqNumFieldSpecified = value
            End Set
        End Property
        
        Public Property status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' List wrapper for expense lines in the customization namespace, structured the same way as
    ''' InstallmentList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomPurchaseExpenseList
        
        Private expenseField() As CustomPurchaseExpense
        
        ''' <summary>
        ''' Starts True to agree with the property's DefaultValue(True), so a new list omits the
        ''' attribute.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Each CustomPurchaseExpense becomes a sibling expense element; an empty array writes no
        ''' expense children.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("expense")>  _
        Public Property expense() As CustomPurchaseExpense()
            Get
                Return Me.expenseField
            End Get
            Set
                Me.expenseField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Only a False value reaches the message; True is treated as the default and left out.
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
    ''' List wrapper for item lines; same layout and replaceAll default as the expense list.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomPurchaseItemList
        
        Private itemField() As CustomPurchaseItem
        
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Each line is written as a sibling item element. CustomPurchaseItem also has its own item
        ''' member, a RecordRef, so the name item appears at two nesting levels.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("item")>  _
        Public Property item() As CustomPurchaseItem()
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        ''' <summary>
        ''' As in the other True-default lists, only replaceAll="false" is ever written.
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
    ''' One item line of the purchase. It mixes references, text, value-typed amounts with Specified
    ''' flags, nested inventory and landed-cost objects, and custom field arrays.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomPurchaseItem
        
        ''' <summary>
        ''' Reference to the line's item record; Nothing omits the element.
        ''' </summary>
        Private itemField As RecordRef
        
        Private vendorNameField As String
        
        ''' <summary>
        ''' Line number as a Long. Without lineFieldSpecified it is not sent, so a new line carries
        ''' no number.
        ''' </summary>
        Private lineField As Long
        
        Private lineFieldSpecified As Boolean
        
        ''' <summary>
        ''' Quantity is written only with quantityFieldSpecified True; 0 can be sent explicitly that
        ''' way.
        ''' </summary>
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        Private unitsField As RecordRef
        
        ''' <summary>
        ''' Nested object serialized as an inventoryDetail element; Nothing omits it.
        ''' </summary>
        Private inventoryDetailField As InventoryDetail
        
        Private descriptionField As String
        
        ''' <summary>
        ''' serialNumbers and binNumbers are plain strings passed through without parsing or
        ''' splitting.
        ''' </summary>
        Private serialNumbersField As String
        
        Private binNumbersField As String
        
        ''' <summary>
        ''' grossAmt, amount and taxAmount are each sent independently, and nothing here checks that
        ''' they add up.
        ''' </summary>
        Private grossAmtField As Double
        
        Private grossAmtFieldSpecified As Boolean
        
        ''' <summary>
        ''' Held as text rather than Double, so it has no Specified flag; any string, numeric or
        ''' not, is written unchanged when non-null.
        ''' </summary>
        Private rateField As String
        
        Private amountField As Double
        
        Private amountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Custom field values for the line's options, written under an options wrapper (see the
        ''' property).
        ''' </summary>
        Private optionsField() As CustomFieldRef
        
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        Private landedCostCategoryField As RecordRef
        
        Private customerField As RecordRef
        
        ''' <summary>
        ''' Boolean with its own flag, so an explicit false is only sent when
        ''' isBillableFieldSpecified is True.
        ''' </summary>
        Private isBillableField As Boolean
        
        Private isBillableFieldSpecified As Boolean
        
        ''' <summary>
        ''' Enum whose unset value is its zero member; billVarianceStatusFieldSpecified decides
        ''' whether it is written.
        ''' </summary>
        Private billVarianceStatusField As TransactionBillVarianceStatus
        
        Private billVarianceStatusFieldSpecified As Boolean
        
        Private amortizationSchedField As RecordRef
        
        ''' <summary>
        ''' The start and end dates have separate flags, and no code here compares them; each is
        ''' emitted on its own.
        ''' </summary>
        Private amortizStartDateField As Date
        
        Private amortizStartDateFieldSpecified As Boolean
        
        Private amortizationEndDateField As Date
        
        Private amortizationEndDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Residual held as text, so it needs no flag and is passed through unparsed.
        ''' </summary>
        Private amortizationResidualField As String
        
        Private taxAmountField As Double
        
        Private taxAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Plain string reference; nothing in this class resolves it against taxDetailsList on the
        ''' header.
        ''' </summary>
        Private taxDetailsReferenceField As String
        
        ''' <summary>
        ''' Nested LandedCost object, which itself derives from Record; Nothing omits it.
        ''' </summary>
        Private landedCostField As LandedCost
        
        Private customFieldListField() As CustomFieldRef
        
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
        
        ''' <summary>
        ''' Returns 0 when unset; use lineSpecified to tell a real line number from the default.
        ''' </summary>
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
        
        ''' <summary>
        ''' Quantity accessor; the setter accepts fractional and negative values without checks.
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
        
        Public Property serialNumbers() As String
            Get
                Return Me.serialNumbersField
            End Get
            Set
                Me.serialNumbersField = value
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
        ''' Text accessor; no conversion to a number happens here.
        ''' </summary>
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
        
        ''' <summary>
        ''' Writes an options wrapper containing one customField element, in the core namespace, per
        ''' entry, using the same item name as customFieldList.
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
        ''' The bracketed keyword is serialized as a class element, the same as on the header.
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
        
        Public Property landedCostCategory() As RecordRef
            Get
                Return Me.landedCostCategoryField
            End Get
            Set
                Me.landedCostCategoryField = value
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
        
        ''' <summary>
        ''' Returns the stored enum value even when billVarianceStatusSpecified is False.
        ''' </summary>
        Public Property billVarianceStatus() As TransactionBillVarianceStatus
            Get
                Return Me.billVarianceStatusField
            End Get
            Set
                Me.billVarianceStatusField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property billVarianceStatusSpecified() As Boolean
            Get
                Return Me.billVarianceStatusFieldSpecified
            End Get
            Set
                Me.billVarianceStatusFieldSpecified = value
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
        
        Public Property taxDetailsReference() As String
            Get
                Return Me.taxDetailsReferenceField
            End Get
            Set
                Me.taxDetailsReferenceField = value
            End Set
        End Property
        
        Public Property landedCost() As LandedCost
            Get
                Return Me.landedCostField
            End Get
            Set
                Me.landedCostField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Line-level custom fields, with the same wrapper and customField item layout as the
        ''' header's customFieldList.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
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
    ''' Landed cost attached to an item line. Because it derives from Record, it can be used
    ''' wherever a Record is expected, and its only own member is the data list.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class LandedCost
        Inherits Record
        
        ''' <summary>
        ''' Nothing omits the landedCostDataList element entirely.
        ''' </summary>
        Private landedCostDataListField As LandedCostDataList
        
        Public Property landedCostDataList() As LandedCostDataList
            Get
                Return Me.landedCostDataListField
            End Get
            Set
                Me.landedCostDataListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wrapper for landed cost data entries, laid out like the other list classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class LandedCostDataList
        
        Private landedCostDataField() As LandedCostData
        
        ''' <summary>
        ''' Starts False, unlike the other lists' True, and matches this property's
        ''' DefaultValue(False).
        ''' </summary>
        Private replaceAllField As Boolean = false
        
        ''' <summary>
        ''' Each LandedCostData becomes a sibling landedCostData element directly inside the list
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("landedCostData")>  _
        Public Property landedCostData() As LandedCostData()
            Get
                Return Me.landedCostDataField
            End Get
            Set
                Me.landedCostDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Because the default is False, replaceAll is omitted while False and written as
        ''' replaceAll="true" only after it is set True, the reverse of the other lists.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(false)>  _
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
