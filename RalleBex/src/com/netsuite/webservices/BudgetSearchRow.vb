' Models a budget search result row with only a basic part and custom search joins, bound by
' XmlSerializer to child elements in the namespace set on the class.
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
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:financial_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class BudgetSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the row's own columns; XmlSerializer writes this element only when it is not
        ''' Nothing.
        ''' </summary>
        Private basicField As BudgetSearchRowBasic
        
        ''' <summary>
        ''' Left as Nothing when no customSearchJoin element arrives, so code that iterates it needs
        ''' a null check.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchRowBasic
        
        Public Property basic() As BudgetSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Three entries serialize as three sibling customSearchJoin elements with no enclosing
        ''' list element.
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
