' Holds one location search result row for XmlSerializer. The basic property carries the
' location's columns, addressJoin and returnAddressJoin carry two separately joined address column
' sets, userJoin carries employee columns, and customSearchJoin carries repeated custom joins.
' Each property maps to a same-named child element, and members that are not set stay Nothing and
' are left out on output.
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
    Partial Public Class LocationSearchRow
        Inherits SearchRow
        
        Private basicField As LocationSearchRowBasic
        
        ''' <summary>
        ''' addressJoinField and returnAddressJoinField share AddressSearchRowBasic, so the compiler
        ''' cannot catch a value stored in the wrong one. Only the element name separates them in
        ''' the XML.
        ''' </summary>
        Private addressJoinField As AddressSearchRowBasic
        
        Private returnAddressJoinField As AddressSearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        Private customSearchJoinField() As CustomSearchRowBasic
        
        Public Property basic() As LocationSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property addressJoin() As AddressSearchRowBasic
            Get
                Return Me.addressJoinField
            End Get
            Set
                Me.addressJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reading it returns the exact instance that was set, not a copy. Sharing one object with
        ''' addressJoin therefore makes both elements serialize the same columns.
        ''' </summary>
        Public Property returnAddressJoin() As AddressSearchRowBasic
            Get
                Return Me.returnAddressJoinField
            End Get
            Set
                Me.returnAddressJoinField = value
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
