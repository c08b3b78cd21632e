' Models a paycheck search result row for XmlSerializer. It holds the paycheck's own columns in
' basic plus joined employee and payroll item columns, each bound to a child element of the same
' name in the namespace declared on the class.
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
    Partial Public Class PaycheckSearchRow
        Inherits SearchRow
        
        Private basicField As PaycheckSearchRowBasic
        
        ''' <summary>
        ''' Employee columns joined to the paycheck, bound to the employeeJoin element; Nothing when
        ''' the response omits it.
        ''' </summary>
        Private employeeJoinField As EmployeeSearchRowBasic
        
        Private payrollItemJoinField As PayrollItemSearchRowBasic
        
        Public Property basic() As PaycheckSearchRowBasic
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
        
        ''' <summary>
        ''' Stores the reference unchanged. This row type has no custom join array, so this is the
        ''' last of its own serialized elements.
        ''' </summary>
        Public Property payrollItemJoin() As PayrollItemSearchRowBasic
            Get
                Return Me.payrollItemJoinField
            End Get
            Set
                Me.payrollItemJoinField = value
            End Set
        End Property
    End Class
    
End Namespace
