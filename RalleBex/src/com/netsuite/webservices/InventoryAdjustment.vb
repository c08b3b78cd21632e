' Holds an inventory adjustment record and its lines for XmlSerializer through three classes.
' InventoryAdjustment derives from Record and carries the header values. Its inventoryList
' property holds an InventoryAdjustmentInventoryList, which keeps an array of
' InventoryAdjustmentInventory lines, written as repeated inventory elements, plus a replaceAll
' attribute. To build a request, create the line objects, put them in an array, assign the array
' to a list object, assign that list to the record, then serialize. No accessor creates nested
' objects, validates a value or derives one member from another, and value-typed members need
' their Specified flags set to be written.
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
    ''' Members of this class and of the two classes below are written in the order their properties
    ''' are declared, after any inherited members, so moving a property changes the element order in
    ''' the XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class InventoryAdjustment
        Inherits Record
        
        Private postingPeriodField As RecordRef
        
        ''' <summary>
        ''' tranDate, createdDate and lastModifiedDate each have their own flag, and a flag controls
        ''' only its own date. A header with only tranDateSpecified True sends a single date
        ''' element.
        ''' </summary>
        Private tranDateField As Date
        
        Private tranDateFieldSpecified As Boolean
        
        Private createdDateField As Date
        
        Private createdDateFieldSpecified As Boolean
        
        Private tranIdField As String
        
        Private lastModifiedDateField As Date
        
        Private lastModifiedDateFieldSpecified As Boolean
        
        Private subsidiaryField As RecordRef
        
        Private accountField As RecordRef
        
        Private customFormField As RecordRef
        
        ''' <summary>
        ''' estimatedTotalValue is stored, not summed from the lines, so adding lines with unit
        ''' costs leaves it at whatever was assigned, 0 by default.
        ''' </summary>
        Private estimatedTotalValueField As Double
        
        Private estimatedTotalValueFieldSpecified As Boolean
        
        Private customerField As RecordRef
        
        Private departmentField As RecordRef
        
        ''' <summary>
        ''' Backing field for the [class] property. The brackets only escape the VB keyword, and the
        ''' element is still named class.
        ''' </summary>
        Private classField As RecordRef
        
        ''' <summary>
        ''' adjLocation and location are separate members with no link in code, so assigning one
        ''' leaves the other unchanged.
        ''' </summary>
        Private adjLocationField As RecordRef
        
        Private locationField As RecordRef
        
        Private memoField As String
        
        ''' <summary>
        ''' Holds the line list object. Left Nothing, no inventoryList element is written, and only
        ''' the header is serialized.
        ''' </summary>
        Private inventoryListField As InventoryAdjustmentInventoryList
        
        Private accountingBookDetailListField As AccountingBookDetailList
        
        ''' <summary>
        ''' Same customFieldList layout as the build record: a wrapper element with customField
        ''' children. Nothing omits the wrapper, and an empty array writes it empty.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property postingPeriod() As RecordRef
            Get
                Return Me.postingPeriodField
            End Get
            Set
                Me.postingPeriodField = value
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
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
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
                Me.createdDateFieldSpecified = value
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
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property account() As RecordRef
            Get
                Return Me.accountField
            End Get
            Set
                Me.accountField = value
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
        Public Property estimatedTotalValue() As Double
            Get
                Return Me.estimatedTotalValueField
            End Get
            Set
                Me.estimatedTotalValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property estimatedTotalValueSpecified() As Boolean
            Get
                Return Me.estimatedTotalValueFieldSpecified
            End Get
            Set
                Me.estimatedTotalValueFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property customer() As RecordRef
            Get
                Return Me.customerField
            End Get
            Set
                Me.customerField = value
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
                Me.classField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property adjLocation() As RecordRef
            Get
                Return Me.adjLocationField
            End Get
            Set
                Me.adjLocationField = value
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
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property inventoryList() As InventoryAdjustmentInventoryList
            Get
                ' Returns Nothing on a new instance because no accessor creates the list. Callers
                ' must assign a new InventoryAdjustmentInventoryList before adding lines, or an
                ' access such as inventoryList.inventory throws NullReferenceException.
                Return Me.inventoryListField
            End Get
            Set
                ' Stores the caller's list object itself, so edits made to that object after
                ' assignment still appear when this record is serialized.
                Me.inventoryListField = value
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
                Return Me.customFieldListField
            End Get
            Set
                ' Stores the array reference as given. Assigning an empty array rather than
                ' Nothing changes the output from no wrapper to an empty wrapper.
                Me.customFieldListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class InventoryAdjustmentInventoryList
        
        ''' <summary>
        ''' The XmlElement("inventory") marker on the property flattens this array: each line
        ''' becomes an inventory element directly inside the list's element, with no extra wrapper.
        ''' An empty array and Nothing both yield no inventory elements, so the two cannot be told
        ''' apart in the output.
        ''' </summary>
        Private inventoryField() As InventoryAdjustmentInventory
        
        ''' <summary>
        ''' Initialized True to match DefaultValue(True) on replaceAll. XmlSerializer writes the
        ''' attribute only when the value differs from that default, so True produces no attribute
        ''' and False produces replaceAll="false". Reading XML without the attribute leaves this
        ''' initial True in place.
        ''' </summary>
        Private replaceAllField As Boolean = True
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("inventory")>  _
        Public Property inventory() As InventoryAdjustmentInventory()
            Get
                ' Returns the stored array, not a copy, so replacing an element of the returned
                ' array changes the line that will be serialized.
                Return Me.inventoryField
            End Get
            Set
                ' Arrays here have a fixed length and the class offers no add method. To append a
                ' line, copy the lines into an array one longer, put the new line in the last slot
                ' and assign the new array back; three lines become four only after that
                ' assignment.
                Me.inventoryField = value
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
                ' True and False are told apart only by comparison with the default, so setting
                ' False adds the attribute to the output and setting True again removes it.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class InventoryAdjustmentInventory
        
        ''' <summary>
        ''' Holds one adjustment line. Like AssemblyComponent, it has no base class and no id
        ''' attributes, and it appears in the document as a child of the list above.
        ''' </summary>
        Private itemField As RecordRef
        
        ''' <summary>
        ''' line = 0 with lineSpecified True sends 0, while lineSpecified False sends no line
        ''' element whatever the value.
        ''' </summary>
        Private lineField As Long
        
        Private lineFieldSpecified As Boolean
        
        Private inventoryDetailField As InventoryDetail
        
        Private descriptionField As String
        
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        Private unitsField As RecordRef
        
        ''' <summary>
        ''' quantityOnHand, adjustQtyBy and newQuantity are independent fields with separate flags,
        ''' and the class keeps no relation between them. With all three flags True and values 10, 5
        ''' and 12, all three are written exactly as given, even though 10 plus 5 is not 12.
        ''' </summary>
        Private quantityOnHandField As Double
        
        Private quantityOnHandFieldSpecified As Boolean
        
        Private currentValueField As Double
        
        Private currentValueFieldSpecified As Boolean
        
        Private adjustQtyByField As Double
        
        Private adjustQtyByFieldSpecified As Boolean
        
        Private binNumbersField As String
        
        Private serialNumbersField As String
        
        Private newQuantityField As Double
        
        Private newQuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' unitCost is not computed from foreignCurrencyUnitCost and exchangeRate. With
        ''' foreignCurrencyUnitCost 10 and exchangeRate 1.5, unitCost stays at whatever was
        ''' assigned, 0 by default, and is written only if unitCostSpecified is True.
        ''' </summary>
        Private unitCostField As Double
        
        Private unitCostFieldSpecified As Boolean
        
        Private foreignCurrencyUnitCostField As Double
        
        Private foreignCurrencyUnitCostFieldSpecified As Boolean
        
        Private memoField As String
        
        ''' <summary>
        ''' currency is plain text, not a reference or enum, so it has no Specified flag. Nothing
        ''' omits the element, and any other text is sent as given.
        ''' </summary>
        Private currencyField As String
        
        ''' <summary>
        ''' This expirationDate belongs to the line alone and needs expirationDateSpecified set to
        ''' be written.
        ''' </summary>
        Private expirationDateField As Date
        
        Private expirationDateFieldSpecified As Boolean
        
        Private exchangeRateField As Double
        
        Private exchangeRateFieldSpecified As Boolean
        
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
        Public Property line() As Long
            Get
                ' Reading line never changes lineSpecified, so a caller copying lines between
                ' objects must copy both values to keep the same output.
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
        Public Property inventoryDetail() As InventoryDetail
            Get
                Return Me.inventoryDetailField
            End Get
            Set
                Me.inventoryDetailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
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
        Public Property units() As RecordRef
            Get
                Return Me.unitsField
            End Get
            Set
                Me.unitsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quantityOnHand() As Double
            Get
                Return Me.quantityOnHandField
            End Get
            Set
                ' Stored as given and never refreshed by the class, so a value received earlier is
                ' sent back unchanged while its flag stays True.
                Me.quantityOnHandField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantityOnHandSpecified() As Boolean
            Get
                Return Me.quantityOnHandFieldSpecified
            End Get
            Set
                Me.quantityOnHandFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property currentValue() As Double
            Get
                Return Me.currentValueField
            End Get
            Set
                Me.currentValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property currentValueSpecified() As Boolean
            Get
                Return Me.currentValueFieldSpecified
            End Get
            Set
                Me.currentValueFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property adjustQtyBy() As Double
            Get
                Return Me.adjustQtyByField
            End Get
            Set
                ' Negative values are accepted unchanged: adjustQtyBy = -3 is stored and, with
                ' adjustQtyBySpecified True, serialized as -3.
                Me.adjustQtyByField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property adjustQtyBySpecified() As Boolean
            Get
                Return Me.adjustQtyByFieldSpecified
            End Get
            Set
                Me.adjustQtyByFieldSpecified = value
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
        Public Property serialNumbers() As String
            Get
                Return Me.serialNumbersField
            End Get
            Set
                Me.serialNumbersField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property newQuantity() As Double
            Get
                Return Me.newQuantityField
            End Get
            Set
                Me.newQuantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property newQuantitySpecified() As Boolean
            Get
                Return Me.newQuantityFieldSpecified
            End Get
            Set
                Me.newQuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property unitCost() As Double
            Get
                Return Me.unitCostField
            End Get
            Set
                Me.unitCostField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property unitCostSpecified() As Boolean
            Get
                Return Me.unitCostFieldSpecified
            End Get
            Set
                Me.unitCostFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property foreignCurrencyUnitCost() As Double
            Get
                Return Me.foreignCurrencyUnitCostField
            End Get
            Set
                Me.foreignCurrencyUnitCostField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property foreignCurrencyUnitCostSpecified() As Boolean
            Get
                Return Me.foreignCurrencyUnitCostFieldSpecified
            End Get
            Set
                Me.foreignCurrencyUnitCostFieldSpecified = value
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
        Public Property currency() As String
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property expirationDate() As Date
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expirationDateSpecified() As Boolean
            Get
                Return Me.expirationDateFieldSpecified
            End Get
            Set
                Me.expirationDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property exchangeRate() As Double
            Get
                Return Me.exchangeRateField
            End Get
            Set
                ' A rate of 0 is stored and, when flagged, sent as 0. The class performs no
                ' division or conversion with it, so no exception can arise here.
                Me.exchangeRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property exchangeRateSpecified() As Boolean
            Get
                Return Me.exchangeRateFieldSpecified
            End Get
            Set
                ' Like the other flags, this one is not touched by any value setter, so each flag
                ' must be set explicitly by the caller.
                Me.exchangeRateFieldSpecified = value
            End Set
        End Property
    End Class
End Namespace
