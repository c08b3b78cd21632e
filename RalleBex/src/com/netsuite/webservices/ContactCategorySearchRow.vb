' Describes a contact category search result row with two parts, the basic columns and the
' userJoin employee columns. XmlSerializer maps each part to a child element of the same name.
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
    Partial Public Class ContactCategorySearchRow
        Inherits SearchRow
        
        Private basicField As ContactCategorySearchRowBasic
        
        ''' <summary>
        ''' Unset unless the XML holds a userJoin element; members that are Nothing are left out
        ''' when the row is serialized.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        Public Property basic() As ContactCategorySearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain pass-through; assigning Nothing removes the join from the next serialized output.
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
