' Defines the XML-serializable data types exchanged with a remote SOAP web service: phone-call,
' task and calendar-event searches, session and role data, password changes and per-request SOAP
' headers, plus the event-argument types that carry results of asynchronous calls. Every class
' only holds data: each public property reads and writes one private backing field with no checks.
' XmlSerializer maps the properties to elements or attributes in the namespace named by each
' class's XmlType attribute. Search wrappers nest criteria objects, which hold per-record filter
' objects. Header classes derive from SoapHeader so the client protocol can send them beside the
' body. Optional value-typed members rely on paired Specified flags that a caller must set before
' serialization.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' Wraps a PhoneCallSearch criteria object and a PhoneCallSearchRow columns object under the
    ''' SearchRecord base, with two optional string attributes. The class name and the XmlType
    ''' namespace together set the qualified XML type name that is written and read for this class,
    ''' so changing either one changes the wire format.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:scheduling_2023_2.activities.webservices.netsuite.com")>  _
    Public Class PhoneCallSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Holds the nested criteria object; when left Nothing, XmlSerializer writes no criteria
        ''' element.
        ''' </summary>
        Private criteriaField As PhoneCallSearch
        
        ''' <summary>
        ''' Same rule as criteria: a Nothing value means no columns element is written, and on read
        ''' the field stays Nothing if the element is absent.
        ''' </summary>
        Private columnsField As PhoneCallSearchRow
        
        ''' <summary>
        ''' Written as an XML attribute on this element rather than as a child element, because of
        ''' the XmlAttribute on its property; a Nothing value writes no attribute.
        ''' </summary>
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        Public Property criteria() As PhoneCallSearch
            Get
                ' Returns the stored reference itself, not a copy, so edits made through the
                ' returned PhoneCallSearch change what this wrapper later serializes.
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        Public Property columns() As PhoneCallSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The two saved-search identifiers are independent. The class does not check whether one,
        ''' both or neither is set, so any combination reaches the serializer unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Groups one basic filter for the call record with optional filters on related records. Each
    ''' join property holds a *SearchBasic object, and XmlSerializer writes only the non-Nothing
    ''' ones, each under its property name as the element name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:scheduling_2023_2.activities.webservices.netsuite.com")>  _
    Public Class PhoneCallSearch
        Inherits SearchRecord
        
        Private basicField As PhoneCallSearchBasic
        
        Private caseJoinField As SupportCaseSearchBasic
        
        Private companyCustomerJoinField As CustomerSearchBasic
        
        Private contactJoinField As ContactSearchBasic
        
        ''' <summary>
        ''' Shares the EmployeeSearchBasic type with userJoin. On the wire the two are told apart
        ''' only by element name, so putting a filter in the wrong property quietly applies it to
        ''' the other join.
        ''' </summary>
        Private employeeJoinField As EmployeeSearchBasic
        
        Private fileJoinField As FileSearchBasic
        
        Private opportunityJoinField As OpportunitySearchBasic
        
        Private originatingLeadJoinField As OriginatingLeadSearchBasic
        
        Private participantJoinField As EntitySearchBasic
        
        Private transactionJoinField As TransactionSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        Private userNotesJoinField As NoteSearchBasic
        
        ''' <summary>
        ''' Backing array for customSearchJoin; it is Nothing until assigned, and the serializer
        ''' replaces it with a fresh array on read.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin
        
        Public Property basic() As PhoneCallSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property caseJoin() As SupportCaseSearchBasic
            Get
                Return Me.caseJoinField
            End Get
            Set
                Me.caseJoinField = value
            End Set
        End Property
        
        Public Property companyCustomerJoin() As CustomerSearchBasic
            Get
                Return Me.companyCustomerJoinField
            End Get
            Set
                Me.companyCustomerJoinField = value
            End Set
        End Property
        
        Public Property contactJoin() As ContactSearchBasic
            Get
                Return Me.contactJoinField
            End Get
            Set
                Me.contactJoinField = value
            End Set
        End Property
        
        Public Property employeeJoin() As EmployeeSearchBasic
            Get
                Return Me.employeeJoinField
            End Get
            Set
                Me.employeeJoinField = value
            End Set
        End Property
        
        Public Property fileJoin() As FileSearchBasic
            Get
                Return Me.fileJoinField
            End Get
            Set
                Me.fileJoinField = value
            End Set
        End Property
        
        Public Property opportunityJoin() As OpportunitySearchBasic
            Get
                Return Me.opportunityJoinField
            End Get
            Set
                Me.opportunityJoinField = value
            End Set
        End Property
        
        Public Property originatingLeadJoin() As OriginatingLeadSearchBasic
            Get
                Return Me.originatingLeadJoinField
            End Get
            Set
                Me.originatingLeadJoinField = value
            End Set
        End Property
        
        Public Property participantJoin() As EntitySearchBasic
            Get
                Return Me.participantJoinField
            End Get
            Set
                Me.participantJoinField = value
            End Set
        End Property
        
        Public Property transactionJoin() As TransactionSearchBasic
            Get
                Return Me.transactionJoinField
            End Get
            Set
                Me.transactionJoinField = value
            End Set
        End Property
        
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
        
        Public Property userNotesJoin() As NoteSearchBasic
            Get
                Return Me.userNotesJoinField
            End Get
            Set
                Me.userNotesJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Flattens the array into repeated sibling customSearchJoin elements with no wrapper
        ''' element. For example, an array of three entries writes three customSearchJoin elements,
        ''' and Nothing or an empty array writes none. On read, the array length equals the number
        ''' of such elements found.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchJoin()
            Get
                ' Hands out the stored array itself, so assigning into its slots changes this
                ' object's serialized joins without calling the setter.
                Return Me.customSearchJoinField
            End Get
            Set
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same wrapper shape as PhoneCallSearchAdvanced, for tasks: criteria is a TaskSearch, columns
    ''' is a TaskSearchRow, and the two saved-search strings are likewise written as attributes and
    ''' omitted when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:scheduling_2023_2.activities.webservices.netsuite.com")>  _
    Public Class TaskSearchAdvanced
        Inherits SearchRecord
        
        Private criteriaField As TaskSearch
        
        Private columnsField As TaskSearchRow
        
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        Public Property criteria() As TaskSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        Public Property columns() As TaskSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Follows the PhoneCallSearch pattern, with three joins that the phone-call criteria lacks:
    ''' assignedJoin, jobJoin and timeJoin. XmlSerializer writes child elements in property
    ''' declaration order, so reordering the properties changes the element order sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:scheduling_2023_2.activities.webservices.netsuite.com")>  _
    Public Class TaskSearch
        Inherits SearchRecord
        
        Private basicField As TaskSearchBasic
        
        ''' <summary>
        ''' This is one of three EmployeeSearchBasic slots in this class, alongside employeeJoin and
        ''' userJoin; only the element name separates them.
        ''' </summary>
        Private assignedJoinField As EmployeeSearchBasic
        
        Private caseJoinField As SupportCaseSearchBasic
        
        Private companyCustomerJoinField As CustomerSearchBasic
        
        Private contactJoinField As ContactSearchBasic
        
        Private employeeJoinField As EmployeeSearchBasic
        
        Private fileJoinField As FileSearchBasic
        
        Private jobJoinField As JobSearchBasic
        
        Private opportunityJoinField As OpportunitySearchBasic
        
        Private originatingLeadJoinField As OriginatingLeadSearchBasic
        
        ''' <summary>
        ''' Holds a TimeBillSearchBasic filter; like every other join here, it is skipped entirely
        ''' on write when Nothing.
        ''' </summary>
        Private timeJoinField As TimeBillSearchBasic
        
        Private transactionJoinField As TransactionSearchBasic
        
        Private userJoinField As EmployeeSearchBasic
        
        Private userNotesJoinField As NoteSearchBasic
        
        ''' <summary>
        ''' Serialized through the XmlElement mapping on customSearchJoin below, as repeated sibling
        ''' elements without a wrapper.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin
        
        Public Property basic() As TaskSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property assignedJoin() As EmployeeSearchBasic
            Get
                Return Me.assignedJoinField
            End Get
            Set
                Me.assignedJoinField = value
            End Set
        End Property
        
        Public Property caseJoin() As SupportCaseSearchBasic
            Get
                Return Me.caseJoinField
            End Get
            Set
                Me.caseJoinField = value
            End Set
        End Property
        
        Public Property companyCustomerJoin() As CustomerSearchBasic
            Get
                Return Me.companyCustomerJoinField
            End Get
            Set
                Me.companyCustomerJoinField = value
            End Set
        End Property
        
        Public Property contactJoin() As ContactSearchBasic
            Get
                Return Me.contactJoinField
            End Get
            Set
                Me.contactJoinField = value
            End Set
        End Property
        
        Public Property employeeJoin() As EmployeeSearchBasic
            Get
                Return Me.employeeJoinField
            End Get
            Set
                Me.employeeJoinField = value
            End Set
        End Property
        
        Public Property fileJoin() As FileSearchBasic
            Get
                Return Me.fileJoinField
            End Get
            Set
                Me.fileJoinField = value
            End Set
        End Property
        
        Public Property jobJoin() As JobSearchBasic
            Get
                Return Me.jobJoinField
            End Get
            Set
                Me.jobJoinField = value
            End Set
        End Property
        
        Public Property opportunityJoin() As OpportunitySearchBasic
            Get
                Return Me.opportunityJoinField
            End Get
            Set
                Me.opportunityJoinField = value
            End Set
        End Property
        
        Public Property originatingLeadJoin() As OriginatingLeadSearchBasic
            Get
                Return Me.originatingLeadJoinField
            End Get
            Set
                Me.originatingLeadJoinField = value
            End Set
        End Property
        
        Public Property timeJoin() As TimeBillSearchBasic
            Get
                Return Me.timeJoinField
            End Get
            Set
                Me.timeJoinField = value
            End Set
        End Property
        
        Public Property transactionJoin() As TransactionSearchBasic
            Get
                Return Me.transactionJoinField
            End Get
            Set
                Me.transactionJoinField = value
            End Set
        End Property
        
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
        
        Public Property userNotesJoin() As NoteSearchBasic
            Get
                Return Me.userNotesJoinField
            End Get
            Set
                Me.userNotesJoinField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchJoin()
            Get
                Return Me.customSearchJoinField
            End Get
            Set
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Third search wrapper with the same four members: a CalendarEventSearch criteria object, a
    ''' CalendarEventSearchRow columns object and two optional attribute strings, all stored without
    ''' validation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:scheduling_2023_2.activities.webservices.netsuite.com")>  _
    Public Class CalendarEventSearchAdvanced
        Inherits SearchRecord
        
        Private criteriaField As CalendarEventSearch
        
        Private columnsField As CalendarEventSearchRow
        
        ''' <summary>
        ''' Like the other wrappers, it is emitted as an attribute only when not Nothing.
        ''' </summary>
        Private savedSearchIdField As String
        
        Private savedSearchScriptIdField As String
        
        Public Property criteria() As CalendarEventSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        Public Property columns() As CalendarEventSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Derives from SearchRecordBasic rather than SearchRecord and lives in a different XML
    ''' namespace from the search classes above. Its single filter is the RecordRef held in groupId,
    ''' written as a groupId element only when set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GroupMemberSearchBasic
        Inherits SearchRecordBasic
        
        Private groupIdField As RecordRef
        
        Public Property groupId() As RecordRef
            Get
                Return Me.groupIdField
            End Get
            Set
                Me.groupIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Stand-alone holder with no base type that pairs a RecordRef code with a free-text memo.
    ''' Either may be Nothing, and then its element is omitted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class DeletionReason
        
        Private deletionReasonCodeField As RecordRef
        
        Private deletionReasonMemoField As String
        
        Public Property deletionReasonCode() As RecordRef
            Get
                Return Me.deletionReasonCodeField
            End Get
            Set
                Me.deletionReasonCodeField = value
            End Set
        End Property
        
        Public Property deletionReasonMemo() As String
            Get
                Return Me.deletionReasonMemoField
            End Get
            Set
                Me.deletionReasonMemoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes one role entry: a RecordRef plus three flags. Each flag is a non-nullable Boolean,
    ''' so its paired Specified property is the only way to tell an absent value apart from False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class WsRole
        
        Private roleField As RecordRef
        
        ''' <summary>
        ''' Starts False. After a read it is still False both when the element was absent and when
        ''' it said false, so check isDefaultSpecified to tell the two apart.
        ''' </summary>
        Private isDefaultField As Boolean
        
        Private isDefaultFieldSpecified As Boolean
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private isLoggedInRoleField As Boolean
        
        Private isLoggedInRoleFieldSpecified As Boolean
        
        Public Property role() As RecordRef
            Get
                Return Me.roleField
            End Get
            Set
                Me.roleField = value
            End Set
        End Property
        
        Public Property isDefault() As Boolean
            Get
                Return Me.isDefaultField
            End Get
            Set
                Me.isDefaultField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer treats a Boolean named after isDefault with the Specified suffix as the
        ''' presence switch for isDefault. On write, isDefault is emitted only when this is True; on
        ''' read, it becomes True when the element appears. XmlIgnore keeps the switch itself off
        ''' the wire. Example: isDefault = True with isDefaultSpecified = False writes no isDefault
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isDefaultSpecified() As Boolean
            Get
                Return Me.isDefaultFieldSpecified
            End Get
            Set
                Me.isDefaultFieldSpecified = value
            End Set
        End Property
        
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same presence rule for isInactive: without this set to True, even a True isInactive
        ''' value is not written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property
        
        Public Property isLoggedInRole() As Boolean
            Get
                Return Me.isLoggedInRoleField
            End Get
            Set
                Me.isLoggedInRoleField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Presence switch for isLoggedInRole; after a read, True here is the only evidence that
        ''' the element was actually present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isLoggedInRoleSpecified() As Boolean
            Get
                Return Me.isLoggedInRoleFieldSpecified
            End Get
            Set
                Me.isLoggedInRoleFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Result shape that the change-password and change-email completion arguments below cast their
    ''' first result to. It carries a status, a user RecordRef and a list of roles.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:messages_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SessionResponse
        
        Private statusField As Status
        
        Private userIdField As RecordRef
        
        Private wsRoleListField() As WsRole
        
        ''' <summary>
        ''' Overrides the element namespace so that status is written and read in the core
        ''' namespace, even though this class sits in the messages namespace. Removing the override
        ''' would move status into the class's own namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property userId() As RecordRef
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Writes one wsRoleList wrapper element in the core namespace, with one wsRole child per
        ''' array entry; for example, two roles give a wrapper with two wsRole children. IsNullable
        ''' False means no xsi:nil marker is written for Nothing entries, and a Nothing array writes
        ''' no wrapper at all.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com"),  _
         System.Xml.Serialization.XmlArrayItemAttribute("wsRole", IsNullable:=false)>  _
        Public Property wsRoleList() As WsRole()
            Get
                Return Me.wsRoleListField
            End Get
            Set
                Me.wsRoleListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries three password strings. No comparison, length check or trimming happens here, so
    ''' whatever the caller sets is serialized as is, and Nothing omits that element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class ChangePassword
        
        Private currentPasswordField As String
        
        Private newPasswordField As String
        
        ''' <summary>
        ''' Kept separate from newPassword; nothing in this class makes the two match.
        ''' </summary>
        Private newPassword2Field As String
        
        Public Property currentPassword() As String
            Get
                Return Me.currentPasswordField
            End Get
            Set
                Me.currentPasswordField = value
            End Set
        End Property
        
        Public Property newPassword() As String
            Get
                Return Me.newPasswordField
            End Get
            Set
                Me.newPasswordField = value
            End Set
        End Property
        
        Public Property newPassword2() As String
            Get
                Return Me.newPassword2Field
            End Get
            Set
                Me.newPassword2Field = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Maps to an element whose text content is Value and whose algorithm attribute names the
    ''' method; TokenPassport holds one of these as its signature.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class TokenPassportSignature
        
        Private algorithmField As String
        
        Private valueField As String
        
        ''' <summary>
        ''' Serialized as an attribute on the signature element; Nothing omits the attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property algorithm() As String
            Get
                Return Me.algorithmField
            End Get
            Set
                Me.algorithmField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Makes Value the element's inner text instead of a child element. A class may map only
        ''' one member to XmlText, so adding a second text-mapped property would make XmlSerializer
        ''' reject the type.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' SOAP header written as a partnerInfo root element in the messages namespace. Deriving from
    ''' SoapHeader lets the web-services client protocol place it in the envelope header. Its one
    ''' string is omitted when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:messages_2023_2.platform.webservices.netsuite.com"),  _
     System.Xml.Serialization.XmlRootAttribute("partnerInfo", Namespace:="urn:messages_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
    Public Class PartnerInfo
        Inherits System.Web.Services.Protocols.SoapHeader
        
        Private partnerIdField As String
        
        Public Property partnerId() As String
            Get
                Return Me.partnerIdField
            End Get
            Set
                Me.partnerIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' SOAP header whose XML type is declared in the core namespace while its root element
    ''' tokenPassport sits in the messages namespace; altering either attribute changes what is
    ''' sent. It groups account, key, token, nonce, timestamp and a nested signature element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com"),  _
     System.Xml.Serialization.XmlRootAttribute("tokenPassport", Namespace:="urn:messages_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
    Public Class TokenPassport
        Inherits System.Web.Services.Protocols.SoapHeader
        
        Private accountField As String
        
        Private consumerKeyField As String
        
        Private tokenField As String
        
        ''' <summary>
        ''' This class neither generates nor checks the nonce; whatever string the caller assigns is
        ''' sent unchanged.
        ''' </summary>
        Private nonceField As String
        
        ''' <summary>
        ''' A Long with no Specified companion, so it is always written; an instance whose timestamp
        ''' was never set sends 0. No unit or epoch is enforced here.
        ''' </summary>
        Private timestampField As Long
        
        ''' <summary>
        ''' Nested TokenPassportSignature; a Nothing value omits the signature element, and nothing
        ''' in this class computes it from the other fields.
        ''' </summary>
        Private signatureField As TokenPassportSignature
        
        Public Property account() As String
            Get
                Return Me.accountField
            End Get
            Set
                Me.accountField = value
            End Set
        End Property
        
        Public Property consumerKey() As String
            Get
                Return Me.consumerKeyField
            End Get
            Set
                Me.consumerKeyField = value
            End Set
        End Property
        
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
        
        Public Property nonce() As String
            Get
                Return Me.nonceField
            End Get
            Set
                Me.nonceField = value
            End Set
        End Property
        
        Public Property timestamp() As Long
            Get
                Return Me.timestampField
            End Get
            Set
                Me.timestampField = value
            End Set
        End Property
        
        Public Property signature() As TokenPassportSignature
            Get
                Return Me.signatureField
            End Get
            Set
                Me.signatureField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' SOAP header holding a single nsId string, written under the documentInfo root element and
    ''' omitted from the header body when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:messages_2023_2.platform.webservices.netsuite.com"),  _
     System.Xml.Serialization.XmlRootAttribute("documentInfo", Namespace:="urn:messages_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
    Public Class DocumentInfo
        Inherits System.Web.Services.Protocols.SoapHeader
        
        Private nsIdField As String
        
        Public Property nsId() As String
            Get
                Return Me.nsIdField
            End Get
            Set
                Me.nsIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' SOAP header tuning search results with two Boolean switches that default to True and an
    ''' optional page size.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:messages_2023_2.platform.webservices.netsuite.com"),  _
     System.Xml.Serialization.XmlRootAttribute("searchPreferences", Namespace:="urn:messages_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
    Public Class SearchPreferences
        Inherits System.Web.Services.Protocols.SoapHeader
        
        Private bodyFieldsOnlyField As Boolean
        
        Private returnSearchColumnsField As Boolean
        
        Private pageSizeField As Integer
        
        Private pageSizeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Starts both flags at True to match the DefaultValue(True) declared on them. The
        ''' deserializer also runs this constructor, so a header read without those elements ends up
        ''' True, which is what their omission on write means.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Without this start value, a header received without bodyFieldsOnly would read as
            ' False even though the sender left it True.
            Me.bodyFieldsOnlyField = true
            Me.returnSearchColumnsField = true
        End Sub
        
        ''' <summary>
        ''' Because of DefaultValue(True), XmlSerializer omits bodyFieldsOnly while it is True and
        ''' writes it only when False. Example: leave it True and no element goes out; set it False
        ''' and bodyFieldsOnly false is written.
        ''' </summary>
        <System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property bodyFieldsOnly() As Boolean
            Get
                Return Me.bodyFieldsOnlyField
            End Get
            Set
                Me.bodyFieldsOnlyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same default rule as bodyFieldsOnly: only a False value produces a returnSearchColumns
        ''' element.
        ''' </summary>
        <System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property returnSearchColumns() As Boolean
            Get
                Return Me.returnSearchColumnsField
            End Get
            Set
                Me.returnSearchColumnsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer that defaults to 0 and is sent only when pageSizeSpecified is True, so setting
        ''' pageSize = 50 alone sends no page size. No range is enforced here.
        ''' </summary>
        Public Property pageSize() As Integer
            Get
                Return Me.pageSizeField
            End Get
            Set
                Me.pageSizeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Presence switch for pageSize; after a read it is True only if a pageSize element was
        ''' present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pageSizeSpecified() As Boolean
            Get
                Return Me.pageSizeFieldSpecified
            End Get
            Set
                Me.pageSizeFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' SOAP header holding five optional Boolean switches, each paired with a Specified flag. A
    ''' fresh instance has every flag False and so writes an empty preferences element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:messages_2023_2.platform.webservices.netsuite.com"),  _
     System.Xml.Serialization.XmlRootAttribute("preferences", Namespace:="urn:messages_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
    Public Class Preferences
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Example: warningAsError = True with warningAsErrorSpecified left False sends nothing.
        ''' Setting both to True sends warningAsError true, and Specified True with the value False
        ''' sends an explicit false.
        ''' </summary>
        Private warningAsErrorField As Boolean
        
        Private warningAsErrorFieldSpecified As Boolean
        
        Private disableMandatoryCustomFieldValidationField As Boolean
        
        Private disableMandatoryCustomFieldValidationFieldSpecified As Boolean
        
        Private disableSystemNotesForCustomFieldsField As Boolean
        
        Private disableSystemNotesForCustomFieldsFieldSpecified As Boolean
        
        Private ignoreReadOnlyFieldsField As Boolean
        
        Private ignoreReadOnlyFieldsFieldSpecified As Boolean
        
        Private runServerSuiteScriptAndTriggerWorkflowsField As Boolean
        
        Private runServerSuiteScriptAndTriggerWorkflowsFieldSpecified As Boolean
        
        Public Property warningAsError() As Boolean
            Get
                Return Me.warningAsErrorField
            End Get
            Set
                Me.warningAsErrorField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Controls whether warningAsError appears on the wire; XmlIgnore stops this switch from
        ''' being serialized itself.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property warningAsErrorSpecified() As Boolean
            Get
                Return Me.warningAsErrorFieldSpecified
            End Get
            Set
                Me.warningAsErrorFieldSpecified = value
            End Set
        End Property
        
        Public Property disableMandatoryCustomFieldValidation() As Boolean
            Get
                Return Me.disableMandatoryCustomFieldValidationField
            End Get
            Set
                Me.disableMandatoryCustomFieldValidationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Presence switch for disableMandatoryCustomFieldValidation, following the same write and
        ''' read rule as warningAsErrorSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property disableMandatoryCustomFieldValidationSpecified() As Boolean
            Get
                Return Me.disableMandatoryCustomFieldValidationFieldSpecified
            End Get
            Set
                Me.disableMandatoryCustomFieldValidationFieldSpecified = value
            End Set
        End Property
        
        Public Property disableSystemNotesForCustomFields() As Boolean
            Get
                Return Me.disableSystemNotesForCustomFieldsField
            End Get
            Set
                Me.disableSystemNotesForCustomFieldsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Presence switch for disableSystemNotesForCustomFields; it must be True for either value
        ''' of that flag to be sent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property disableSystemNotesForCustomFieldsSpecified() As Boolean
            Get
                Return Me.disableSystemNotesForCustomFieldsFieldSpecified
            End Get
            Set
                Me.disableSystemNotesForCustomFieldsFieldSpecified = value
            End Set
        End Property
        
        Public Property ignoreReadOnlyFields() As Boolean
            Get
                Return Me.ignoreReadOnlyFieldsField
            End Get
            Set
                Me.ignoreReadOnlyFieldsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Presence switch for ignoreReadOnlyFields; after a read, it shows whether the element
        ''' actually arrived.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ignoreReadOnlyFieldsSpecified() As Boolean
            Get
                Return Me.ignoreReadOnlyFieldsFieldSpecified
            End Get
            Set
                Me.ignoreReadOnlyFieldsFieldSpecified = value
            End Set
        End Property
        
        Public Property runServerSuiteScriptAndTriggerWorkflows() As Boolean
            Get
                Return Me.runServerSuiteScriptAndTriggerWorkflowsField
            End Get
            Set
                Me.runServerSuiteScriptAndTriggerWorkflowsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Presence switch for runServerSuiteScriptAndTriggerWorkflows; leaving it False keeps that
        ''' element out of the header.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property runServerSuiteScriptAndTriggerWorkflowsSpecified() As Boolean
            Get
                Return Me.runServerSuiteScriptAndTriggerWorkflowsFieldSpecified
            End Get
            Set
                Me.runServerSuiteScriptAndTriggerWorkflowsFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Event arguments for the asynchronous change-password call. The base class stores the error,
    ''' the cancellation flag and the caller state, while this class keeps the raw result array and
    ''' exposes its first entry typed as SessionResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class changePasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw return values of the call, stored as given; only index 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in the same assembly can create these. The results array is kept by
        ''' reference, without a length or Nothing check.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As SessionResponse
            Get
                ' Throws before any cast when the call failed or was cancelled:
                ' AsyncCompletedEventArgs raises a TargetInvocationException wrapping Error, or an
                ' InvalidOperationException on cancellation. A completion handler should therefore
                ' check Error and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' Assumes results has at least one entry; an empty or Nothing array throws here,
                ' and a non-SessionResponse object throws InvalidCastException. A Nothing entry
                ' returns Nothing.
                Return CType(Me.results(0),SessionResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same structure as changePasswordCompletedEventArgs, for the change-email call; it also
    ''' yields a SessionResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class changeEmailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As SessionResponse
            Get
                ' Rethrows the stored failure or cancellation before touching results, exactly as
                ' in the change-password arguments.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),SessionResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for the asynchronous add call; its first result is cast to
    ''' WriteResponse rather than SessionResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class addCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As WriteResponse
            Get
                Me.RaiseExceptionIfNecessary
                ' Casting fails with InvalidCastException if the first entry is not a
                ' WriteResponse, and indexing fails if the array is empty or Nothing.
                Return CType(Me.results(0),WriteResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for the asynchronous delete call; it is identical to
    ''' addCompletedEventArgs apart from the call it reports on.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class deleteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As WriteResponse
            Get
                ' Reading Result after a failed or cancelled delete throws here, so the cast below
                ' runs only for a completed call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),WriteResponse)
            End Get
        End Property
    End Class
    
End Namespace
