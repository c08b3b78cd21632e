' Models an inventory-transfer transaction as plain data that XmlSerializer writes and reads in
' the inventory transactions namespace. InventoryTransfer holds header dates, text and RecordRef
' references, including separate location and transferLocation references along with department,
' class, subsidiary and posting period. It wraps its lines in InventoryTransferInventoryList.
' Properties store and return fields without checks. Each Date is written only while its
' XmlIgnore'd Specified flag is True, and each reference or string is omitted when Nothing.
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
    Partial Public Class InventoryTransfer
        Inherits Record
        
        ''' <summary>
        ''' Holds Date's default until set, and goes into the XML only when
        ''' createdDateFieldSpecified is True.
        ''' </summary>
        Private createdDateField As Date
        
        ''' <summary>
        ''' XmlSerializer writes createdDate only while this is True and sets it True on reading the
        ''' element; it starts False.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        Private lastModifiedDateField As Date
        
        Private lastModifiedDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' A tranDate read from XML is meaningful only if tranDateFieldSpecified came back True;
        ''' otherwise this holds Date's default.
        ''' </summary>
        Private tranDateField As Date
        
        Private tranDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' A reference object, not a date or a number; Nothing leaves postingPeriod out of the XML.
        ''' </summary>
        Private postingPeriodField As RecordRef
        
        Private tranIdField As String
        
        Private memoField As String
        
        ''' <summary>
        ''' location and transferLocation are independent fields, and nothing here checks that
        ''' either is set or that the two differ.
        ''' </summary>
        Private locationField As RecordRef
        
        Private transferLocationField As RecordRef
        
        Private departmentField As RecordRef
        
        ''' <summary>
        ''' Named classField because Class is a Visual Basic keyword; the bracketed [class] property
        ''' lets the XML element still be called class.
        ''' </summary>
        Private classField As RecordRef
        
        Private subsidiaryField As RecordRef
        
        ''' <summary>
        ''' Lines go out only through this wrapper, which carries both the inventory array and the
        ''' replaceAll attribute; Nothing sends no lines.
        ''' </summary>
        Private inventoryListField As InventoryTransferInventoryList
        
        ''' <summary>
        ''' The XmlArrayItem attribute writes this as customField children of a customFieldList
        ''' element, in the core platform namespace.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' internalId and externalId become attributes of the record element; either one is omitted
        ''' when Nothing.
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
        Public Property tranId() As String
            Get
                Return Me.tranIdField
            End Get
            Set
                Me.tranIdField = value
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
        Public Property transferLocation() As RecordRef
            Get
                Return Me.transferLocationField
            End Get
            Set
                Me.transferLocationField = value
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
                ' Brackets escape the keyword so the property can be named class; callers refer to
                ' it as [class] in Visual Basic.
                Return Me.classField
            End Get
            Set
                Me.classField = value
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
        Public Property inventoryList() As InventoryTransferInventoryList
            Get
                Return Me.inventoryListField
            End Get
            Set
                Me.inventoryListField = value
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
    Partial Public Class InventoryTransferInventoryList
        
        ''' <summary>
        ''' XmlElement("inventory") writes each entry as its own inventory element directly inside
        ''' the list, with no extra wrapper; an empty array writes no lines.
        ''' </summary>
        Private inventoryField() As InventoryTransferInventory
        
        ''' <summary>
        ''' Kept equal to DefaultValue(true): the serializer omits replaceAll while it is True and
        ''' writes replaceAll="false" only after it is set False, and an incoming list without the
        ''' attribute reads back as True.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("inventory")>  _
        Public Property inventory() As InventoryTransferInventory()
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
    
End Namespace
