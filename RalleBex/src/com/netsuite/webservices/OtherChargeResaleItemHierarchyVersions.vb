' Holds one hierarchy-version entry for an other-charge resale item as a plain XML-serializable
' data object, with no logic beyond storing values. XmlSerializer maps each public property to an
' XML element in the given namespace. Each Boolean or Date value travels with a Specified flag
' that decides whether the value is written at all.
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
    Partial Public Class OtherChargeResaleItemHierarchyVersions
        
        Private isIncludedField As Boolean
        
        ''' <summary>
        ''' XmlSerializer writes isIncluded only while this flag is True, so setting isIncluded to
        ''' False without also setting the flag sends no element, just as leaving it unset would.
        ''' </summary>
        Private isIncludedFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reference-typed fields need no Specified flag, because a Nothing reference is simply
        ''' left out of the XML.
        ''' </summary>
        Private hierarchyVersionField As RecordRef
        
        Private startDateField As Date
        
        ''' <summary>
        ''' The Date fields default to Date.MinValue, so this flag is the only way to tell an unset
        ''' start date from a real one.
        ''' </summary>
        Private startDateFieldSpecified As Boolean
        
        Private endDateField As Date
        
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
                Return Me.isIncludedFieldSpecified
            End Get
            Set
                ' On deserialization XmlSerializer sets this to True when the element was present,
                ' so callers can check it to see whether the value came in the message.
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
                ' Start and end flags are independent, so an open-ended range is sent by
                ' specifying only startDate.
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hierarchyNode() As RecordRef
            Get
                Return Me.hierarchyNodeField
            End Get
            Set
                ' Like hierarchyVersion, assigning Nothing here omits the element.
                Me.hierarchyNodeField = value
            End Set
        End Property
    End Class
    
End Namespace
