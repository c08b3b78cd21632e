' Holds one classification search result row for XmlSerializer, which reads and writes basic,
' userJoin and customSearchJoin as child elements named after the properties. Because the class is
' Partial, other declarations may extend it without touching these accessors.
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
    Partial Public Class ClassificationSearchRow
        Inherits SearchRow
        
        Private basicField As ClassificationSearchRowBasic
        
        ''' <summary>
        ''' Employee-typed join columns for the userJoin element; Nothing when the search did not
        ''' return that join.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        Private customSearchJoinField() As CustomSearchRowBasic
        
        Public Property basic() As ClassificationSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Without this attribute the array would be nested inside a wrapper element. With it, each
        ''' entry becomes a direct customSearchJoin child of the row.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchRowBasic()
            Get
                Return Me.customSearchJoinField
            End Get
            Set
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
End Namespace
