' Holds one line of an item fulfillment as a plain data object that XmlSerializer turns into SOAP
' XML and back, in the transactions schema namespace named on the class. Each value sits in a
' private field behind a property that only reads or writes it, with no checks or side effects.
' Value-type members come paired with a Boolean Specified flag that the serializer reads to decide
' whether the element is written at all. Reference-typed members are simply left out of the XML
' when Nothing. The object is filled either by the caller before a request or by the serializer
' from a response.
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
    ''' The XmlType namespace decides how this type is qualified on the wire, so it must match the
    ''' schema the service expects. The Serializable attribute also allows runtime binary
    ''' serialization of the fields, which stay private.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class ItemFulfillmentItem
        
        Private jobNameField As String
        
        ''' <summary>
        ''' Left at its default False, this has no effect on the XML unless
        ''' itemReceiveFieldSpecified is also True.
        ''' </summary>
        Private itemReceiveField As Boolean
        
        ''' <summary>
        ''' This is the presence flag for itemReceive. XmlSerializer writes the itemReceive element
        ''' only when this is True, and sets it to True when reading a response that contains the
        ''' element.
        ''' </summary>
        Private itemReceiveFieldSpecified As Boolean
        
        Private itemNameField As String
        
        Private descriptionField As String
        
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Double default 0 cannot be told apart from a real zero stock figure, which is why
        ''' presence is tracked separately in onHandFieldSpecified.
        ''' </summary>
        Private onHandField As Double
        
        Private onHandFieldSpecified As Boolean
        
        ''' <summary>
        ''' For example, setting quantity = 5 while quantitySpecified stays False sends no quantity
        ''' element at all. Both must be set for the 5 to reach the service.
        ''' </summary>
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        Private unitsDisplayField As String
        
        Private createPoField As String
        
        Private inventoryDetailField As InventoryDetail
        
        Private binNumbersField As String
        
        Private serialNumbersField As String
        
        Private poNumField As String
        
        Private itemField As RecordRef
        
        ''' <summary>
        ''' This is a 64-bit Long; like the other value types it reaches the XML only when
        ''' orderLineFieldSpecified is True.
        ''' </summary>
        Private orderLineField As Long
        
        Private orderLineFieldSpecified As Boolean
        
        Private quantityRemainingField As Double
        
        Private quantityRemainingFieldSpecified As Boolean
        
        ''' <summary>
        ''' The array may be Nothing, which omits the whole options wrapper element. An empty array
        ''' writes an empty wrapper.
        ''' </summary>
        Private optionsField() As CustomFieldRef
        
        Private shipGroupField As Long
        
        Private shipGroupFieldSpecified As Boolean
        
        Private itemIsFulfilledField As Boolean
        
        Private itemIsFulfilledFieldSpecified As Boolean
        
        Private shipAddressField As RecordRef
        
        Private shipMethodField As RecordRef
        
        ''' <summary>
        ''' This follows the same array rules as optionsField: Nothing omits the wrapper element,
        ''' and each entry becomes one customField child.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        Public Property jobName() As String
            Get
                Return Me.jobNameField
            End Get
            Set
                Me.jobNameField = value
            End Set
        End Property
        
        Public Property itemReceive() As Boolean
            Get
                Return Me.itemReceiveField
            End Get
            Set
                Me.itemReceiveField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. The serializer still links it to
        ''' itemReceive by the name pattern X plus Specified, so renaming either property breaks the
        ''' pairing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property itemReceiveSpecified() As Boolean
            Get
                Return Me.itemReceiveFieldSpecified
            End Get
            Set
                Me.itemReceiveFieldSpecified = value
            End Set
        End Property
        
        Public Property itemName() As String
            Get
                Return Me.itemNameField
            End Get
            Set
                Me.itemNameField = value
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
        
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The brackets escape the Visual Basic keyword Class. The serializer uses the bare name,
        ''' so the element is written as class.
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
        
        Public Property onHand() As Double
            Get
                Return Me.onHandField
            End Get
            Set
                Me.onHandField = value
            End Set
        End Property
        
        ''' <summary>
        ''' When reading a response, onHand being 0 with this False means the element was absent,
        ''' not that stock is zero.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property onHandSpecified() As Boolean
            Get
                Return Me.onHandFieldSpecified
            End Get
            Set
                Me.onHandFieldSpecified = value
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
        
        ''' <summary>
        ''' This must be set to True alongside quantity when sending. Otherwise the quantity value
        ''' is silently dropped from the request.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantitySpecified() As Boolean
            Get
                Return Me.quantityFieldSpecified
            End Get
            Set
                Me.quantityFieldSpecified = value
            End Set
        End Property
        
        Public Property unitsDisplay() As String
            Get
                Return Me.unitsDisplayField
            End Get
            Set
                Me.unitsDisplayField = value
            End Set
        End Property
        
        Public Property createPo() As String
            Get
                Return Me.createPoField
            End Get
            Set
                Me.createPoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The InventoryDetail object is stored by reference, so changes made to it after
        ''' assignment show up in what is serialized.
        ''' </summary>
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
        
        Public Property poNum() As String
            Get
                Return Me.poNumField
            End Get
            Set
                Me.poNumField = value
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
        
        Public Property orderLine() As Long
            Get
                Return Me.orderLineField
            End Get
            Set
                Me.orderLineField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other Specified flags, this only gates output and does not check orderLine's
        ''' value. A False flag with a nonzero orderLine still omits it.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property orderLineSpecified() As Boolean
            Get
                Return Me.orderLineFieldSpecified
            End Get
            Set
                Me.orderLineFieldSpecified = value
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
        
        ''' <summary>
        ''' Each array entry is written as a customField element in the core platform namespace
        ''' rather than this type's namespace. IsNullable False means Nothing entries are skipped
        ''' instead of being written as nil elements.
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
        
        ''' <summary>
        ''' shipGroup uses the same Long plus Specified pattern as orderLine. Its 0 default is
        ''' ambiguous without shipGroupSpecified.
        ''' </summary>
        Public Property shipGroup() As Long
            Get
                Return Me.shipGroupField
            End Get
            Set
                Me.shipGroupField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shipGroupSpecified() As Boolean
            Get
                Return Me.shipGroupFieldSpecified
            End Get
            Set
                Me.shipGroupFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Both True and False values are sent only when itemIsFulfilledSpecified is True. So a
        ''' deliberate False needs the flag set, or it is indistinguishable from not sending it.
        ''' </summary>
        Public Property itemIsFulfilled() As Boolean
            Get
                Return Me.itemIsFulfilledField
            End Get
            Set
                Me.itemIsFulfilledField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is set by the serializer on read when itemIsFulfilled appears in the response XML.
        ''' It is cleared only by callers.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property itemIsFulfilledSpecified() As Boolean
            Get
                Return Me.itemIsFulfilledFieldSpecified
            End Get
            Set
                Me.itemIsFulfilledFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other RecordRef members, this property can be Nothing, which omits the element
        ''' entirely.
        ''' </summary>
        Public Property shipAddress() As RecordRef
            Get
                Return Me.shipAddressField
            End Get
            Set
                Me.shipAddressField = value
            End Set
        End Property
        
        Public Property shipMethod() As RecordRef
            Get
                Return Me.shipMethodField
            End Get
            Set
                Me.shipMethodField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This holds the line's custom field values, using the same customField item name and core
        ''' namespace as options. Only the wrapper element name differs between the two arrays.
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
