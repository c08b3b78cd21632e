' Defines XML-serializable carriers for the hierarchy versions attached to a non-inventory resale
' item. NonInventoryResaleItemHierarchyVersionsList wraps an array of
' NonInventoryResaleItemHierarchyVersions entries plus a replaceAll attribute. Each entry pairs an
' inclusion flag and a start/end date range with two RecordRef references. Value-typed members
' follow XmlSerializer's Specified convention: a companion Boolean decides whether the element is
' written, and the serializer sets that Boolean when it reads the element. The classes only store
' field values, so no call order is required.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class NonInventoryResaleItemHierarchyVersionsList
        
        ''' <summary>
        ''' Serialized as repeated sibling elements named nonInventoryResaleItemHierarchyVersions
        ''' with no wrapper element; a Nothing array writes no entries at all.
        ''' </summary>
        Private nonInventoryResaleItemHierarchyVersionsField() As NonInventoryResaleItemHierarchyVersions
        
        ''' <summary>
        ''' Starts True to match DefaultValueAttribute(true): the serializer omits the attribute
        ''' while the value is True, so only False ever appears in the XML, and a missing attribute
        ''' on read leaves this initializer's True in place.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("nonInventoryResaleItemHierarchyVersions")>  _
        Public Property nonInventoryResaleItemHierarchyVersions() As NonInventoryResaleItemHierarchyVersions()
            Get
                Return Me.nonInventoryResaleItemHierarchyVersionsField
            End Get
            Set
                Me.nonInventoryResaleItemHierarchyVersionsField = value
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class NonInventoryResaleItemHierarchyVersions
        
        Private isIncludedField As Boolean
        
        ''' <summary>
        ''' Paired with isIncludedField: unless this is True the isIncluded element is not written,
        ''' so assigning isIncluded = False alone sends nothing rather than an explicit False.
        ''' </summary>
        Private isIncludedFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reference-typed, so it needs no Specified flag: Nothing simply leaves the element out.
        ''' </summary>
        Private hierarchyVersionField As RecordRef
        
        Private startDateField As Date
        
        ''' <summary>
        ''' Must be set True along with startDate, otherwise the assigned Date is held but never
        ''' serialized.
        ''' </summary>
        Private startDateFieldSpecified As Boolean
        
        Private endDateField As Date
        
        ''' <summary>
        ''' Works like startDateFieldSpecified; if only one of the two flags is True, only that date
        ''' is sent.
        ''' </summary>
        Private endDateFieldSpecified As Boolean
        
        Private hierarchyNodeField As RecordRef
        
        '''<remarks/>
        Public Property isIncluded() As Boolean
            Get
                Return Me.isIncludedField
            End Get
            Set
                Me.isIncludedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isIncludedSpecified() As Boolean
            Get
                ' XmlIgnore keeps this flag out of the XML, so it only controls whether isIncluded
                ' is written.
                Return Me.isIncludedFieldSpecified
            End Get
            Set
                Me.isIncludedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hierarchyVersion() As RecordRef
            Get
                Return Me.hierarchyVersionField
            End Get
            Set
                Me.hierarchyVersionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property startDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
                Me.startDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property startDateSpecified() As Boolean
            Get
                Return Me.startDateFieldSpecified
            End Get
            Set
                Me.startDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property endDateSpecified() As Boolean
            Get
                Return Me.endDateFieldSpecified
            End Get
            Set
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hierarchyNode() As RecordRef
            Get
                Return Me.hierarchyNodeField
            End Get
            Set
                Me.hierarchyNodeField = value
            End Set
        End Property
    End Class
    
End Namespace
