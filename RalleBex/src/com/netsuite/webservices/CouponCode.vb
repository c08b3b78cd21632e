' Holds a record in the marketing lists namespace with a code string, references to two related
' records, a sent date, a used flag and a use count, all read and written through XmlSerializer.
' It derives from Record and keeps internalId and externalId as XML attributes. Value-typed
' members are written only when their Specified flags are True, and nothing is validated or
' computed.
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
    ''' XmlType puts this type in the marketing lists namespace, not the inventory transactions
    ''' namespace of the build and adjustment classes, so the two groups serialize under different
    ''' XML namespaces.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CouponCode
        Inherits Record
        
        Private promotionField As RecordRef
        
        Private codeField As String
        
        Private recipientField As RecordRef
        
        Private dateSentField As Date
        
        Private dateSentFieldSpecified As Boolean
        
        ''' <summary>
        ''' Boolean is a value type as well, so used = False and an unset used look identical;
        ''' usedSpecified decides whether a False is sent at all.
        ''' </summary>
        Private usedField As Boolean
        
        Private usedFieldSpecified As Boolean
        
        Private useCountField As Long
        
        Private useCountFieldSpecified As Boolean
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property promotion() As RecordRef
            Get
                Return Me.promotionField
            End Get
            Set
                Me.promotionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property code() As String
            Get
                ' Returns the stored text unchanged, with no trimming or case folding, so " ABC"
                ' and "abc" stay distinct values.
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recipient() As RecordRef
            Get
                Return Me.recipientField
            End Get
            Set
                Me.recipientField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property dateSent() As Date
            Get
                Return Me.dateSentField
            End Get
            Set
                Me.dateSentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dateSentSpecified() As Boolean
            Get
                Return Me.dateSentFieldSpecified
            End Get
            Set
                Me.dateSentFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property used() As Boolean
            Get
                Return Me.usedField
            End Get
            Set
                Me.usedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property usedSpecified() As Boolean
            Get
                Return Me.usedFieldSpecified
            End Get
            Set
                Me.usedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property useCount() As Long
            Get
                Return Me.useCountField
            End Get
            Set
                ' No check rejects a negative count: useCount = -1 is stored and, when
                ' useCountSpecified is True, serialized as -1.
                Me.useCountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property useCountSpecified() As Boolean
            Get
                Return Me.useCountFieldSpecified
            End Get
            Set
                Me.useCountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                ' Any text is accepted, and the class never compares internalId with externalId.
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
End Namespace
