' Represents one time bill search result row as an XmlSerializer-bound container. The basic
' property holds the time bill's own columns, each single-object join property holds columns from
' one joined record type, and customSearchJoin holds any number of custom joins. XmlSerializer
' maps each property to a same-named child element in declaration order. The accessors only store
' and return references, so any subset of joins may be present and the rest stay Nothing.
' employeeJoin and userJoin share a column type and are told apart only by element name.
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
    Partial Public Class TimeBillSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' The time bill's own columns, bound to the basic element; Nothing on a new instance.
        ''' </summary>
        Private basicField As TimeBillSearchRowBasic
        
        Private callJoinField As PhoneCallSearchRowBasic
        
        Private caseJoinField As SupportCaseSearchRowBasic
        
        Private chargeJoinField As ChargeSearchRowBasic
        
        ''' <summary>
        ''' Bound to the classJoin element, with its columns typed as ClassificationSearchRowBasic,
        ''' so the element name and the type name differ.
        ''' </summary>
        Private classJoinField As ClassificationSearchRowBasic
        
        Private customerJoinField As CustomerSearchRowBasic
        
        Private departmentJoinField As DepartmentSearchRowBasic
        
        ''' <summary>
        ''' employeeJoinField and userJoinField both hold EmployeeSearchRowBasic. Keep them apart,
        ''' because mixing them up compiles and silently moves columns to the other element.
        ''' </summary>
        Private employeeJoinField As EmployeeSearchRowBasic
        
        Private eventJoinField As CalendarEventSearchRowBasic
        
        ''' <summary>
        ''' One item join per row: the field holds a single ItemSearchRowBasic, not an array.
        ''' </summary>
        Private itemJoinField As ItemSearchRowBasic
        
        Private jobJoinField As JobSearchRowBasic
        
        Private locationJoinField As LocationSearchRowBasic
        
        ''' <summary>
        ''' projectTaskJoinField and projectTaskAssignmentJoinField are distinct fields with
        ''' distinct types, bound to different elements.
        ''' </summary>
        Private projectTaskJoinField As ProjectTaskSearchRowBasic
        
        Private projectTaskAssignmentJoinField As ProjectTaskAssignmentSearchRowBasic
        
        Private resourceAllocationJoinField As ResourceAllocationSearchRowBasic
        
        Private taskJoinField As TaskSearchRowBasic
        
        ''' <summary>
        ''' Joined time sheet columns; Nothing when the row has no timeSheetJoin element.
        ''' </summary>
        Private timeSheetJoinField As TimeSheetSearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        Private vendorJoinField As VendorSearchRowBasic
        
        ''' <summary>
        ''' Array field with no initializer, so it starts as Nothing, not as an empty array.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchRowBasic
        
        ''' <summary>
        ''' Accessor with no validation; assigning Nothing leaves the basic element out of the next
        ''' serialized output.
        ''' </summary>
        Public Property basic() As TimeBillSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property callJoin() As PhoneCallSearchRowBasic
            Get
                Return Me.callJoinField
            End Get
            Set
                Me.callJoinField = value
            End Set
        End Property
        
        Public Property caseJoin() As SupportCaseSearchRowBasic
            Get
                Return Me.caseJoinField
            End Get
            Set
                Me.caseJoinField = value
            End Set
        End Property
        
        Public Property chargeJoin() As ChargeSearchRowBasic
            Get
                Return Me.chargeJoinField
            End Get
            Set
                Me.chargeJoinField = value
            End Set
        End Property
        
        Public Property classJoin() As ClassificationSearchRowBasic
            Get
                Return Me.classJoinField
            End Get
            Set
                Me.classJoinField = value
            End Set
        End Property
        
        Public Property customerJoin() As CustomerSearchRowBasic
            Get
                Return Me.customerJoinField
            End Get
            Set
                Me.customerJoinField = value
            End Set
        End Property
        
        Public Property departmentJoin() As DepartmentSearchRowBasic
            Get
                Return Me.departmentJoinField
            End Get
            Set
                Me.departmentJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reads and writes only employeeJoinField; userJoin keeps its own value.
        ''' </summary>
        Public Property employeeJoin() As EmployeeSearchRowBasic
            Get
                Return Me.employeeJoinField
            End Get
            Set
                Me.employeeJoinField = value
            End Set
        End Property
        
        Public Property eventJoin() As CalendarEventSearchRowBasic
            Get
                Return Me.eventJoinField
            End Get
            Set
                Me.eventJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns the stored instance itself, so changes made through the result alter this row's
        ''' serialized output.
        ''' </summary>
        Public Property itemJoin() As ItemSearchRowBasic
            Get
                Return Me.itemJoinField
            End Get
            Set
                Me.itemJoinField = value
            End Set
        End Property
        
        Public Property jobJoin() As JobSearchRowBasic
            Get
                Return Me.jobJoinField
            End Get
            Set
                Me.jobJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Location columns joined to the time bill; Nothing unless set or deserialized from a
        ''' locationJoin element.
        ''' </summary>
        Public Property locationJoin() As LocationSearchRowBasic
            Get
                Return Me.locationJoinField
            End Get
            Set
                Me.locationJoinField = value
            End Set
        End Property
        
        Public Property projectTaskJoin() As ProjectTaskSearchRowBasic
            Get
                Return Me.projectTaskJoinField
            End Get
            Set
                Me.projectTaskJoinField = value
            End Set
        End Property
        
        Public Property projectTaskAssignmentJoin() As ProjectTaskAssignmentSearchRowBasic
            Get
                Return Me.projectTaskAssignmentJoinField
            End Get
            Set
                Me.projectTaskAssignmentJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Pure pass-through to resourceAllocationJoinField; the setter accepts Nothing, which
        ''' clears the join.
        ''' </summary>
        Public Property resourceAllocationJoin() As ResourceAllocationSearchRowBasic
            Get
                Return Me.resourceAllocationJoinField
            End Get
            Set
                Me.resourceAllocationJoinField = value
            End Set
        End Property
        
        Public Property taskJoin() As TaskSearchRowBasic
            Get
                Return Me.taskJoinField
            End Get
            Set
                Me.taskJoinField = value
            End Set
        End Property
        
        Public Property timeSheetJoin() As TimeSheetSearchRowBasic
            Get
                Return Me.timeSheetJoinField
            End Get
            Set
                Me.timeSheetJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of employeeJoin even though the types match. Setting both to one object
        ''' makes both elements serialize the same columns.
        ''' </summary>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Last single-object join in declaration order, so XmlSerializer writes vendorJoin just
        ''' before any customSearchJoin elements.
        ''' </summary>
        Public Property vendorJoin() As VendorSearchRowBasic
            Get
                Return Me.vendorJoinField
            End Get
            Set
                Me.vendorJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Repeated customSearchJoin siblings rather than a wrapped list. Two entries serialize as
        ''' two elements, and deserializing two such elements gives a two-item array in document
        ''' order.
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
