' Holds a customer category search result row for XmlSerializer. The basic property holds the
' row's columns and userJoin holds the joined employee columns, each written as a same-named child
' element.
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
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class CustomerCategorySearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Nothing until it is assigned; XmlSerializer skips it on output in that state.
        ''' </summary>
        Private basicField As CustomerCategorySearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        Public Property basic() As CustomerCategorySearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The setter and getter share only the backing field, so the last assigned value wins and
        ''' no other member is affected.
        ''' </summary>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
End Namespace
