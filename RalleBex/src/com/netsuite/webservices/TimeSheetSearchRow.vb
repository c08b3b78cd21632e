' Holds one time sheet search result row for XmlSerializer. The basic property carries the time
' sheet's columns; employeeJoin, timeBillJoin and timeEntryJoin carry columns from joined records;
' and customSearchJoin carries repeated custom joins. Each property maps to a same-named child
' element in declaration order. The accessors only store references, so members that are not set
' stay Nothing.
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
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:employees_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class TimeSheetSearchRow
        Inherits SearchRow
        
        Private basicField As TimeSheetSearchRowBasic
        
        Private employeeJoinField As EmployeeSearchRowBasic
        
        ''' <summary>
        ''' Typed as TimeBillSearchRowBasic; it holds one joined time bill's columns per row, not a
        ''' list.
        ''' </summary>
        Private timeBillJoinField As TimeBillSearchRowBasic
        
        ''' <summary>
        ''' timeBillJoinField and timeEntryJoinField use different column types, so the compiler
        ''' rejects storing one kind in the other.
        ''' </summary>
        Private timeEntryJoinField As TimeEntrySearchRowBasic
        
        Private customSearchJoinField() As CustomSearchRowBasic
        
        Public Property basic() As TimeSheetSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property employeeJoin() As EmployeeSearchRowBasic
            Get
                Return Me.employeeJoinField
            End Get
            Set
                Me.employeeJoinField = value
            End Set
        End Property
        
        Public Property timeBillJoin() As TimeBillSearchRowBasic
            Get
                Return Me.timeBillJoinField
            End Get
            Set
                Me.timeBillJoinField = value
            End Set
        End Property
        
        Public Property timeEntryJoin() As TimeEntrySearchRowBasic
            Get
                Return Me.timeEntryJoinField
            End Get
            Set
                Me.timeEntryJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each array item becomes its own customSearchJoin element, and an empty array and Nothing
        ''' both produce no elements.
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
