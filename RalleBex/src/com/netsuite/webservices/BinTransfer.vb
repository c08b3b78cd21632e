' Holds a bin-transfer transaction as plain data that XmlSerializer writes to, and reads from, XML
' in the inventory transactions namespace. BinTransfer carries the header dates, text and
' RecordRef references, and reaches its lines through a BinTransferInventoryList wrapper. Each
' BinTransferInventory is one line, with an item reference, a quantity and bin strings. Every
' property only stores and returns its backing field, so nothing is checked or computed on get or
' set. Each Date, Long and Double is paired with an XmlIgnore'd Specified flag, and the serializer
' writes the value only while that flag is True, so callers must set both.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class BinTransfer
        Inherits Record
        
        ''' <summary>
        ''' A Date is a value type and can never be Nothing, so this field always holds some date,
        ''' Date's default until assigned; only createdDateFieldSpecified tells the serializer
        ''' whether it carries real data.
        ''' </summary>
        Private createdDateField As Date
        
        ''' <summary>
        ''' XmlSerializer writes createdDate only while this is True, and sets it True when it reads
        ''' a createdDate element; a new instance starts False, so the date stays out of the XML
        ''' until a caller raises the flag.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        Private lastModifiedDateField As Date
        
        Private lastModifiedDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Assigning tranDate alone sends nothing. With tranDateFieldSpecified left False the
        ''' element is skipped, so a caller must set the value and the flag together.
        ''' </summary>
        Private tranDateField As Date
        
        Private tranDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reference-typed members such as this String need no Specified flag: Nothing leaves the
        ''' memo element out, while an empty string is still written, as an empty element.
        ''' </summary>
        Private memoField As String
        
        ''' <summary>
        ''' Holds a RecordRef object that points at another record, not the record itself; Nothing
        ''' omits the location element entirely.
        ''' </summary>
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Lines reach the XML only through this wrapper, which also carries the replaceAll
        ''' attribute; if it is Nothing, no inventory lines are sent at all, whatever line objects
        ''' exist elsewhere.
        ''' </summary>
        Private inventoryListField As BinTransferInventoryList
        
        Private subsidiaryField As RecordRef
        
        Private tranIdField As String
        
        ''' <summary>
        ''' The XmlArrayItem attribute on customFieldList writes the array as a customFieldList
        ''' element whose children are customField elements in the core platform namespace, not in
        ''' this class's transactions namespace.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' The XmlAttribute on internalId makes this an attribute of the record element rather than
        ''' a child element; Nothing leaves the attribute out.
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
                ' The flag is linked to createdDate only by the name plus the Specified suffix,
                ' and the XmlIgnore keeps the flag itself out of the XML; renaming either property
                ' breaks the pairing.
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
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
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
        Public Property inventoryList() As BinTransferInventoryList
            Get
                Return Me.inventoryListField
            End Get
            Set
                Me.inventoryListField = value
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
        Public Property tranId() As String
            Get
                Return Me.tranIdField
            End Get
            Set
                Me.tranIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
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
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class BinTransferInventoryList
        
        ''' <summary>
        ''' XmlElement("inventory") writes the array without an extra wrapper, as repeated inventory
        ''' elements directly inside the list element: three entries give three sibling inventory
        ''' elements, while Nothing or an empty array gives none.
        ''' </summary>
        Private inventoryField() As BinTransferInventory
        
        ''' <summary>
        ''' Starts True to match DefaultValue(true) on replaceAll. The serializer omits the
        ''' attribute while the value equals that default, and a list read without the attribute
        ''' keeps this initializer. A new list therefore writes no replaceAll attribute, setting
        ''' False writes replaceAll="false", and the two defaults must change together.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("inventory")>  _
        Public Property inventory() As BinTransferInventory()
            Get
                Return Me.inventoryField
            End Get
            Set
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
    Partial Public Class BinTransferInventory
        
        Private lineField As Long
        
        Private lineFieldSpecified As Boolean
        
        Private itemField As RecordRef
        
        Private descriptionField As String
        
        ''' <summary>
        ''' A plain String, written verbatim when not Nothing; no bin lookup or validation happens
        ''' in this class.
        ''' </summary>
        Private preferredBinField As String
        
        ''' <summary>
        ''' Because of the Specified flag, zero and unset stay distinct: quantity = 5 with
        ''' quantityFieldSpecified False sends no quantity element, while quantity = 0 with the flag
        ''' True sends 0.
        ''' </summary>
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        Private itemUnitsLabelField As String
        
        ''' <summary>
        ''' A nested InventoryDetail object, serialized as a child element when not Nothing; its
        ''' inner layout is InventoryDetail's own.
        ''' </summary>
        Private inventoryDetailField As InventoryDetail
        
        ''' <summary>
        ''' Bins travel as plain strings here, not as RecordRef references, so fromBins and toBins
        ''' are passed through unparsed and unchecked.
        ''' </summary>
        Private fromBinsField As String
        
        Private toBinsField As String
        
        '''<remarks/>
        Public Property line() As Long
            Get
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
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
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
        Public Property preferredBin() As String
            Get
                Return Me.preferredBinField
            End Get
            Set
                Me.preferredBinField = value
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
        Public Property itemUnitsLabel() As String
            Get
                Return Me.itemUnitsLabelField
            End Get
            Set
                Me.itemUnitsLabelField = value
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
        Public Property fromBins() As String
            Get
                Return Me.fromBinsField
            End Get
            Set
                Me.fromBinsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property toBins() As String
            Get
                Return Me.toBinsField
            End Get
            Set
                Me.toBinsField = value
            End Set
        End Property
    End Class
    
End Namespace
