' Holds one deposit entry of a customer payment as a data object that the .NET XmlSerializer
' writes to and reads from the service's SOAP XML. Each value-type field is paired with a Boolean
' flag. The serializer writes that element only when its flag is True, and on reading it sets the
' flag True for each element it finds. Callers must set both the value and its flag, in either
' order, before sending. The two String fields have no flag: Nothing leaves them out.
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
    ''' The XmlType namespace makes the serializer read and write this type's elements only in that
    ''' schema namespace, so changing it stops elements from matching.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class CustomerPaymentDeposit

        Private applyField As Boolean

        ''' <summary>
        ''' Each Specified flag starts False, so a newly built object sends none of its value-type
        ''' elements until a flag is set.
        ''' </summary>
        Private applyFieldSpecified As Boolean

        ''' <summary>
        ''' doc and line are Long, so their default 0 looks the same as a real zero unless
        ''' docSpecified or lineSpecified is checked.
        ''' </summary>
        Private docField As Long

        Private docFieldSpecified As Boolean

        Private lineField As Long

        Private lineFieldSpecified As Boolean

        ''' <summary>
        ''' depositDate stays Date.MinValue when the element was absent from the XML, so read
        ''' depositDateSpecified before trusting it.
        ''' </summary>
        Private depositDateField As Date

        Private depositDateFieldSpecified As Boolean

        ''' <summary>
        ''' refNum has no Specified partner. The serializer leaves the element out when the value is
        ''' Nothing, and after reading it stays Nothing if the element was missing.
        ''' </summary>
        Private refNumField As String

        Private totalField As Double

        Private totalFieldSpecified As Boolean

        Private remainingField As Double

        Private remainingFieldSpecified As Boolean

        Private currencyField As String

        Private amountField As Double

        Private amountFieldSpecified As Boolean

        '''<remarks/>
        Public Property apply() As Boolean
            Get
                Return Me.applyField
            End Get
            Set(ByVal value As Boolean)
                Me.applyField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property applySpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag itself out of the XML. The serializer only checks it to
                ' decide whether apply is written.
                Return Me.applyFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.applyFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property doc() As Long
            Get
                Return Me.docField
            End Get
            Set(ByVal value As Long)
                Me.docField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property docSpecified() As Boolean
            Get
                Return Me.docFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.docFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property line() As Long
            Get
                Return Me.lineField
            End Get
            Set(ByVal value As Long)
                Me.lineField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property lineSpecified() As Boolean
            Get
                Return Me.lineFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.lineFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property depositDate() As Date
            Get
                Return Me.depositDateField
            End Get
            Set(ByVal value As Date)
                Me.depositDateField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property depositDateSpecified() As Boolean
            Get
                Return Me.depositDateFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.depositDateFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property refNum() As String
            Get
                Return Me.refNumField
            End Get
            Set(ByVal value As String)
                Me.refNumField = value
            End Set
        End Property

        '''<remarks/>
        Public Property total() As Double
            Get
                ' Setting total = 120.5 alone sends nothing for total, because totalSpecified must
                ' also be True. Setting the flag while total is still 0 sends an explicit 0.
                Return Me.totalField
            End Get
            Set(ByVal value As Double)
                Me.totalField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property totalSpecified() As Boolean
            Get
                Return Me.totalFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.totalFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property remaining() As Double
            Get
                Return Me.remainingField
            End Get
            Set(ByVal value As Double)
                Me.remainingField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property remainingSpecified() As Boolean
            Get
                Return Me.remainingFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.remainingFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property currency() As String
            Get
                Return Me.currencyField
            End Get
            Set(ByVal value As String)
                Me.currencyField = value
            End Set
        End Property

        '''<remarks/>
        Public Property amount() As Double
            Get
                ' amount works the same way: 0 with amountSpecified True sends an explicit zero,
                ' while amountSpecified False leaves the element out.
                Return Me.amountField
            End Get
            Set(ByVal value As Double)
                Me.amountField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property amountSpecified() As Boolean
            Get
                Return Me.amountFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                ' Clearing this flag after a read drops amount from any later write of the same
                ' object, even though amountField still holds the value.
                Me.amountFieldSpecified = value
            End Set
        End Property
    End Class


End Namespace
