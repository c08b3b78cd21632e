' Wraps currency entries for XmlSerializer: an array written as repeated currency elements with no
' wrapper element, plus a replaceAll attribute. That attribute is written only when it is False,
' because its declared default is True.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PromotionCodeCurrencyList
        
        Private currencyField() As PromotionCodeCurrency
        
        ''' <summary>
        ''' This initializer and DefaultValue(True) must stay equal. Changing only one would make a
        ''' new, untouched list emit a replaceAll attribute that it does not emit now.
        ''' </summary>
        Private replaceAllField As Boolean = True
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("currency")>  _
        Public Property currency() As PromotionCodeCurrency()
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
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
