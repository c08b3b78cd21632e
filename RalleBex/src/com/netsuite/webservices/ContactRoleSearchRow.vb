' Wraps a contact role search result row as an XmlSerializer-bound type. Its basic property holds
' the row's own columns and its userJoin property holds the joined employee columns.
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
    Partial Public Class ContactRoleSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' No default is created, so basic reads as Nothing on a new instance until it is assigned
        ''' or deserialized.
        ''' </summary>
        Private basicField As ContactRoleSearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        Public Property basic() As ContactRoleSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stores the reference without validation or copying, so the same object may be shared
        ''' between rows.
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
