' Models a work-order-issue transaction as data that XmlSerializer writes and reads in the
' inventory transactions namespace. WorkOrderIssue carries header values and many RecordRef
' references, such as createdFrom, revision, manufacturingRouting and the start and end
' operations, and nests its component lines in WorkOrderIssueComponentList. Each
' WorkOrderIssueComponent holds an item reference, an operation sequence number, a quantity, a
' line number and an InventoryDetail. Properties only store fields; for every Date, Long and
' Double an XmlIgnore'd Specified flag alone decides whether the value is written. This list's
' replaceAll defaults to False, while the other line lists in these files default to True.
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
    Partial Public Class WorkOrderIssue
        Inherits Record
        
        ''' <summary>
        ''' A Date cannot be Nothing, so this always holds a value; createdDateFieldSpecified
        ''' decides whether it is sent.
        ''' </summary>
        Private createdDateField As Date
        
        ''' <summary>
        ''' XmlSerializer writes createdDate only while this is True and sets it True when the
        ''' element is present on read; a new object starts False.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        Private lastModifiedDateField As Date
        
        ''' <summary>
        ''' A record read without lastModifiedDate leaves this False and the date at its default, so
        ''' test the flag first.
        ''' </summary>
        Private lastModifiedDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' A reference object; Nothing omits customForm, and no form is chosen or checked in this
        ''' class.
        ''' </summary>
        Private customFormField As RecordRef
        
        Private tranIdField As String
        
        ''' <summary>
        ''' A header-level item reference, separate from the per-component item references on each
        ''' WorkOrderIssueComponent.
        ''' </summary>
        Private itemField As RecordRef
        
        ''' <summary>
        ''' A reference to another record held as a RecordRef; Nothing leaves createdFrom out, and
        ''' nothing here checks that the two records match.
        ''' </summary>
        Private createdFromField As RecordRef
        
        Private tranDateField As Date
        
        ''' <summary>
        ''' Setting tranDate without raising this flag sends no tranDate element, so set both
        ''' together.
        ''' </summary>
        Private tranDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Like the other references, written only when not Nothing; no period is derived from
        ''' tranDate here.
        ''' </summary>
        Private postingPeriodField As RecordRef
        
        Private memoField As String
        
        Private subsidiaryField As RecordRef
        
        Private departmentField As RecordRef
        
        ''' <summary>
        ''' Named classField because Class is a Visual Basic keyword; the bracketed [class] property
        ''' keeps the XML element name class.
        ''' </summary>
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' revision, manufacturingRouting, startOperation and endOperation are four independent
        ''' references; nothing here checks that they belong together or that the start comes before
        ''' the end.
        ''' </summary>
        Private revisionField As RecordRef
        
        Private manufacturingRoutingField As RecordRef
        
        Private startOperationField As RecordRef
        
        Private endOperationField As RecordRef
        
        ''' <summary>
        ''' Component lines reach the XML only through this wrapper, and Nothing sends none.
        ''' </summary>
        Private componentListField As WorkOrderIssueComponentList
        
        ''' <summary>
        ''' Serialized as customField children of a customFieldList element in the core platform
        ''' namespace, per the XmlArrayItem attribute on the property.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' internalId and externalId are attributes of the record element, omitted when Nothing.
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
                ' The brackets let the keyword Class serve as the property name, so the serializer
                ' writes a class element.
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
        Public Property manufacturingRouting() As RecordRef
            Get
                Return Me.manufacturingRoutingField
            End Get
            Set
                Me.manufacturingRoutingField = value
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
        Public Property componentList() As WorkOrderIssueComponentList
            Get
                Return Me.componentListField
            End Get
            Set
                Me.componentListField = value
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
    Partial Public Class WorkOrderIssueComponentList
        
        ''' <summary>
        ''' XmlElement("workOrderIssueComponent") writes each entry as a workOrderIssueComponent
        ''' element directly inside the list; two entries give two siblings, and an empty array
        ''' gives none.
        ''' </summary>
        Private workOrderIssueComponentField() As WorkOrderIssueComponent
        
        ''' <summary>
        ''' Starts False to match DefaultValue(false), unlike the True default on the other line
        ''' lists here. A new list writes no replaceAll attribute, setting True writes
        ''' replaceAll="true", and a list read without the attribute stays False. Keep the
        ''' initializer and DefaultValue equal.
        ''' </summary>
        Private replaceAllField As Boolean = false
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("workOrderIssueComponent")>  _
        Public Property workOrderIssueComponent() As WorkOrderIssueComponent()
            Get
                Return Me.workOrderIssueComponentField
            End Get
            Set
                Me.workOrderIssueComponentField = value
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class WorkOrderIssueComponent
        
        ''' <summary>
        ''' Each component names its own item by reference; Nothing leaves the item element out of
        ''' that component.
        ''' </summary>
        Private itemField As RecordRef
        
        ''' <summary>
        ''' Long mapped to xs:long and sent only with its flag: a component with
        ''' operationSequenceNumber = 10 and the flag False carries no sequence at all.
        ''' </summary>
        Private operationSequenceNumberField As Long
        
        Private operationSequenceNumberFieldSpecified As Boolean
        
        ''' <summary>
        ''' With quantityFieldSpecified the value 0 can be sent on purpose, while an unflagged
        ''' quantity of 4 is dropped, so zero and unset stay distinct.
        ''' </summary>
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' A nested InventoryDetail written as a child element when not Nothing; its inner layout
        ''' is InventoryDetail's own.
        ''' </summary>
        Private componentInventoryDetailField As InventoryDetail
        
        Private lineNumberField As Long
        
        ''' <summary>
        ''' XmlIgnore'd on its property and linked to lineNumber by the Specified suffix; renaming
        ''' either property breaks the pairing.
        ''' </summary>
        Private lineNumberFieldSpecified As Boolean
        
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
    
End Namespace
