' Holds plain data classes that XmlSerializer maps to and from SOAP messages: three typed
' custom-field values, the close and completion records for a work order, and the nested
' inventory-detail, component and operation lists that those records carry. Each property only
' reads or writes its own backing field, so no member validates, computes or shares state with
' another. A value-typed member that can be left out comes with a companion Specified flag, and
' the serializer writes the value only while that flag is True, so callers must set both. A
' reference-typed member is left out when it is Nothing. Each list class carries a replaceAll
' attribute whose constructor value matches its declared default. Option Strict Off lets this file
' accept implicit narrowing conversions and late binding.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices

    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class BooleanCustomFieldRef
        Inherits CustomFieldRef

        ''' <summary>
        ''' Has no Specified companion, so the serializer writes it whatever it holds: an instance
        ''' whose value was never assigned sends false rather than leaving the value out.
        ''' </summary>
        Private valueField As Boolean

        '''<remarks/>
        Public Property value() As Boolean
            Get
                Return Me.valueField
            End Get
            Set
                ' Stores any Boolean without checks, and there is no flag to set alongside it
                ' before serialization.
                Me.valueField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class DoubleCustomFieldRef
        Inherits CustomFieldRef

        ''' <summary>
        ''' Starts at 0.0 and, like the Boolean variant, has no Specified flag, so zero is sent when
        ''' nothing was assigned; XmlConvert writes NaN and the infinities as NaN, INF and -INF
        ''' rather than failing.
        ''' </summary>
        Private valueField As Double

        '''<remarks/>
        Public Property value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                ' Accepts any Double, including negatives and NaN, without checks.
                Me.valueField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class LongCustomFieldRef
        Inherits CustomFieldRef

        ''' <summary>
        ''' Long is the 64-bit signed integer in VB, so it holds values from -9223372036854775808 to
        ''' 9223372036854775807 and is written as plain decimal digits; it starts at 0 and is sent
        ''' even if it was never set.
        ''' </summary>
        Private valueField As Long

        '''<remarks/>
        Public Property value() As Long
            Get
                Return Me.valueField
            End Get
            Set
                ' Stores the value unchanged; under Option Strict Off a caller may assign a Double
                ' here, and VB rounds halves to even, so 2.5 stores 2 and 3.5 stores 4.
                Me.valueField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class WorkOrderClose
        Inherits Record

        ''' <summary>
        ''' Starts as Date.MinValue; whether any date is sent depends on createdDateFieldSpecified,
        ''' not on the value held here.
        ''' </summary>
        Private createdDateField As Date

        ''' <summary>
        ''' Gate for createdDate: XmlSerializer writes the createdDate element only while this is
        ''' True and sets it True when it reads that element, so after deserialization False means
        ''' the message carried no createdDate, not a real year-one date.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean

        ''' <summary>
        ''' Same Date-plus-flag pattern as createdDate, written only while the flag below is True.
        ''' </summary>
        Private lastModifiedDateField As Date

        ''' <summary>
        ''' Starts False, so a newly built record sends no lastModifiedDate at all.
        ''' </summary>
        Private lastModifiedDateFieldSpecified As Boolean

        ''' <summary>
        ''' A reference field needs no Specified flag: Nothing makes the serializer leave the
        ''' customForm element out, and any RecordRef makes it write one.
        ''' </summary>
        Private customFormField As RecordRef

        ''' <summary>
        ''' Nothing omits the tranId element, while an empty string still writes an empty element,
        ''' so the two differ on the wire.
        ''' </summary>
        Private tranIdField As String

        ''' <summary>
        ''' Like the other RecordRef fields, Nothing here means the element is omitted.
        ''' </summary>
        Private itemField As RecordRef

        ''' <summary>
        ''' Starts at 0.0; the flag below decides whether it is sent.
        ''' </summary>
        Private quantityField As Double

        ''' <summary>
        ''' Must be set True together with quantity: quantity = 12.5 alone sends nothing, while
        ''' quantity = 12.5 with quantitySpecified = True sends 12.5; a quantity of 0 is likewise
        ''' sent only when this flag is True.
        ''' </summary>
        Private quantityFieldSpecified As Boolean

        ''' <summary>
        ''' Paired with orderQuantityFieldSpecified; after deserialization a 0 here is meaningful
        ''' only if that flag came back True.
        ''' </summary>
        Private orderQuantityField As Double

        Private orderQuantityFieldSpecified As Boolean

        ''' <summary>
        ''' Kept independent of quantity and orderQuantity: nothing in this class relates scrap to
        ''' them or checks that it stays below them.
        ''' </summary>
        Private scrapQuantityField As Double

        Private scrapQuantityFieldSpecified As Boolean

        ''' <summary>
        ''' A plain RecordRef with no link to item or any other field in this class.
        ''' </summary>
        Private createdFromField As RecordRef

        ''' <summary>
        ''' Written in round-trip form that follows the value's Kind: a Utc date gets a Z suffix, a
        ''' Local date its offset, and an Unspecified date no zone, so the Kind chosen by the caller
        ''' changes what the service receives.
        ''' </summary>
        Private tranDateField As Date

        ''' <summary>
        ''' Gates tranDate in the same way the other Specified flags gate their values.
        ''' </summary>
        Private tranDateFieldSpecified As Boolean

        ''' <summary>
        ''' Nothing omits the element; no check ties the period to tranDate here.
        ''' </summary>
        Private postingPeriodField As RecordRef

        ''' <summary>
        ''' Free text; the serializer escapes characters such as &lt; and &amp;, but characters
        ''' outside the XML character range make serialization throw.
        ''' </summary>
        Private memoField As String

        ''' <summary>
        ''' subsidiary, department, class and location are independent references; the class does
        ''' not check that they agree with one another.
        ''' </summary>
        Private subsidiaryField As RecordRef

        Private departmentField As RecordRef

        ''' <summary>
        ''' Backs the property declared as [class]; the brackets only escape the VB keyword, so the
        ''' XML element is still named class.
        ''' </summary>
        Private classField As RecordRef

        Private locationField As RecordRef

        ''' <summary>
        ''' Nothing omits the revision element.
        ''' </summary>
        Private revisionField As RecordRef

        ''' <summary>
        ''' An array of the base type, so entries can be the Boolean, Double or Long variants above;
        ''' each entry is written with an xsi:type attribute naming its actual class so the reader
        ''' can rebuild the right subclass.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef

        ''' <summary>
        ''' Sent as an XML attribute on the record element rather than as a child element; Nothing
        ''' omits the attribute.
        ''' </summary>
        Private internalIdField As String

        ''' <summary>
        ''' Also an attribute, independent of internalId; nothing here requires either one to be
        ''' set.
        ''' </summary>
        Private externalIdField As String

        '''<remarks/>
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                ' Setting the date leaves createdDateSpecified as it was, so unless callers also
                ' set the flag the date is dropped from the output without any error.
                Me.createdDateField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property createdDateSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag itself out of the XML; the serializer only consults it.
                Return Me.createdDateFieldSpecified
            End Get
            Set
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
        Public Property tranId() As String
            Get
                Return Me.tranIdField
            End Get
            Set
                Me.tranIdField = value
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
        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
                ' Assigning here leaves quantitySpecified untouched, so a value set while the flag
                ' is False is not sent.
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
                Me.quantityFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property orderQuantity() As Double
            Get
                Return Me.orderQuantityField
            End Get
            Set
                Me.orderQuantityField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property orderQuantitySpecified() As Boolean
            Get
                Return Me.orderQuantityFieldSpecified
            End Get
            Set
                Me.orderQuantityFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property scrapQuantity() As Double
            Get
                Return Me.scrapQuantityField
            End Get
            Set
                Me.scrapQuantityField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property scrapQuantitySpecified() As Boolean
            Get
                Return Me.scrapQuantityFieldSpecified
            End Get
            Set
                Me.scrapQuantityFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property createdFrom() As RecordRef
            Get
                Return Me.createdFromField
            End Get
            Set
                Me.createdFromField = value
            End Set
        End Property

        '''<remarks/>
        Public Property tranDate() As Date
            Get
                Return Me.tranDateField
            End Get
            Set
                ' As with the other dates, the Kind of the assigned value is kept and later
                ' decides how the zone is written.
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
        Public Property postingPeriod() As RecordRef
            Get
                Return Me.postingPeriodField
            End Get
            Set
                Me.postingPeriodField = value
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
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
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
                ' The value goes into classField; XML code sees the member under the name class.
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
        Public Property revision() As RecordRef
            Get
                Return Me.revisionField
            End Get
            Set
                Me.revisionField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=False)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                ' Returns the stored array itself, not a copy, so changing an element through the
                ' result changes this record.
                Return Me.customFieldListField
            End Get
            Set
                ' Replaces the array reference: an empty array sends an empty customFieldList
                ' element, while Nothing sends none.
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
                ' Stored as given; the serializer escapes quotes and ampersands when it writes the
                ' attribute value.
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
                ' No check links this value to internalId.
                Me.externalIdField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class WorkOrderCompletion
        Inherits Record

        ''' <summary>
        ''' Same Date-plus-flag pattern as in WorkOrderClose; the two classes declare these fields
        ''' separately, so a change to how one is handled has to be made in both.
        ''' </summary>
        Private createdDateField As Date

        ''' <summary>
        ''' Starts False, leaving createdDate out of newly built records.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean

        Private lastModifiedDateField As Date

        Private lastModifiedDateFieldSpecified As Boolean

        ''' <summary>
        ''' Nothing omits customForm, as in WorkOrderClose.
        ''' </summary>
        Private customFormField As RecordRef

        ''' <summary>
        ''' Nothing omits tranId; an empty string still writes an empty element.
        ''' </summary>
        Private tranIdField As String

        Private itemField As RecordRef

        ''' <summary>
        ''' Sent only when quantityFieldSpecified is True.
        ''' </summary>
        Private quantityField As Double

        Private quantityFieldSpecified As Boolean

        ''' <summary>
        ''' Paired with scrapQuantityFieldSpecified; this class does not compare it with quantity.
        ''' </summary>
        Private scrapQuantityField As Double

        Private scrapQuantityFieldSpecified As Boolean

        ''' <summary>
        ''' A unit reference with no tie to any quantity here; no conversion happens in this class,
        ''' whatever unit it names.
        ''' </summary>
        Private unitsField As RecordRef

        ''' <summary>
        ''' A Boolean with a Specified flag, unlike the custom-field Boolean: False with
        ''' isBackflushFieldSpecified True sends false, while the flag left False sends nothing, so
        ''' those are two different requests.
        ''' </summary>
        Private isBackflushField As Boolean

        Private isBackflushFieldSpecified As Boolean

        ''' <summary>
        ''' Paired with orderQuantityFieldSpecified, like the other optional numbers.
        ''' </summary>
        Private orderQuantityField As Double

        Private orderQuantityFieldSpecified As Boolean

        ''' <summary>
        ''' Stored, not computed: nothing in this class derives total from the quantities or the
        ''' components.
        ''' </summary>
        Private totalField As Double

        ''' <summary>
        ''' Left False, so total is not sent unless the caller sets the flag.
        ''' </summary>
        Private totalFieldSpecified As Boolean

        ''' <summary>
        ''' Nothing omits the createdFrom element.
        ''' </summary>
        Private createdFromField As RecordRef

        ''' <summary>
        ''' The inventoryDetail element takes this class's namespace, while the members inside it
        ''' take the common namespace from InventoryDetail's XmlType; Nothing omits it.
        ''' </summary>
        Private inventoryDetailField As InventoryDetail

        ''' <summary>
        ''' Round-trip date written according to its Kind, gated by tranDateFieldSpecified.
        ''' </summary>
        Private tranDateField As Date

        Private tranDateFieldSpecified As Boolean

        ''' <summary>
        ''' postingPeriod through revision are plain references with the same Nothing-means-omitted
        ''' rule as in WorkOrderClose.
        ''' </summary>
        Private postingPeriodField As RecordRef

        Private memoField As String

        Private subsidiaryField As RecordRef

        Private departmentField As RecordRef

        Private classField As RecordRef

        Private locationField As RecordRef

        Private revisionField As RecordRef

        ''' <summary>
        ''' startOperation and endOperation are independent references; nothing here checks that one
        ''' comes before the other.
        ''' </summary>
        Private startOperationField As RecordRef

        Private endOperationField As RecordRef

        ''' <summary>
        ''' Kept apart from quantity; both can be set, and this class relates them in no way.
        ''' </summary>
        Private completedQuantityField As Double

        ''' <summary>
        ''' Must be True for completedQuantity to be sent.
        ''' </summary>
        Private completedQuantityFieldSpecified As Boolean

        ''' <summary>
        ''' Nothing omits manufacturingRouting.
        ''' </summary>
        Private manufacturingRoutingField As RecordRef

        ''' <summary>
        ''' Nothing leaves out the whole element, while a list object with an empty inner array
        ''' still writes an empty componentList element.
        ''' </summary>
        Private componentListField As WorkOrderCompletionComponentList

        ''' <summary>
        ''' Its list type defaults replaceAll to True, the opposite of componentList, so the two
        ''' lists differ when the caller leaves the flag alone.
        ''' </summary>
        Private operationListField As WorkOrderCompletionOperationList

        ''' <summary>
        ''' Same array rule as WorkOrderClose: Nothing omits the wrapper, an empty array writes an
        ''' empty one.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef

        ''' <summary>
        ''' Attribute on the record element, as in WorkOrderClose.
        ''' </summary>
        Private internalIdField As String

        Private externalIdField As String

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
        Public Property tranId() As String
            Get
                Return Me.tranIdField
            End Get
            Set
                Me.tranIdField = value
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
                Me.quantityFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property scrapQuantity() As Double
            Get
                Return Me.scrapQuantityField
            End Get
            Set
                Me.scrapQuantityField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property scrapQuantitySpecified() As Boolean
            Get
                Return Me.scrapQuantityFieldSpecified
            End Get
            Set
                Me.scrapQuantityFieldSpecified = value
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
        Public Property isBackflush() As Boolean
            Get
                Return Me.isBackflushField
            End Get
            Set
                ' Setting False here still needs isBackflushSpecified True before a false value is
                ' sent.
                Me.isBackflushField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isBackflushSpecified() As Boolean
            Get
                Return Me.isBackflushFieldSpecified
            End Get
            Set
                Me.isBackflushFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property orderQuantity() As Double
            Get
                Return Me.orderQuantityField
            End Get
            Set
                Me.orderQuantityField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property orderQuantitySpecified() As Boolean
            Get
                Return Me.orderQuantityFieldSpecified
            End Get
            Set
                Me.orderQuantityFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property total() As Double
            Get
                Return Me.totalField
            End Get
            Set
                ' Whatever is assigned is sent as is once totalSpecified is True, even if it
                ' disagrees with the quantities.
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
        Public Property createdFrom() As RecordRef
            Get
                Return Me.createdFromField
            End Get
            Set
                Me.createdFromField = value
            End Set
        End Property

        '''<remarks/>
        Public Property inventoryDetail() As InventoryDetail
            Get
                Return Me.inventoryDetailField
            End Get
            Set
                ' Holds the caller's object itself, so later changes to it appear in the next
                ' serialization.
                Me.inventoryDetailField = value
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
        Public Property postingPeriod() As RecordRef
            Get
                Return Me.postingPeriodField
            End Get
            Set
                Me.postingPeriodField = value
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
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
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
        Public Property revision() As RecordRef
            Get
                Return Me.revisionField
            End Get
            Set
                Me.revisionField = value
            End Set
        End Property

        '''<remarks/>
        Public Property startOperation() As RecordRef
            Get
                Return Me.startOperationField
            End Get
            Set
                Me.startOperationField = value
            End Set
        End Property

        '''<remarks/>
        Public Property endOperation() As RecordRef
            Get
                Return Me.endOperationField
            End Get
            Set
                Me.endOperationField = value
            End Set
        End Property

        '''<remarks/>
        Public Property completedQuantity() As Double
            Get
                Return Me.completedQuantityField
            End Get
            Set
                Me.completedQuantityField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property completedQuantitySpecified() As Boolean
            Get
                Return Me.completedQuantityFieldSpecified
            End Get
            Set
                Me.completedQuantityFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property manufacturingRouting() As RecordRef
            Get
                Return Me.manufacturingRoutingField
            End Get
            Set
                Me.manufacturingRoutingField = value
            End Set
        End Property

        '''<remarks/>
        Public Property componentList() As WorkOrderCompletionComponentList
            Get
                Return Me.componentListField
            End Get
            Set
                ' Holds the caller's list object; its replaceAll value travels with it.
                Me.componentListField = value
            End Set
        End Property

        '''<remarks/>
        Public Property operationList() As WorkOrderCompletionOperationList
            Get
                Return Me.operationListField
            End Get
            Set
                ' Replacing the list object also replaces its replaceAll value, which starts True
                ' in a new WorkOrderCompletionOperationList.
                Me.operationListField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=False)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class InventoryDetail
        Inherits Record

        ''' <summary>
        ''' Nothing omits the whole assignment list; the list object carries its own replaceAll
        ''' attribute.
        ''' </summary>
        Private inventoryAssignmentListField As InventoryAssignmentList

        ''' <summary>
        ''' Nothing omits customForm here too.
        ''' </summary>
        Private customFormField As RecordRef

        '''<remarks/>
        Public Property inventoryAssignmentList() As InventoryAssignmentList
            Get
                Return Me.inventoryAssignmentListField
            End Get
            Set
                ' Holds the caller's list object, not a copy.
                Me.inventoryAssignmentListField = value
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
    End Class

    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class InventoryAssignmentList

        ''' <summary>
        ''' XmlElement on an array flattens it: each entry becomes a sibling inventoryAssignment
        ''' element with no wrapper, and a Nothing or an empty array writes no entries at all, so
        ''' the two cannot be told apart in the XML.
        ''' </summary>
        Private inventoryAssignmentField() As InventoryAssignment

        ''' <summary>
        ''' Written as an attribute on the list element.
        ''' </summary>
        Private replaceAllField As Boolean

        ''' <summary>
        ''' Sets replaceAll to the same False named by DefaultValue; the serializer omits an
        ''' attribute equal to its default and leaves the constructor value in place when the
        ''' attribute is missing, so writing False and reading it back both land on False. If the
        ''' two ever disagreed, an omitted attribute would come back as the wrong value.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' Matches the Boolean default of False and keeps the constructor visibly in step with
            ' the DefaultValue attribute.
            Me.replaceAllField = False
        End Sub

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("inventoryAssignment")>  _
        Public Property inventoryAssignment() As InventoryAssignment()
            Get
                Return Me.inventoryAssignmentField
            End Get
            Set
                ' Holds the caller's array itself; changes to its entries show up on the next
                ' write.
                Me.inventoryAssignmentField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(False)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Setting True makes the serializer write replaceAll="true"; setting False writes
                ' no attribute, because False is the declared default.
                Me.replaceAllField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class InventoryAssignment

        ''' <summary>
        ''' Unlike the Record classes, internalId here has no XmlAttribute, so it travels as a child
        ''' element of inventoryAssignment.
        ''' </summary>
        Private internalIdField As String

        ''' <summary>
        ''' A RecordRef, whereas receiptInventoryNumber below is a plain string; nothing here
        ''' requires one, both or neither of them to be set.
        ''' </summary>
        Private issueInventoryNumberField As RecordRef

        ''' <summary>
        ''' Nothing omits the element; an empty string writes an empty one.
        ''' </summary>
        Private receiptInventoryNumberField As String

        ''' <summary>
        ''' binNumber and toBinNumber are separate references; the class does not compare them, so
        ''' both may name the same bin.
        ''' </summary>
        Private binNumberField As RecordRef

        Private toBinNumberField As RecordRef

        ''' <summary>
        ''' Sent only while quantityFieldSpecified is True; signs and ranges are not checked here.
        ''' </summary>
        Private quantityField As Double

        ''' <summary>
        ''' Left False, so a new assignment sends no quantity.
        ''' </summary>
        Private quantityFieldSpecified As Boolean

        ''' <summary>
        ''' A Date written in round-trip form by Kind and gated by expirationDateFieldSpecified; the
        ''' time part is sent along with the date.
        ''' </summary>
        Private expirationDateField As Date

        Private expirationDateFieldSpecified As Boolean

        ''' <summary>
        ''' Stored only; nothing here compares it with quantity.
        ''' </summary>
        Private quantityAvailableField As Double

        ''' <summary>
        ''' Gates quantityAvailable like the other flags.
        ''' </summary>
        Private quantityAvailableFieldSpecified As Boolean

        ''' <summary>
        ''' inventoryStatus and toInventoryStatus are independent references, omitted when Nothing.
        ''' </summary>
        Private inventoryStatusField As RecordRef

        Private toInventoryStatusField As RecordRef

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
        Public Property issueInventoryNumber() As RecordRef
            Get
                Return Me.issueInventoryNumberField
            End Get
            Set
                Me.issueInventoryNumberField = value
            End Set
        End Property

        '''<remarks/>
        Public Property receiptInventoryNumber() As String
            Get
                Return Me.receiptInventoryNumberField
            End Get
            Set
                Me.receiptInventoryNumberField = value
            End Set
        End Property

        '''<remarks/>
        Public Property binNumber() As RecordRef
            Get
                Return Me.binNumberField
            End Get
            Set
                Me.binNumberField = value
            End Set
        End Property

        '''<remarks/>
        Public Property toBinNumber() As RecordRef
            Get
                Return Me.toBinNumberField
            End Get
            Set
                Me.toBinNumberField = value
            End Set
        End Property

        '''<remarks/>
        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
                ' Assigning leaves quantitySpecified as it was.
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
                Me.quantityFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property expirationDate() As Date
            Get
                Return Me.expirationDateField
            End Get
            Set
                ' The Kind of the assigned date is kept and decides the zone suffix written later.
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
        Public Property quantityAvailable() As Double
            Get
                Return Me.quantityAvailableField
            End Get
            Set
                Me.quantityAvailableField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantityAvailableSpecified() As Boolean
            Get
                Return Me.quantityAvailableFieldSpecified
            End Get
            Set
                Me.quantityAvailableFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property inventoryStatus() As RecordRef
            Get
                Return Me.inventoryStatusField
            End Get
            Set
                Me.inventoryStatusField = value
            End Set
        End Property

        '''<remarks/>
        Public Property toInventoryStatus() As RecordRef
            Get
                Return Me.toInventoryStatusField
            End Get
            Set
                Me.toInventoryStatusField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class WorkOrderCompletionComponentList

        ''' <summary>
        ''' Same flattening as InventoryAssignmentList: entries become sibling
        ''' workOrderCompletionComponent elements with no wrapper.
        ''' </summary>
        Private workOrderCompletionComponentField() As WorkOrderCompletionComponent

        ''' <summary>
        ''' Attribute on the list element, default False.
        ''' </summary>
        Private replaceAllField As Boolean

        ''' <summary>
        ''' Same False and DefaultValue(False) pairing as InventoryAssignmentList, so an untouched
        ''' list sends no replaceAll attribute and reads back False when it is absent.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' Keeps the constructor in step with DefaultValue(False).
            Me.replaceAllField = False
        End Sub

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("workOrderCompletionComponent")>  _
        Public Property workOrderCompletionComponent() As WorkOrderCompletionComponent()
            Get
                Return Me.workOrderCompletionComponentField
            End Get
            Set
                ' Holds the caller's array itself, not a copy.
                Me.workOrderCompletionComponentField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(False)>  _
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
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class WorkOrderCompletionComponent

        ''' <summary>
        ''' Nothing omits the item element.
        ''' </summary>
        Private itemField As RecordRef

        ''' <summary>
        ''' A 64-bit integer paired with operationSequenceNumberFieldSpecified; not checked against
        ''' any operation in operationList.
        ''' </summary>
        Private operationSequenceNumberField As Long

        Private operationSequenceNumberFieldSpecified As Boolean

        ''' <summary>
        ''' Kept apart from quantity; no multiplication happens here, so quantity is not derived
        ''' from quantityPer.
        ''' </summary>
        Private quantityPerField As Double

        Private quantityPerFieldSpecified As Boolean

        ''' <summary>
        ''' Sent only while quantityFieldSpecified is True.
        ''' </summary>
        Private quantityField As Double

        Private quantityFieldSpecified As Boolean

        ''' <summary>
        ''' Each component can carry its own InventoryDetail with its own assignment list; Nothing
        ''' omits it.
        ''' </summary>
        Private componentInventoryDetailField As InventoryDetail

        ''' <summary>
        ''' Paired with lineNumberFieldSpecified; nothing here checks that line numbers are unique
        ''' across the list.
        ''' </summary>
        Private lineNumberField As Long

        Private lineNumberFieldSpecified As Boolean

        '''<remarks/>
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                ' Stored as given; no lookup happens here.
                Me.itemField = value
            End Set
        End Property

        '''<remarks/>
        Public Property operationSequenceNumber() As Long
            Get
                Return Me.operationSequenceNumberField
            End Get
            Set
                Me.operationSequenceNumberField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property operationSequenceNumberSpecified() As Boolean
            Get
                Return Me.operationSequenceNumberFieldSpecified
            End Get
            Set
                Me.operationSequenceNumberFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property quantityPer() As Double
            Get
                Return Me.quantityPerField
            End Get
            Set
                ' Assigning leaves quantityPerSpecified as it was.
                Me.quantityPerField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantityPerSpecified() As Boolean
            Get
                Return Me.quantityPerFieldSpecified
            End Get
            Set
                Me.quantityPerFieldSpecified = value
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
                Me.quantityFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property componentInventoryDetail() As InventoryDetail
            Get
                Return Me.componentInventoryDetailField
            End Get
            Set
                Me.componentInventoryDetailField = value
            End Set
        End Property

        '''<remarks/>
        Public Property lineNumber() As Long
            Get
                Return Me.lineNumberField
            End Get
            Set
                Me.lineNumberField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lineNumberSpecified() As Boolean
            Get
                Return Me.lineNumberFieldSpecified
            End Get
            Set
                Me.lineNumberFieldSpecified = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class WorkOrderCompletionOperationList

        ''' <summary>
        ''' Entries become sibling workOrderCompletionOperation elements with no wrapper; Nothing
        ''' and an empty array both write none.
        ''' </summary>
        Private workOrderCompletionOperationField() As WorkOrderCompletionOperation

        ''' <summary>
        ''' Attribute on the list element, default True here.
        ''' </summary>
        Private replaceAllField As Boolean

        ''' <summary>
        ''' Starts replaceAll at True to match DefaultValue(True), the reverse of the other two
        ''' lists.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' While this stays True the serializer writes no attribute; replaceAll="false" appears
            ' only after a caller sets False, and a message without the attribute reads back as
            ' True.
            Me.replaceAllField = True
        End Sub

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("workOrderCompletionOperation")>  _
        Public Property workOrderCompletionOperation() As WorkOrderCompletionOperation()
            Get
                Return Me.workOrderCompletionOperationField
            End Get
            Set
                Me.workOrderCompletionOperationField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(True)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Setting False is the only way to get the attribute written.
                Me.replaceAllField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class WorkOrderCompletionOperation

        ''' <summary>
        ''' A 64-bit integer gated by operationSequenceFieldSpecified; nothing here checks it
        ''' against component sequence numbers.
        ''' </summary>
        Private operationSequenceField As Long

        Private operationSequenceFieldSpecified As Boolean

        ''' <summary>
        ''' Nothing omits operationName.
        ''' </summary>
        Private operationNameField As String

        ''' <summary>
        ''' A plain string, unlike the RecordRef references elsewhere in this file.
        ''' </summary>
        Private workCenterField As String

        ''' <summary>
        ''' machineResources and laborResources are separate Doubles, each with its own Specified
        ''' flag.
        ''' </summary>
        Private machineResourcesField As Double

        Private machineResourcesFieldSpecified As Boolean

        Private laborResourcesField As Double

        Private laborResourcesFieldSpecified As Boolean

        ''' <summary>
        ''' No arithmetic links inputQuantity, quantityRemaining and completedQuantity: setting
        ''' input 10 and completed 4 leaves quantityRemaining at whatever was assigned, 0 by default
        ''' and unsent unless its flag is set.
        ''' </summary>
        Private inputQuantityField As Double

        Private inputQuantityFieldSpecified As Boolean

        Private quantityRemainingField As Double

        Private quantityRemainingFieldSpecified As Boolean

        ''' <summary>
        ''' Stored only, with nothing here deriving it from other operations.
        ''' </summary>
        Private predecessorCompletedQuantityField As Double

        Private predecessorCompletedQuantityFieldSpecified As Boolean

        ''' <summary>
        ''' Gated by completedQuantityFieldSpecified, like the other quantities.
        ''' </summary>
        Private completedQuantityField As Double

        Private completedQuantityFieldSpecified As Boolean

        ''' <summary>
        ''' A Boolean with a Specified flag: false is sent only when the flag is True.
        ''' </summary>
        Private recordSetupField As Boolean

        Private recordSetupFieldSpecified As Boolean

        ''' <summary>
        ''' machineSetupTime, laborSetupTime, machineRunTime and laborRunTime are stored as Doubles
        ''' with no unit conversion in this class, each gated by its own flag.
        ''' </summary>
        Private machineSetupTimeField As Double

        Private machineSetupTimeFieldSpecified As Boolean

        Private laborSetupTimeField As Double

        Private laborSetupTimeFieldSpecified As Boolean

        Private machineRunTimeField As Double

        Private machineRunTimeFieldSpecified As Boolean

        Private laborRunTimeField As Double

        Private laborRunTimeFieldSpecified As Boolean

        '''<remarks/>
        Public Property operationSequence() As Long
            Get
                Return Me.operationSequenceField
            End Get
            Set
                ' Assigning leaves operationSequenceSpecified as it was.
                Me.operationSequenceField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property operationSequenceSpecified() As Boolean
            Get
                Return Me.operationSequenceFieldSpecified
            End Get
            Set
                Me.operationSequenceFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property operationName() As String
            Get
                Return Me.operationNameField
            End Get
            Set
                Me.operationNameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property workCenter() As String
            Get
                Return Me.workCenterField
            End Get
            Set
                Me.workCenterField = value
            End Set
        End Property

        '''<remarks/>
        Public Property machineResources() As Double
            Get
                Return Me.machineResourcesField
            End Get
            Set
                Me.machineResourcesField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property machineResourcesSpecified() As Boolean
            Get
                Return Me.machineResourcesFieldSpecified
            End Get
            Set
                Me.machineResourcesFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property laborResources() As Double
            Get
                Return Me.laborResourcesField
            End Get
            Set
                Me.laborResourcesField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property laborResourcesSpecified() As Boolean
            Get
                Return Me.laborResourcesFieldSpecified
            End Get
            Set
                Me.laborResourcesFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property inputQuantity() As Double
            Get
                Return Me.inputQuantityField
            End Get
            Set
                Me.inputQuantityField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property inputQuantitySpecified() As Boolean
            Get
                Return Me.inputQuantityFieldSpecified
            End Get
            Set
                Me.inputQuantityFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property quantityRemaining() As Double
            Get
                Return Me.quantityRemainingField
            End Get
            Set
                Me.quantityRemainingField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantityRemainingSpecified() As Boolean
            Get
                Return Me.quantityRemainingFieldSpecified
            End Get
            Set
                Me.quantityRemainingFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property predecessorCompletedQuantity() As Double
            Get
                Return Me.predecessorCompletedQuantityField
            End Get
            Set
                Me.predecessorCompletedQuantityField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property predecessorCompletedQuantitySpecified() As Boolean
            Get
                Return Me.predecessorCompletedQuantityFieldSpecified
            End Get
            Set
                Me.predecessorCompletedQuantityFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property completedQuantity() As Double
            Get
                Return Me.completedQuantityField
            End Get
            Set
                Me.completedQuantityField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property completedQuantitySpecified() As Boolean
            Get
                Return Me.completedQuantityFieldSpecified
            End Get
            Set
                Me.completedQuantityFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property recordSetup() As Boolean
            Get
                Return Me.recordSetupField
            End Get
            Set
                ' Setting False still needs recordSetupSpecified True before false is sent.
                Me.recordSetupField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property recordSetupSpecified() As Boolean
            Get
                Return Me.recordSetupFieldSpecified
            End Get
            Set
                Me.recordSetupFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property machineSetupTime() As Double
            Get
                Return Me.machineSetupTimeField
            End Get
            Set
                Me.machineSetupTimeField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property machineSetupTimeSpecified() As Boolean
            Get
                Return Me.machineSetupTimeFieldSpecified
            End Get
            Set
                Me.machineSetupTimeFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property laborSetupTime() As Double
            Get
                Return Me.laborSetupTimeField
            End Get
            Set
                Me.laborSetupTimeField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property laborSetupTimeSpecified() As Boolean
            Get
                Return Me.laborSetupTimeFieldSpecified
            End Get
            Set
                Me.laborSetupTimeFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property machineRunTime() As Double
            Get
                Return Me.machineRunTimeField
            End Get
            Set
                ' Stored unchanged, with no check against the setup time.
                Me.machineRunTimeField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property machineRunTimeSpecified() As Boolean
            Get
                Return Me.machineRunTimeFieldSpecified
            End Get
            Set
                Me.machineRunTimeFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property laborRunTime() As Double
            Get
                Return Me.laborRunTimeField
            End Get
            Set
                Me.laborRunTimeField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property laborRunTimeSpecified() As Boolean
            Get
                Return Me.laborRunTimeFieldSpecified
            End Get
            Set
                ' Like every Specified flag in this file, it only decides whether laborRunTime is
                ' written and is set True when the element is read.
                Me.laborRunTimeFieldSpecified = value
            End Set
        End Property
    End Class

End Namespace
