' Holds the data shape of an item receipt transaction for exchange over a SOAP web service, with
' each class mapped by XmlSerializer to a type in the purchases transaction namespace. ItemReceipt
' is the top-level record, and its line data hangs off two list wrappers, ItemReceiptItemList and
' ItemReceiptExpenseList, which carry arrays of line objects plus a replaceAll flag. The classes
' hold no logic: every property only reads or writes a backing field, so all behavior comes from
' the serialization attributes. Value-typed members are paired with an XmlIgnore'd XxxSpecified
' Boolean that decides whether the element is written, while reference-typed members are left out
' when Nothing.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' Top-level receipt record, serialized with its base Record members followed by the members
    ''' declared here. XmlSerializer writes child elements in property declaration order, so keep
    ''' that order when adding or moving properties. Reference members such as the RecordRef links,
    ''' strings and list wrappers are omitted when Nothing, so a partly filled object sends only
    ''' what was set.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class ItemReceipt
        Inherits Record
        
        ''' <summary>
        ''' Date is a value type, so an unset value is Date.MinValue rather than Nothing, and
        ''' createdDateFieldSpecified is what tells the serializer whether this value is real.
        ''' </summary>
        Private createdDateField As Date
        
        Private createdDateFieldSpecified As Boolean
        
        Private lastModifiedDateField As Date
        
        Private lastModifiedDateFieldSpecified As Boolean
        
        Private customFormField As RecordRef
        
        ''' <summary>
        ''' A rate of 0 and an unset rate look the same here; for example exchangeRate = 1.25 with
        ''' exchangeRateSpecified left False produces no exchangeRate element at all.
        ''' </summary>
        Private exchangeRateField As Double
        
        Private exchangeRateFieldSpecified As Boolean
        
        Private entityField As RecordRef
        
        Private currencyNameField As String
        
        Private subsidiaryField As RecordRef
        
        Private createdFromField As RecordRef
        
        Private tranDateField As Date
        
        Private tranDateFieldSpecified As Boolean
        
        Private partnerField As RecordRef
        
        Private postingPeriodField As RecordRef
        
        Private tranIdField As String
        
        Private inboundShipmentField As RecordRef
        
        Private memoField As String
        
        Private itemFulfillmentField As RecordRef
        
        Private currencyField As RecordRef
        
        ''' <summary>
        ''' Enum-typed, so its default is the enum's zero value; landedCostMethodFieldSpecified must
        ''' be True for any choice, including that zero value, to be sent.
        ''' </summary>
        Private landedCostMethodField As LandedCostMethod
        
        Private landedCostMethodFieldSpecified As Boolean
        
        ''' <summary>
        ''' False and unset cannot be told apart without landedCostPerLineFieldSpecified: setting
        ''' landedCostPerLine = True alone writes nothing, and sending an explicit False also needs
        ''' the flag set.
        ''' </summary>
        Private landedCostPerLineField As Boolean
        
        Private landedCostPerLineFieldSpecified As Boolean
        
        ''' <summary>
        ''' Nothing leaves the whole itemList element out, while an ItemReceiptItemList whose item
        ''' array is Nothing still writes the wrapper element and, when False, its replaceAll
        ''' attribute.
        ''' </summary>
        Private itemListField As ItemReceiptItemList
        
        Private expenseListField As ItemReceiptExpenseList
        
        Private landedCostsListField As PurchLandedCostList
        
        Private accountingBookDetailListField As AccountingBookDetailList
        
        ''' <summary>
        ''' Held as a plain array; see customFieldList for how the serializer wraps and names its
        ''' entries.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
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
        ''' XmlIgnore keeps this flag out of the XML itself; XmlSerializer finds it by the
        ''' createdDate plus Specified naming, skips createdDate on output when it is False, and
        ''' sets it True on input when the element is present. The same pairing holds for every
        ''' other Specified property in this file.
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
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
        
        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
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
        
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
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
        
        Public Property partner() As RecordRef
            Get
                Return Me.partnerField
            End Get
            Set
                Me.partnerField = value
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
        
        Public Property tranId() As String
            Get
                Return Me.tranIdField
            End Get
            Set
                Me.tranIdField = value
            End Set
        End Property
        
        Public Property inboundShipment() As RecordRef
            Get
                Return Me.inboundShipmentField
            End Get
            Set
                Me.inboundShipmentField = value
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
        
        Public Property itemFulfillment() As RecordRef
            Get
                Return Me.itemFulfillmentField
            End Get
            Set
                Me.itemFulfillmentField = value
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
        
        Public Property itemList() As ItemReceiptItemList
            Get
                Return Me.itemListField
            End Get
            Set
                Me.itemListField = value
            End Set
        End Property
        
        Public Property expenseList() As ItemReceiptExpenseList
            Get
                Return Me.expenseListField
            End Get
            Set
                Me.expenseListField = value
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
        
        Public Property accountingBookDetailList() As AccountingBookDetailList
            Get
                Return Me.accountingBookDetailListField
            End Get
            Set
                Me.accountingBookDetailListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized as a customFieldList wrapper element whose entries are customField elements
        ''' in the core platform namespace rather than this class's namespace. IsNullable false
        ''' means Nothing entries in the array are skipped instead of written as nil elements, and a
        ''' Nothing array omits the wrapper.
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
        ''' Written as an attribute on the record's element instead of a child element, and omitted
        ''' when Nothing; internalId and externalId are the two identifiers carried this way.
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
    ''' Wrapper for the receipt's item lines: the lines travel as repeated item elements and
    ''' replaceAll as an attribute on the wrapper element.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class ItemReceiptItemList
        
        Private itemField() As ItemReceiptItem
        
        ''' <summary>
        ''' The initializer makes True the starting value both for new objects and for deserialized
        ''' ones whose XML has no replaceAll attribute.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' XmlElement on an array flattens it: each entry becomes its own item element directly
        ''' inside the wrapper, with no extra array element, and a Nothing or empty array writes no
        ''' item elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("item")>  _
        Public Property item() As ItemReceiptItem()
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DefaultValue(true) makes XmlSerializer skip the attribute whenever the value equals
        ''' True, so only replaceAll = False ever appears in the output; together with the True
        ''' initializer, a round trip keeps the value either way.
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
    ''' Same structure as ItemReceiptItemList, applied to expense lines written as repeated expense
    ''' elements.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class ItemReceiptExpenseList
        
        Private expenseField() As ItemReceiptExpense
        
        ''' <summary>
        ''' Starts True for the same reason as in ItemReceiptItemList, and its DefaultValue(true)
        ''' likewise means only False is written.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        <System.Xml.Serialization.XmlElementAttribute("expense")>  _
        Public Property expense() As ItemReceiptExpense()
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
    ''' One expense line of a receipt. Unlike the links on ItemReceipt, account is a plain string
    ''' here, and the numeric and Boolean members all use the Specified pairing, so a line object
    ''' carries only the fields whose flags were set.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class ItemReceiptExpense
        
        Private markReceivedField As Boolean
        
        Private markReceivedFieldSpecified As Boolean
        
        ''' <summary>
        ''' Long is a value type, so 0 is the unset value; orderLineFieldSpecified must be True to
        ''' send even a genuine 0.
        ''' </summary>
        Private orderLineField As Long
        
        Private orderLineFieldSpecified As Boolean
        
        ''' <summary>
        ''' line and orderLine are separate numbers with separate flags; setting one does not mark
        ''' the other as specified.
        ''' </summary>
        Private lineField As Long
        
        Private lineFieldSpecified As Boolean
        
        Private accountField As String
        
        Private memoField As String
        
        ''' <summary>
        ''' For example amount = 49.5 with amountFieldSpecified True writes an amount element
        ''' holding 49.5, while leaving the flag False drops the element even though the field still
        ''' holds 49.5.
        ''' </summary>
        Private amountField As Double
        
        Private amountFieldSpecified As Boolean
        
        Private customFieldListField() As CustomFieldRef
        
        Public Property markReceived() As Boolean
            Get
                Return Me.markReceivedField
            End Get
            Set
                Me.markReceivedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property markReceivedSpecified() As Boolean
            Get
                Return Me.markReceivedFieldSpecified
            End Get
            Set
                Me.markReceivedFieldSpecified = value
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
        
        Public Property account() As String
            Get
                Return Me.accountField
            End Get
            Set
                Me.accountField = value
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
        ''' Same mapping as ItemReceipt.customFieldList: customField entries in the core platform
        ''' namespace inside a customFieldList wrapper, with Nothing entries skipped.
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
    
End Namespace
