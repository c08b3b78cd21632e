' Holds the values of one component line for XmlSerializer: an item reference, quantities, a
' nested inventory detail, text fields and a line number, with no base class. Accessors only store
' and return fields, and each Double or Long member is written only when its ...Specified flag is
' True.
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
    ''' Unlike the record classes in this document, it does not derive from Record and has no
    ''' internalId or externalId attributes, so it cannot be passed where a Record is required.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class AssemblyComponent
        
        Private itemField As RecordRef
        
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        Private quantityOnHandField As Double
        
        Private quantityOnHandFieldSpecified As Boolean
        
        Private componentInventoryDetailField As InventoryDetail
        
        Private componentNumbersField As String
        
        Private binNumbersField As String
        
        ''' <summary>
        ''' lineNumber defaults to 0 and is written only when lineNumberSpecified is True, so a line
        ''' number of 0 can still be sent on purpose by setting the flag.
        ''' </summary>
        Private lineNumberField As Long
        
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
                ' After deserializing, False here means no quantity element was read, and the 0 in
                ' quantity is only the default.
                Return Me.quantityFieldSpecified
            End Get
            Set
                Me.quantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quantityOnHand() As Double
            Get
                Return Me.quantityOnHandField
            End Get
            Set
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
        Public Property componentInventoryDetail() As InventoryDetail
            Get
                Return Me.componentInventoryDetailField
            End Get
            Set
                Me.componentInventoryDetailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property componentNumbers() As String
            Get
                Return Me.componentNumbersField
            End Get
            Set
                Me.componentNumbersField = value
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
        Public Property lineNumber() As Long
            Get
                Return Me.lineNumberField
            End Get
            Set
                ' With Option Strict Off, a Double can be assigned here: lineNumber = 2.5 stores 2
                ' and 3.5 stores 4, because the implicit conversion rounds halves to the even
                ' whole number.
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
