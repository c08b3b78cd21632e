' Holds the rows of several different searches as plain data objects that an XmlSerializer maps to
' and from XML. Each class derives from SearchRow and pairs a basic block, typed after the row
' itself, with join blocks typed after other rows' basic blocks. Every property reads or writes
' one private backing field and does nothing else, so the classes share no state and need no call
' order. A join left as Nothing is left out when written, and a missing element leaves its field
' Nothing when read. The three support-list rows also carry custom joins as a flat array.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' Row type with sixteen properties: basic plus fifteen joins. Serializable lets runtime
    ''' formatters copy the private fields, DebuggerStepThrough makes the debugger step over these
    ''' one-line accessors, and XmlType places the type in its urn namespace. Example: with only
    ''' basic and vendorJoin set, XmlSerializer writes two child elements, basic then vendorJoin,
    ''' and omits the other fourteen.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:communication_2023_2.general.webservices.netsuite.com")>  _
    Public Class MessageSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Stays Nothing until a setter or the deserializer fills it. XmlSerializer writes members
        ''' in declaration order, so moving this or any later field changes the element order in the
        ''' output.
        ''' </summary>
        Private basicField As MessageSearchRowBasic
        
        ''' <summary>
        ''' Shares FileSearchRowBasic with the file joins of FolderSearchRow, IssueSearchRow and
        ''' SupportCaseSearchRow and with FileSearchRow.basic, so a change to that type reshapes all
        ''' of these elements at once.
        ''' </summary>
        Private attachmentsJoinField As FileSearchRowBasic
        
        ''' <summary>
        ''' authorJoin, entityJoin and recipientJoin all hold EntitySearchRowBasic, so only their
        ''' element names tell them apart in XML. Renaming any of these properties renames its
        ''' element, and documents using the old name would no longer fill it.
        ''' </summary>
        Private authorJoinField As EntitySearchRowBasic
        
        Private campaignJoinField As CampaignSearchRowBasic
        
        Private caseJoinField As SupportCaseSearchRowBasic
        
        Private contactJoinField As ContactSearchRowBasic
        
        Private customerJoinField As CustomerSearchRowBasic
        
        ''' <summary>
        ''' employeeJoin and userJoin share EmployeeSearchRowBasic. Like the entity joins above, a
        ''' value placed in the wrong one serializes without error under the wrong element name.
        ''' </summary>
        Private employeeJoinField As EmployeeSearchRowBasic
        
        Private entityJoinField As EntitySearchRowBasic
        
        Private opportunityJoinField As OpportunitySearchRowBasic
        
        Private originatingLeadJoinField As OriginatingLeadSearchRowBasic
        
        Private partnerJoinField As PartnerSearchRowBasic
        
        Private recipientJoinField As EntitySearchRowBasic
        
        Private transactionJoinField As TransactionSearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        Private vendorJoinField As VendorSearchRowBasic
        
        ''' <summary>
        ''' Both accessors only move the reference in or out of the field, with no null check and no
        ''' validation. Assigning Nothing clears the block. XmlSerializer maps only public
        ''' read/write properties of non-collection types, so removing the setter would silently
        ''' drop this element.
        ''' </summary>
        Public Property basic() As MessageSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Gives the same plain field access as basic. Setting this join has no effect on any other
        ''' join or on basic.
        ''' </summary>
        Public Property attachmentsJoin() As FileSearchRowBasic
            Get
                Return Me.attachmentsJoinField
            End Get
            Set
                Me.attachmentsJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any EntitySearchRowBasic is accepted here, and nothing checks that it is the same object
        ''' as, or differs from, the one in entityJoin or recipientJoin.
        ''' </summary>
        Public Property authorJoin() As EntitySearchRowBasic
            Get
                Return Me.authorJoinField
            End Get
            Set
                Me.authorJoinField = value
            End Set
        End Property
        
        Public Property campaignJoin() As CampaignSearchRowBasic
            Get
                Return Me.campaignJoinField
            End Get
            Set
                Me.campaignJoinField = value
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
        
        Public Property contactJoin() As ContactSearchRowBasic
            Get
                Return Me.contactJoinField
            End Get
            Set
                Me.contactJoinField = value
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
        
        Public Property employeeJoin() As EmployeeSearchRowBasic
            Get
                Return Me.employeeJoinField
            End Get
            Set
                Me.employeeJoinField = value
            End Set
        End Property
        
        Public Property entityJoin() As EntitySearchRowBasic
            Get
                Return Me.entityJoinField
            End Get
            Set
                Me.entityJoinField = value
            End Set
        End Property
        
        Public Property opportunityJoin() As OpportunitySearchRowBasic
            Get
                Return Me.opportunityJoinField
            End Get
            Set
                Me.opportunityJoinField = value
            End Set
        End Property
        
        Public Property originatingLeadJoin() As OriginatingLeadSearchRowBasic
            Get
                Return Me.originatingLeadJoinField
            End Get
            Set
                Me.originatingLeadJoinField = value
            End Set
        End Property
        
        Public Property partnerJoin() As PartnerSearchRowBasic
            Get
                Return Me.partnerJoinField
            End Get
            Set
                Me.partnerJoinField = value
            End Set
        End Property
        
        Public Property recipientJoin() As EntitySearchRowBasic
            Get
                Return Me.recipientJoinField
            End Get
            Set
                Me.recipientJoinField = value
            End Set
        End Property
        
        Public Property transactionJoin() As TransactionSearchRowBasic
            Get
                Return Me.transactionJoinField
            End Get
            Set
                Me.transactionJoinField = value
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
        ''' Last member, so when set it is written after every other join. Assigning Nothing removes
        ''' the vendorJoin element from the next serialization.
        ''' </summary>
        Public Property vendorJoin() As VendorSearchRowBasic
            Get
                Return Me.vendorJoinField
            End Get
            Set
                Me.vendorJoinField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Row type in the website lists namespace with the same three members as FileSearchRow,
    ''' differing only in the basic type. Because the XML namespaces differ, the two stay distinct
    ''' XML types even though their member lists line up.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:website_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SiteCategorySearchRow
        Inherits SearchRow
        
        Private basicField As SiteCategorySearchRowBasic
        
        ''' <summary>
        ''' Holds CustomerSearchRowBasic, the same block type as FileSearchRow.shopperJoin and the
        ''' customerJoin of MessageSearchRow, SupportCaseSearchRow and UsageSearchRow.
        ''' </summary>
        Private shopperJoinField As CustomerSearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        ''' <summary>
        ''' Both accessors are plain field access. A row read from XML without a basic element
        ''' returns Nothing here, so callers must test for it before reading columns.
        ''' </summary>
        Public Property basic() As SiteCategorySearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property shopperJoin() As CustomerSearchRowBasic
            Get
                Return Me.shopperJoinField
            End Get
            Set
                Me.shopperJoinField = value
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
    End Class
    
    ''' <summary>
    ''' Row type for folders, declared in the same XML namespace as FileSearchRow. XmlSerializer
    ''' rejects two types with the same XML name in one namespace, so these class names must stay
    ''' distinct.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:filecabinet_2023_2.documents.webservices.netsuite.com")>  _
    Public Class FolderSearchRow
        Inherits SearchRow
        
        Private basicField As FolderSearchRowBasic
        
        ''' <summary>
        ''' Lets a folder row carry FileSearchRowBasic columns. When the folder row is built from
        ''' XML with no fileJoin element, this field stays Nothing.
        ''' </summary>
        Private fileJoinField As FileSearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        Public Property basic() As FolderSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain field access. An element named fileJoin in the input fills this field, and an
        ''' absent one leaves it untouched.
        ''' </summary>
        Public Property fileJoin() As FileSearchRowBasic
            Get
                Return Me.fileJoinField
            End Get
            Set
                Me.fileJoinField = value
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
    End Class
    
    ''' <summary>
    ''' Row type for files, holding basic, shopperJoin and userJoin. It needs a public parameterless
    ''' constructor for XmlSerializer, which it gets implicitly because it declares none.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:filecabinet_2023_2.documents.webservices.netsuite.com")>  _
    Public Class FileSearchRow
        Inherits SearchRow
        
        Private basicField As FileSearchRowBasic
        
        Private shopperJoinField As CustomerSearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        ''' <summary>
        ''' Returns the stored FileSearchRowBasic as is, with nothing computed on read.
        ''' </summary>
        Public Property basic() As FileSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property shopperJoin() As CustomerSearchRowBasic
            Get
                Return Me.shopperJoinField
            End Get
            Set
                Me.shopperJoinField = value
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
    End Class
    
    ''' <summary>
    ''' Issue row with eight properties: basic, six single joins and the customSearchJoin array,
    ''' which is the only member that can hold more than one block.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class IssueSearchRow
        Inherits SearchRow
        
        Private basicField As IssueSearchRowBasic
        
        Private caseJoinField As SupportCaseSearchRowBasic
        
        Private employeeJoinField As EmployeeSearchRowBasic
        
        Private fileJoinField As FileSearchRowBasic
        
        ''' <summary>
        ''' The only join in this document typed EntityGroupSearchRowBasic. It is written as a
        ''' productTeamJoin element whenever it is not Nothing.
        ''' </summary>
        Private productTeamJoinField As EntityGroupSearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        ''' <summary>
        ''' userNotesJoin holds NoteSearchRowBasic, the same type that SolutionSearchRow and
        ''' SupportCaseSearchRow use for their own userNotesJoin.
        ''' </summary>
        Private userNotesJoinField As NoteSearchRowBasic
        
        ''' <summary>
        ''' Array field, so the row can hold any number of custom join blocks, including none. It
        ''' starts as Nothing, not as an empty array.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchRowBasic
        
        Public Property basic() As IssueSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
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
        
        Public Property employeeJoin() As EmployeeSearchRowBasic
            Get
                Return Me.employeeJoinField
            End Get
            Set
                Me.employeeJoinField = value
            End Set
        End Property
        
        Public Property fileJoin() As FileSearchRowBasic
            Get
                Return Me.fileJoinField
            End Get
            Set
                Me.fileJoinField = value
            End Set
        End Property
        
        Public Property productTeamJoin() As EntityGroupSearchRowBasic
            Get
                Return Me.productTeamJoinField
            End Get
            Set
                Me.productTeamJoinField = value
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
        
        Public Property userNotesJoin() As NoteSearchRowBasic
            Get
                Return Me.userNotesJoinField
            End Get
            Set
                Me.userNotesJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlElementAttribute makes the array flat: each entry becomes a sibling customSearchJoin
        ''' element with no wrapping element. For example, two entries give two customSearchJoin
        ''' elements, while Nothing or an empty array gives none. On read, every such element is
        ''' collected into a new array in document order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchRowBasic()
            Get
                ' Returns the stored array itself, since arrays are reference types. Changing an
                ' entry through the result changes this row.
                Return Me.customSearchJoinField
            End Get
            Set
                ' Stores the caller's array reference. Later edits the caller makes to that
                ' array's entries show up in this row.
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Topic row with three properties. Its solutionJoin holds SolutionSearchRowBasic, mirroring
    ''' SolutionSearchRow.topicJoin in the other direction.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class TopicSearchRow
        Inherits SearchRow
        
        Private basicField As TopicSearchRowBasic
        
        Private solutionJoinField As SolutionSearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        Public Property basic() As TopicSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain field access with no link to SolutionSearchRow objects. Only the basic block type
        ''' is shared.
        ''' </summary>
        Public Property solutionJoin() As SolutionSearchRowBasic
            Get
                Return Me.solutionJoinField
            End Get
            Set
                Me.solutionJoinField = value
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
    End Class
    
    ''' <summary>
    ''' Solution row with seven properties, in the same namespace as IssueSearchRow and
    ''' SupportCaseSearchRow.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SolutionSearchRow
        Inherits SearchRow
        
        Private basicField As SolutionSearchRowBasic
        
        Private caseJoinField As SupportCaseSearchRowBasic
        
        ''' <summary>
        ''' Uses SolutionSearchRowBasic, the same type as basic, so one row can carry a related
        ''' solution's columns beside its own. The two are told apart only by element name.
        ''' </summary>
        Private relatedSolutionJoinField As SolutionSearchRowBasic
        
        ''' <summary>
        ''' topicJoin holds TopicSearchRowBasic, the basic block type of TopicSearchRow.
        ''' </summary>
        Private topicJoinField As TopicSearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        Private userNotesJoinField As NoteSearchRowBasic
        
        Private customSearchJoinField() As CustomSearchRowBasic
        
        Public Property basic() As SolutionSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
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
        
        Public Property relatedSolutionJoin() As SolutionSearchRowBasic
            Get
                Return Me.relatedSolutionJoinField
            End Get
            Set
                Me.relatedSolutionJoinField = value
            End Set
        End Property
        
        Public Property topicJoin() As TopicSearchRowBasic
            Get
                Return Me.topicJoinField
            End Get
            Set
                Me.topicJoinField = value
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
        
        Public Property userNotesJoin() As NoteSearchRowBasic
            Get
                Return Me.userNotesJoinField
            End Get
            Set
                Me.userNotesJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same flat mapping as IssueSearchRow.customSearchJoin. An array of three entries yields
        ''' three consecutive customSearchJoin elements after userNotesJoin.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchRowBasic()
            Get
                ' Returns the live array, or Nothing when the input had no customSearchJoin
                ' elements.
                Return Me.customSearchJoinField
            End Get
            Set
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Support case row with fourteen properties. Example: with only basic and userJoin set, the
    ''' output holds those two elements and omits the other twelve, including customSearchJoin when
    ''' its array is Nothing or empty.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SupportCaseSearchRow
        Inherits SearchRow
        
        Private basicField As SupportCaseSearchRowBasic
        
        Private companyJoinField As EntitySearchRowBasic
        
        Private contactJoinField As ContactSearchRowBasic
        
        Private customerJoinField As CustomerSearchRowBasic
        
        Private employeeJoinField As EmployeeSearchRowBasic
        
        Private fileJoinField As FileSearchRowBasic
        
        ''' <summary>
        ''' Holds IssueSearchRowBasic, the block type of IssueSearchRow.basic, while
        ''' IssueSearchRow.caseJoin points back with SupportCaseSearchRowBasic.
        ''' </summary>
        Private issueJoinField As IssueSearchRowBasic
        
        Private itemJoinField As ItemSearchRowBasic
        
        ''' <summary>
        ''' Typed MessageSearchRowBasic, the basic block of MessageSearchRow, whose own caseJoin
        ''' holds SupportCaseSearchRowBasic.
        ''' </summary>
        Private messagesJoinField As MessageSearchRowBasic
        
        ''' <summary>
        ''' The only join in this document typed TimeBillSearchRowBasic.
        ''' </summary>
        Private timeJoinField As TimeBillSearchRowBasic
        
        Private transactionJoinField As TransactionSearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        Private userNotesJoinField As NoteSearchRowBasic
        
        Private customSearchJoinField() As CustomSearchRowBasic
        
        Public Property basic() As SupportCaseSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property companyJoin() As EntitySearchRowBasic
            Get
                Return Me.companyJoinField
            End Get
            Set
                Me.companyJoinField = value
            End Set
        End Property
        
        Public Property contactJoin() As ContactSearchRowBasic
            Get
                Return Me.contactJoinField
            End Get
            Set
                Me.contactJoinField = value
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
        
        Public Property employeeJoin() As EmployeeSearchRowBasic
            Get
                Return Me.employeeJoinField
            End Get
            Set
                Me.employeeJoinField = value
            End Set
        End Property
        
        Public Property fileJoin() As FileSearchRowBasic
            Get
                Return Me.fileJoinField
            End Get
            Set
                Me.fileJoinField = value
            End Set
        End Property
        
        Public Property issueJoin() As IssueSearchRowBasic
            Get
                Return Me.issueJoinField
            End Get
            Set
                Me.issueJoinField = value
            End Set
        End Property
        
        Public Property itemJoin() As ItemSearchRowBasic
            Get
                Return Me.itemJoinField
            End Get
            Set
                Me.itemJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Named messagesJoin, plural, while MessageSearchRow uses singular names. The element name
        ''' follows the property name exactly, so the plural form must stay.
        ''' </summary>
        Public Property messagesJoin() As MessageSearchRowBasic
            Get
                Return Me.messagesJoinField
            End Get
            Set
                Me.messagesJoinField = value
            End Set
        End Property
        
        Public Property timeJoin() As TimeBillSearchRowBasic
            Get
                Return Me.timeJoinField
            End Get
            Set
                Me.timeJoinField = value
            End Set
        End Property
        
        Public Property transactionJoin() As TransactionSearchRowBasic
            Get
                Return Me.transactionJoinField
            End Get
            Set
                Me.transactionJoinField = value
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
        
        Public Property userNotesJoin() As NoteSearchRowBasic
            Get
                Return Me.userNotesJoinField
            End Get
            Set
                Me.userNotesJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Flat array mapping as in IssueSearchRow. This is the last member, so its elements come
        ''' after userNotesJoin.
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
    
    ''' <summary>
    ''' Usage row with five properties in the sales transactions namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class UsageSearchRow
        Inherits SearchRow
        
        Private basicField As UsageSearchRowBasic
        
        Private chargeJoinField As ChargeSearchRowBasic
        
        Private customerJoinField As CustomerSearchRowBasic
        
        ''' <summary>
        ''' itemJoin and subscriptionPlanJoin both hold ItemSearchRowBasic, so swapping their values
        ''' would serialize without error under the wrong element names.
        ''' </summary>
        Private itemJoinField As ItemSearchRowBasic
        
        Private subscriptionPlanJoinField As ItemSearchRowBasic
        
        Public Property basic() As UsageSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        ''' <summary>
        ''' chargeJoin holds ChargeSearchRowBasic, the only use of that type in this document.
        ''' </summary>
        Public Property chargeJoin() As ChargeSearchRowBasic
            Get
                Return Me.chargeJoinField
            End Get
            Set
                Me.chargeJoinField = value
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
        
        Public Property itemJoin() As ItemSearchRowBasic
            Get
                Return Me.itemJoinField
            End Get
            Set
                Me.itemJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain field access. A subscriptionPlanJoin element in the input fills this property and
        ''' not itemJoin, even though the two have the same type.
        ''' </summary>
        Public Property subscriptionPlanJoin() As ItemSearchRowBasic
            Get
                Return Me.subscriptionPlanJoinField
            End Get
            Set
                Me.subscriptionPlanJoinField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Accounting transaction row with four properties, declared in the same namespace as
    ''' UsageSearchRow.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class AccountingTransactionSearchRow
        Inherits SearchRow
        
        Private basicField As AccountingTransactionSearchRowBasic
        
        Private accountJoinField As AccountSearchRowBasic
        
        ''' <summary>
        ''' The only join in this document typed RevRecScheduleSearchRowBasic.
        ''' </summary>
        Private revRecScheduleJoinField As RevRecScheduleSearchRowBasic
        
        Private transactionJoinField As TransactionSearchRowBasic
        
        Public Property basic() As AccountingTransactionSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property accountJoin() As AccountSearchRowBasic
            Get
                Return Me.accountJoinField
            End Get
            Set
                Me.accountJoinField = value
            End Set
        End Property
        
        Public Property revRecScheduleJoin() As RevRecScheduleSearchRowBasic
            Get
                Return Me.revRecScheduleJoinField
            End Get
            Set
                Me.revRecScheduleJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds TransactionSearchRowBasic, the same block type used by the transactionJoin of
        ''' MessageSearchRow and SupportCaseSearchRow.
        ''' </summary>
        Public Property transactionJoin() As TransactionSearchRowBasic
            Get
                Return Me.transactionJoinField
            End Get
            Set
                ' Stores the value unchecked. Nothing here clears the join so it is left out of
                ' the next serialization.
                Me.transactionJoinField = value
            End Set
        End Property
    End Class
    
End Namespace
