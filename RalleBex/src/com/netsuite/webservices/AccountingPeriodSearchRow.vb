' Carries one accounting period search result row as a plain XmlSerializer-bound object. Each of
' its properties maps to a same-named child element in the class's XML namespace. The accessors
' only store and return references, so they share no state with one another.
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
    Partial Public Class AccountingPeriodSearchRow
        Inherits SearchRow
        
        Private basicField As AccountingPeriodSearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        ''' <summary>
        ''' Holds the joined note columns; it is Nothing unless the serialized row includes a
        ''' userNotesJoin element.
        ''' </summary>
        Private userNotesJoinField As NoteSearchRowBasic
        
        Public Property basic() As AccountingPeriodSearchRowBasic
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
        ''' The setter keeps the caller's instance as it is, so later edits to that object show
        ''' through this row.
        ''' </summary>
        Public Property userNotesJoin() As NoteSearchRowBasic
            Get
                Return Me.userNotesJoinField
            End Get
            Set
                Me.userNotesJoinField = value
            End Set
        End Property
    End Class
    
End Namespace
