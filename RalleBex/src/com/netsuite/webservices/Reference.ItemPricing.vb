' Holds the vendor, pricing, bill-of-materials, accounting-book and location lists that an item
' record carries, as plain classes that XmlSerializer maps to and from elements in the accounting
' lists namespace. Each list class wraps an array of entry objects plus a replaceAll attribute,
' and each entry exposes its values as properties backed by private fields. There is no logic
' beyond storing and returning values, so the serializer does all the work. It reads the
' attributes and the paired Boolean "Specified" flags to decide which elements and attributes
' appear in the XML. Option Strict Off permits implicit narrowing conversions in this file.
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
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ItemVendorList
        
        ''' <summary>
        ''' Backing array for the vendor entries; because the property carries XmlElementAttribute,
        ''' each entry becomes a sibling itemVendor element directly under the list element with no
        ''' wrapper, so Nothing and an empty array both produce no entries in the XML.
        ''' </summary>
        Private itemVendorField() As ItemVendor
        
        ''' <summary>
        ''' Initialised to True to match DefaultValueAttribute(True) on the property: the serializer
        ''' omits the replaceAll attribute while the value equals that default, and a document
        ''' without the attribute leaves this initial True in place, so changing only one of the two
        ''' would make a list that omitted the attribute read back with a different value.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("itemVendor")>  _
        Public Property itemVendor() As ItemVendor()
            Get
                Return Me.itemVendorField
            End Get
            Set
                ' Stores the caller's array reference as given, so later changes to that array's
                ' elements show up here and in whatever is serialized next.
                Me.itemVendorField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Setting True writes nothing, because True equals the declared default; only
                ' False adds replaceAll="false" to the element.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ItemVendor
        
        ''' <summary>
        ''' Each reference field below is omitted from the XML while it is Nothing; no Specified
        ''' flag is needed because Nothing already signals absence.
        ''' </summary>
        Private vendorField As RecordRef
        
        Private vendorCodeField As String
        
        Private vendorCurrencyNameField As String
        
        Private vendorCurrencyField As RecordRef
        
        ''' <summary>
        ''' A Double cannot be Nothing, so 0 alone cannot distinguish "not sent" from "zero"; the
        ''' paired flag on the next field settles that.
        ''' </summary>
        Private purchasePriceField As Double
        
        ''' <summary>
        ''' Serializer contract: purchasePrice is written only while this flag is True, and on
        ''' reading it is set True when the element is present. Example: purchasePrice = 12.5 with
        ''' the flag False sends no purchasePrice element, while 0 with the flag True sends a
        ''' purchasePrice element holding 0.
        ''' </summary>
        Private purchasePriceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Without its flag, False here would be indistinguishable from "not supplied", so a False
        ''' value has to travel with preferredVendorSpecified set True.
        ''' </summary>
        Private preferredVendorField As Boolean
        
        Private preferredVendorFieldSpecified As Boolean
        
        Private scheduleField As RecordRef
        
        Private subsidiaryField As RecordRef
        
        '''<remarks/>
        Public Property vendor() As RecordRef
            Get
                Return Me.vendorField
            End Get
            Set
                Me.vendorField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vendorCode() As String
            Get
                Return Me.vendorCodeField
            End Get
            Set
                Me.vendorCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vendorCurrencyName() As String
            Get
                Return Me.vendorCurrencyNameField
            End Get
            Set
                Me.vendorCurrencyNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vendorCurrency() As RecordRef
            Get
                Return Me.vendorCurrencyField
            End Get
            Set
                Me.vendorCurrencyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property purchasePrice() As Double
            Get
                Return Me.purchasePriceField
            End Get
            Set
                Me.purchasePriceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property purchasePriceSpecified() As Boolean
            Get
                ' XmlIgnoreAttribute keeps the flag itself out of the XML; the serializer still
                ' finds it by the property name purchasePrice plus "Specified", so renaming either
                ' property breaks the pairing.
                Return Me.purchasePriceFieldSpecified
            End Get
            Set
                Me.purchasePriceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property preferredVendor() As Boolean
            Get
                Return Me.preferredVendorField
            End Get
            Set
                Me.preferredVendorField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property preferredVendorSpecified() As Boolean
            Get
                Return Me.preferredVendorFieldSpecified
            End Get
            Set
                ' Setting the value property alone does not set this flag; callers must set both,
                ' or the preferredVendor element is dropped on send.
                Me.preferredVendorFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property schedule() As RecordRef
            Get
                Return Me.scheduleField
            End Get
            Set
                Me.scheduleField = value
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
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PricingMatrix
        
        ''' <summary>
        ''' Backing array for the pricing entries, serialized as repeated pricing elements with no
        ''' wrapper; Nothing emits none.
        ''' </summary>
        Private pricingField() As Pricing
        
        ''' <summary>
        ''' Unlike the other list classes here, this defaults to False, matching
        ''' DefaultValueAttribute(False): replaceAll="true" is written only when set True, and an
        ''' incoming matrix without the attribute reads as False.
        ''' </summary>
        Private replaceAllField As Boolean = false
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("pricing")>  _
        Public Property pricing() As Pricing()
            Get
                Return Me.pricingField
            End Get
            Set
                Me.pricingField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class Pricing
        
        ''' <summary>
        ''' Currency and price level are references written as child elements only when not Nothing.
        ''' </summary>
        Private currencyField As RecordRef
        
        Private priceLevelField As RecordRef
        
        ''' <summary>
        ''' Paired with discountFieldSpecified below; a discount of 0 reaches the XML only when that
        ''' flag is True.
        ''' </summary>
        Private discountField As Double
        
        Private discountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Because the property uses XmlArrayItemAttribute instead of XmlElementAttribute, the
        ''' entries sit inside one priceList wrapper element as price children. A Nothing array
        ''' omits the wrapper, an empty array writes an empty priceList element, and
        ''' IsNullable:=false makes the serializer skip Nothing entries instead of writing nil price
        ''' elements.
        ''' </summary>
        Private priceListField() As Price
        
        '''<remarks/>
        Public Property currency() As RecordRef
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property priceLevel() As RecordRef
            Get
                Return Me.priceLevelField
            End Get
            Set
                Me.priceLevelField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property discount() As Double
            Get
                Return Me.discountField
            End Get
            Set
                Me.discountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property discountSpecified() As Boolean
            Get
                Return Me.discountFieldSpecified
            End Get
            Set
                ' Must be True for the discount element to be written, even when discount holds a
                ' nonzero value.
                Me.discountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("price", IsNullable:=false)>  _
        Public Property priceList() As Price()
            Get
                Return Me.priceListField
            End Get
            Set
                Me.priceListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class Price
        
        ''' <summary>
        ''' Both numbers in a price entry are optional value types, each guarded by its own
        ''' Specified flag, so an entry can carry a value, a quantity, both or neither.
        ''' </summary>
        Private valueField As Double
        
        ''' <summary>
        ''' The serializer pairs this with the property named value; example: value = 9.99 with the
        ''' flag False sends a price element containing no value child.
        ''' </summary>
        Private valueFieldSpecified As Boolean
        
        ''' <summary>
        ''' Like value, quantity is written only while quantityFieldSpecified is True; a quantity of
        ''' 0 is therefore sent only when that flag is set.
        ''' </summary>
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                ' Inside this setter the bare name value is the setter's implicit parameter, which
                ' shadows the property of the same name, so this assigns the incoming argument to
                ' the field.
                Me.valueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property valueSpecified() As Boolean
            Get
                Return Me.valueFieldSpecified
            End Get
            Set
                Me.valueFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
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
                ' Reading XML that contains a quantity element sets this True; when the element is
                ' absent it stays False and quantity stays 0.
                Me.quantityFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class LotNumberedAssemblyItemBillOfMaterialsList
        
        ''' <summary>
        ''' Backing array for bill-of-materials entries, written as repeated
        ''' lotNumberedAssemblyItemBillOfMaterials elements with no wrapper.
        ''' </summary>
        Private lotNumberedAssemblyItemBillOfMaterialsField() As LotNumberedAssemblyItemBillOfMaterials
        
        ''' <summary>
        ''' Defaults to True with a matching DefaultValueAttribute, so the attribute is written only
        ''' when set False.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("lotNumberedAssemblyItemBillOfMaterials")>  _
        Public Property lotNumberedAssemblyItemBillOfMaterials() As LotNumberedAssemblyItemBillOfMaterials()
            Get
                Return Me.lotNumberedAssemblyItemBillOfMaterialsField
            End Get
            Set
                Me.lotNumberedAssemblyItemBillOfMaterialsField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class LotNumberedAssemblyItemBillOfMaterials
        
        Private billOfMaterialsField As RecordRef
        
        ''' <summary>
        ''' Plain string members are omitted while Nothing and written as element text otherwise; no
        ''' flag is involved.
        ''' </summary>
        Private currentRevisionField As String
        
        ''' <summary>
        ''' Paired with masterDefaultFieldSpecified; False is sent only when that flag is True.
        ''' </summary>
        Private masterDefaultField As Boolean
        
        Private masterDefaultFieldSpecified As Boolean
        
        ''' <summary>
        ''' Serialized as a defaultForLocationList wrapper whose children are recordRef elements in
        ''' the core platform namespace rather than this type's namespace, as the attribute on the
        ''' property declares; Nothing entries are skipped because IsNullable is false.
        ''' </summary>
        Private defaultForLocationListField() As RecordRef
        
        ''' <summary>
        ''' Held as a String, so whatever text is stored is written as the element content
        ''' unchanged, and the element is omitted while it is Nothing.
        ''' </summary>
        Private inactiveField As String
        
        Private memoField As String
        
        '''<remarks/>
        Public Property billOfMaterials() As RecordRef
            Get
                Return Me.billOfMaterialsField
            End Get
            Set
                Me.billOfMaterialsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property currentRevision() As String
            Get
                Return Me.currentRevisionField
            End Get
            Set
                Me.currentRevisionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property masterDefault() As Boolean
            Get
                Return Me.masterDefaultField
            End Get
            Set
                Me.masterDefaultField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property masterDefaultSpecified() As Boolean
            Get
                Return Me.masterDefaultFieldSpecified
            End Get
            Set
                ' Set by the serializer when a masterDefault element is read; callers sending a
                ' value must set it themselves.
                Me.masterDefaultFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property defaultForLocationList() As RecordRef()
            Get
                Return Me.defaultForLocationListField
            End Get
            Set
                Me.defaultForLocationListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property inactive() As String
            Get
                Return Me.inactiveField
            End Get
            Set
                Me.inactiveField = value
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
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ItemAccountingBookDetailList
        
        ''' <summary>
        ''' Backing array for accounting-book detail entries, written as repeated
        ''' itemAccountingBookDetail elements with no wrapper.
        ''' </summary>
        Private itemAccountingBookDetailField() As ItemAccountingBookDetail
        
        ''' <summary>
        ''' Defaults to True with a matching DefaultValueAttribute, so only False puts replaceAll on
        ''' the element.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("itemAccountingBookDetail")>  _
        Public Property itemAccountingBookDetail() As ItemAccountingBookDetail()
            Get
                Return Me.itemAccountingBookDetailField
            End Get
            Set
                Me.itemAccountingBookDetailField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ItemAccountingBookDetail
        
        ''' <summary>
        ''' The reference fields of a detail entry are independent; each one left as Nothing is
        ''' simply missing from the element.
        ''' </summary>
        Private accountingBookField As RecordRef
        
        Private createRevenuePlansOnField As RecordRef
        
        Private revenueRecognitionRuleField As RecordRef
        
        Private revRecForecastRuleField As RecordRef
        
        Private revRecScheduleField As RecordRef
        
        ''' <summary>
        ''' First of two Boolean and Specified pairs in this entry; each Boolean is written only
        ''' while its own flag is True, so setting one flag does not send the other value.
        ''' </summary>
        Private sameAsPrimaryRevRecField As Boolean
        
        Private sameAsPrimaryRevRecFieldSpecified As Boolean
        
        Private amortizationTemplateField As RecordRef
        
        ''' <summary>
        ''' Example: sameAsPrimaryAmortization = True with its flag False and sameAsPrimaryRevRec =
        ''' False with its flag True writes only a sameAsPrimaryRevRec element holding false.
        ''' </summary>
        Private sameAsPrimaryAmortizationField As Boolean
        
        Private sameAsPrimaryAmortizationFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property accountingBook() As RecordRef
            Get
                Return Me.accountingBookField
            End Get
            Set
                Me.accountingBookField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property createRevenuePlansOn() As RecordRef
            Get
                Return Me.createRevenuePlansOnField
            End Get
            Set
                Me.createRevenuePlansOnField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property revenueRecognitionRule() As RecordRef
            Get
                Return Me.revenueRecognitionRuleField
            End Get
            Set
                Me.revenueRecognitionRuleField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property revRecForecastRule() As RecordRef
            Get
                Return Me.revRecForecastRuleField
            End Get
            Set
                Me.revRecForecastRuleField = value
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
        Public Property sameAsPrimaryRevRec() As Boolean
            Get
                Return Me.sameAsPrimaryRevRecField
            End Get
            Set
                Me.sameAsPrimaryRevRecField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property sameAsPrimaryRevRecSpecified() As Boolean
            Get
                Return Me.sameAsPrimaryRevRecFieldSpecified
            End Get
            Set
                Me.sameAsPrimaryRevRecFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property amortizationTemplate() As RecordRef
            Get
                Return Me.amortizationTemplateField
            End Get
            Set
                Me.amortizationTemplateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sameAsPrimaryAmortization() As Boolean
            Get
                Return Me.sameAsPrimaryAmortizationField
            End Get
            Set
                Me.sameAsPrimaryAmortizationField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property sameAsPrimaryAmortizationSpecified() As Boolean
            Get
                Return Me.sameAsPrimaryAmortizationFieldSpecified
            End Get
            Set
                ' XmlIgnoreAttribute keeps this flag out of the XML; the serializer matches it to
                ' sameAsPrimaryAmortization by name.
                Me.sameAsPrimaryAmortizationFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class LotNumberedInventoryItemLocationsList
        
        ''' <summary>
        ''' The entries are written as repeated elements named locations, taken from the
        ''' XmlElementAttribute on the property rather than from the entry type's name.
        ''' </summary>
        Private locationsField() As LotNumberedInventoryItemLocations
        
        ''' <summary>
        ''' Defaults to True with a matching DefaultValueAttribute, so the attribute appears only
        ''' when set False and a list read without it stays True.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("locations")>  _
        Public Property locations() As LotNumberedInventoryItemLocations()
            Get
                Return Me.locationsField
            End Get
            Set
                Me.locationsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Assigning True leaves the XML without a replaceAll attribute, since True equals
                ' the declared default.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
End Namespace
