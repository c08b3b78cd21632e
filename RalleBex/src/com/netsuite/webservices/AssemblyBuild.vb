' Holds the values of an assembly build record for exchange as XML through XmlSerializer, as a
' class deriving from Record whose private fields sit behind plain get and set properties. No
' member validates, converts or computes anything: each setter stores its value and each getter
' returns it. Every Date and Double member is paired with a Boolean ...Specified property.
' XmlSerializer writes such a value only when its flag is True, and sets the flag True when it
' reads the element. A caller therefore builds the record by assigning properties and flags before
' serializing, and checks the flags after deserializing.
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
    ''' XmlType gives no TypeName, so the class name itself becomes the XML type name within the
    ''' inventory transactions namespace, and renaming the class changes the serialized type.
    ''' Serializable lets runtime serializers copy every private field, Specified flags included.
    ''' DebuggerStepThrough makes the debugger step over the accessor bodies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class AssemblyBuild
        Inherits Record
        
        ''' <summary>
        ''' Date is a value type and can never be Nothing, so an unset createdDate holds Date's
        ''' default value rather than being absent. Only the paired flag tells an assigned or
        ''' received date from that default.
        ''' </summary>
        Private createdDateField As Date
        
        Private createdDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Like every Date member here, a written value carries a zone suffix chosen by the Date's
        ''' Kind: Utc gives Z, Local gives the machine's current offset and Unspecified gives none.
        ''' The same clock time can therefore be sent three different ways.
        ''' </summary>
        Private expirationDateField As Date
        
        Private expirationDateFieldSpecified As Boolean
        
        Private lastModifiedDateField As Date
        
        Private lastModifiedDateFieldSpecified As Boolean
        
        Private customFormField As RecordRef
        
        Private createdFromField As RecordRef
        
        Private tranDateField As Date
        
        Private tranDateFieldSpecified As Boolean
        
        Private postingPeriodField As RecordRef
        
        ''' <summary>
        ''' String members need no Specified flag because XmlSerializer omits the element when the
        ''' value is Nothing. With Option Strict Off, a number assigned to tranId compiles and is
        ''' converted, so tranId = 1042 stores the text "1042".
        ''' </summary>
        Private tranIdField As String
        
        Private itemField As RecordRef
        
        ''' <summary>
        ''' Double defaults to 0. After deserializing, buildable = 0 with buildableSpecified = False
        ''' means no buildable element was read, while the same 0 with the flag True means a zero
        ''' was actually received.
        ''' </summary>
        Private buildableField As Double
        
        Private buildableFieldSpecified As Boolean
        
        ''' <summary>
        ''' No range check exists: a negative or fractional quantity such as -2.5 is stored and
        ''' serialized as given, once quantitySpecified is also True.
        ''' </summary>
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        Private unitsField As RecordRef
        
        ''' <summary>
        ''' total is only stored here and is not derived from quantity or any other member, so
        ''' assigning quantity leaves total unchanged.
        ''' </summary>
        Private totalField As Double
        
        Private totalFieldSpecified As Boolean
        
        Private billOfMaterialsField As RecordRef
        
        Private inventoryDetailField As InventoryDetail
        
        Private serialNumbersField As String
        
        Private binNumbersField As String
        
        Private subsidiaryField As RecordRef
        
        Private departmentField As RecordRef
        
        ''' <summary>
        ''' Named classField because Class is a VB keyword. The property is declared as [class], and
        ''' the brackets only escape the keyword, so the element is still named class.
        ''' </summary>
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        Private revisionField As RecordRef
        
        Private billOfMaterialsRevisionField As RecordRef
        
        Private memoField As String
        
        Private componentListField As AssemblyComponentList
        
        Private accountingBookDetailListField As AccountingBookDetailList
        
        ''' <summary>
        ''' The XmlArrayItem marker on customFieldList writes this array inside a customFieldList
        ''' wrapper whose children are named customField in the core platform namespace. A Nothing
        ''' array writes no wrapper at all, while an empty array writes an empty wrapper element.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' The XmlAttribute markers make internalId and externalId attributes on the record's
        ''' element rather than child elements; when a value is Nothing, its attribute is left out.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property createdDate() As Date
            Get
                ' Getters return the backing field directly with no lazy creation, so reading a
                ' property never allocates an object and never touches its Specified flag.
                Return Me.createdDateField
            End Get
            Set
                ' Assigning createdDate does not set createdDateSpecified. Both must be assigned,
                ' in either order, before serializing, or the date is silently left out of the
                ' output.
                Me.createdDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property createdDateSpecified() As Boolean
            Get
                ' XmlSerializer sets this True when it reads a createdDate element, so after
                ' deserialization it reports whether the date was present.
                Return Me.createdDateFieldSpecified
            End Get
            Set
                Me.createdDateFieldSpecified = value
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
                ' Setting the flag back to False after a date was assigned keeps tranDate out of
                ' the next serialization, while the stored date stays in memory.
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
        Public Property buildable() As Double
            Get
                Return Me.buildableField
            End Get
            Set
                ' With Option Strict Off, a String can be assigned here and is converted using the
                ' current culture. "12.5" gives 12.5 where the decimal separator is a dot, and
                ' text that does not parse throws InvalidCastException at the assignment.
                Me.buildableField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property buildableSpecified() As Boolean
            Get
                Return Me.buildableFieldSpecified
            End Get
            Set
                Me.buildableFieldSpecified = value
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
        Public Property units() As RecordRef
            Get
                Return Me.unitsField
            End Get
            Set
                Me.unitsField = value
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
        Public Property billOfMaterials() As RecordRef
            Get
                Return Me.billOfMaterialsField
            End Get
            Set
                Me.billOfMaterialsField = value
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
        Public Property serialNumbers() As String
            Get
                Return Me.serialNumbersField
            End Get
            Set
                Me.serialNumbersField = value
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
        Public Property billOfMaterialsRevision() As RecordRef
            Get
                Return Me.billOfMaterialsRevisionField
            End Get
            Set
                Me.billOfMaterialsRevisionField = value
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
        Public Property componentList() As AssemblyComponentList
            Get
                Return Me.componentListField
            End Get
            Set
                Me.componentListField = value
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
                ' Returns the stored array itself, so replacing an element through the returned
                ' array changes what this record will serialize.
                Return Me.customFieldListField
            End Get
            Set
                ' Stores the caller's array reference without copying, so later edits to that
                ' array by the caller show up in this record too.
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
                ' Assigning Nothing drops the externalId attribute from the next serialized
                ' output.
                Me.externalIdField = value
            End Set
        End Property
    End Class
End Namespace
