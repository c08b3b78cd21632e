' Declares the XML-serializable request shapes for searching site categories, folders, files,
' issues, topics, solutions and support cases. Every record kind is built from the same layers. An
' Advanced class holds a criteria object, a columns row and two optional saved-search identifiers.
' The criteria class holds one Basic filter set for the record itself, plus further Basic filter
' sets reached through named joins. Each Basic class holds one typed search field per filterable
' property. A caller fills in only the pieces it needs, and XmlSerializer writes only the members
' that are not Nothing. No property validates its input or depends on call order: each one stores
' and returns its backing field.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices

    ''' <summary>
    ''' The type is mapped into the website lists namespace, so its XML schema type name lives
    ''' there. The other attributes do three things: Serializable allows runtime serialization,
    ''' DebuggerStepThrough makes the debugger skip these accessors, and DesignerCategory("code")
    ''' keeps the class out of the visual designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:website_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SiteCategorySearchAdvanced
        Inherits SearchRecord

        ''' <summary>
        ''' Filters that pick which site categories match. If left Nothing, no criteria element is
        ''' written, and the request relies on the saved-search identifiers alone.
        ''' </summary>
        Private criteriaField As SiteCategorySearch

        ''' <summary>
        ''' Chooses the result columns, as a row shape paired with the criteria type above. It is
        ''' independent of the criteria and may be set without it.
        ''' </summary>
        Private columnsField As SiteCategorySearchRow

        ''' <summary>
        ''' Backs an XML attribute rather than a child element, because of the attribute marker on
        ''' its property further down.
        ''' </summary>
        Private savedSearchIdField As String

        Private savedSearchScriptIdField As String

        Public Property criteria() As SiteCategorySearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property

        Public Property columns() As SiteCategorySearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property

        ''' <summary>
        ''' Serialized as an attribute on the enclosing element. For example, setting "42" while
        ''' leaving criteria and columns as Nothing produces an element that carries
        ''' savedSearchId="42" and has no children. A Nothing value drops the attribute entirely.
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

        ''' <summary>
        ''' Follows the same attribute rule as savedSearchId. Both may be set at once, and no code
        ''' here enforces that only one is used.
        ''' </summary>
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
    ''' Criteria container for site categories. Like the Advanced class, it inherits SearchRecord,
    ''' so either object can be passed wherever a SearchRecord is expected.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:website_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SiteCategorySearch
        Inherits SearchRecord

        ''' <summary>
        ''' Filters applied to the site category record itself. Every other member of this class is
        ''' a join to a related record type.
        ''' </summary>
        Private basicField As SiteCategorySearchBasic

        ''' <summary>
        ''' Holds customer-type filters under the element name shopperJoin. SupportCaseSearch
        ''' carries the same CustomerSearchBasic type as customerJoin, so in the XML it is the
        ''' element name, not the type, that tells the two apart.
        ''' </summary>
        Private shopperJoinField As CustomerSearchBasic

        ''' <summary>
        ''' Employee-type filters under the name userJoin. The same pairing of name and type recurs
        ''' in every criteria class in this namespace group.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic

        Public Property basic() As SiteCategorySearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property

        Public Property shopperJoin() As CustomerSearchBasic
            Get
                Return Me.shopperJoinField
            End Get
            Set
                Me.shopperJoinField = value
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
    End Class

    ''' <summary>
    ''' Filter fields for a site category. This type maps into the common platform namespace, not
    ''' the website namespace of its container, and it inherits SearchRecordBasic rather than
    ''' SearchRecord, so it cannot stand alone where a SearchRecord is required.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SiteCategorySearchBasic
        Inherits SearchRecordBasic

        ''' <summary>
        ''' Date-typed condition, matched through the SearchDateField shape rather than a string.
        ''' </summary>
        Private dateViewedField As SearchDateField

        Private descriptionField As SearchStringField

        ''' <summary>
        ''' Boolean condition. When left Nothing it is omitted, so it does not restrict the results
        ''' to true or false.
        ''' </summary>
        Private excludeFromSitemapField As SearchBooleanField

        ''' <summary>
        ''' Matches external identifiers as a multi-select list. externalIdString below offers the
        ''' same property as a string comparison; the two are separate fields and neither clears the
        ''' other.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField

        Private externalIdStringField As SearchStringField

        ''' <summary>
        ''' Multi-select match on internal identifiers. internalIdNumber below offers a long-typed
        ''' comparison of the same property.
        ''' </summary>
        Private internalIdField As SearchMultiSelectField

        Private internalIdNumberField As SearchLongField

        ''' <summary>
        ''' Unlike FolderSearchBasic and TopicSearchBasic in this document, this class types name as
        ''' a multi-select field, so callers must build a SearchMultiSelectField here instead of a
        ''' SearchStringField.
        ''' </summary>
        Private nameField As SearchMultiSelectField

        ''' <summary>
        ''' Uses the enum multi-select shape, so its values are enumeration members rather than free
        ''' text or record references.
        ''' </summary>
        Private sitemapPriorityField As SearchEnumMultiSelectField

        Public Property dateViewed() As SearchDateField
            Get
                Return Me.dateViewedField
            End Get
            Set
                Me.dateViewedField = value
            End Set
        End Property

        Public Property description() As SearchStringField
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        Public Property excludeFromSitemap() As SearchBooleanField
            Get
                Return Me.excludeFromSitemapField
            End Get
            Set
                Me.excludeFromSitemapField = value
            End Set
        End Property

        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property

        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property

        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property

        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property

        Public Property name() As SearchMultiSelectField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        Public Property sitemapPriority() As SearchEnumMultiSelectField
            Get
                Return Me.sitemapPriorityField
            End Get
            Set
                Me.sitemapPriorityField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Same shape as SiteCategorySearchAdvanced, but for folders, mapped into the file cabinet
    ''' documents namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:filecabinet_2023_2.documents.webservices.netsuite.com")>  _
    Public Class FolderSearchAdvanced
        Inherits SearchRecord

        ''' <summary>
        ''' The folder criteria object. When it is Nothing, only the columns and the saved-search
        ''' attributes reach the XML.
        ''' </summary>
        Private criteriaField As FolderSearch

        ''' <summary>
        ''' Selects the folder result columns. It pairs by type with FolderSearch in the criteria
        ''' slot.
        ''' </summary>
        Private columnsField As FolderSearchRow

        Private savedSearchIdField As String

        Private savedSearchScriptIdField As String

        Public Property criteria() As FolderSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property

        Public Property columns() As FolderSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property

        ''' <summary>
        ''' Written as an attribute, and omitted when Nothing, as on every Advanced class in this
        ''' document.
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
    ''' Folder criteria, shared by the two joins below and the folder's own basic filters. Each join
    ''' slot holds at most one filter set, because the fields are single references and not arrays.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:filecabinet_2023_2.documents.webservices.netsuite.com")>  _
    Public Class FolderSearch
        Inherits SearchRecord

        ''' <summary>
        ''' Conditions on the folder record itself.
        ''' </summary>
        Private basicField As FolderSearchBasic

        ''' <summary>
        ''' Conditions on files, under the element fileJoin. IssueSearch and SupportCaseSearch reuse
        ''' the same FileSearchBasic type under the same element name.
        ''' </summary>
        Private fileJoinField As FileSearchBasic

        ''' <summary>
        ''' Employee-type conditions under userJoin.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic

        Public Property basic() As FolderSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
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

        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Folder filter fields, twenty in all, mapped into the common platform namespace. Each one is
    ''' independent. Any mix may be set, and the fields left as Nothing add no condition, because
    ''' they are not serialized.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class FolderSearchBasic
        Inherits SearchRecordBasic

        ''' <summary>
        ''' Backs the property declared as [class]. The field name avoids the keyword, while the
        ''' property keeps it in brackets.
        ''' </summary>
        Private classField As SearchMultiSelectField

        Private departmentField As SearchMultiSelectField

        Private descriptionField As SearchStringField

        Private externalIdField As SearchMultiSelectField

        Private externalIdStringField As SearchStringField

        ''' <summary>
        ''' Group condition, in the same multi-select shape as department, location and subsidiary.
        ''' </summary>
        Private groupField As SearchMultiSelectField

        Private internalIdField As SearchMultiSelectField

        Private internalIdNumberField As SearchLongField

        Private isInactiveField As SearchBooleanField

        ''' <summary>
        ''' Boolean condition. It and isInactive and private are the three SearchBooleanField
        ''' members of this class.
        ''' </summary>
        Private isTopLevelField As SearchBooleanField

        Private lastModifiedDateField As SearchDateField

        Private locationField As SearchMultiSelectField

        Private nameField As SearchStringField

        ''' <summary>
        ''' Long-typed numeric condition, like size and internalIdNumber.
        ''' </summary>
        Private numFilesField As SearchLongField

        Private ownerField As SearchMultiSelectField

        ''' <summary>
        ''' Multi-select reference to the containing folder. predecessor below uses the same shape
        ''' but a different element name.
        ''' </summary>
        Private parentField As SearchMultiSelectField

        Private predecessorField As SearchMultiSelectField

        Private privateField As SearchBooleanField

        Private sizeField As SearchLongField

        Private subsidiaryField As SearchMultiSelectField

        ''' <summary>
        ''' The brackets escape the Visual Basic keyword Class. XmlSerializer still uses the plain
        ''' member name, so the element is written as class.
        ''' </summary>
        Public Property [class]() As SearchMultiSelectField
            Get
                Return Me.classField
            End Get
            Set
                Me.classField = value
            End Set
        End Property

        Public Property department() As SearchMultiSelectField
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property

        Public Property description() As SearchStringField
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property

        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property

        ''' <summary>
        ''' Like [class] and [private], this property mirrors its backing field one to one. The
        ''' serializer emits the property, not the field.
        ''' </summary>
        Public Property group() As SearchMultiSelectField
            Get
                Return Me.groupField
            End Get
            Set
                Me.groupField = value
            End Set
        End Property

        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property

        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property

        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property

        Public Property isTopLevel() As SearchBooleanField
            Get
                Return Me.isTopLevelField
            End Get
            Set
                Me.isTopLevelField = value
            End Set
        End Property

        Public Property lastModifiedDate() As SearchDateField
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property

        Public Property location() As SearchMultiSelectField
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property

        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        Public Property numFiles() As SearchLongField
            Get
                Return Me.numFilesField
            End Get
            Set
                Me.numFilesField = value
            End Set
        End Property

        Public Property owner() As SearchMultiSelectField
            Get
                Return Me.ownerField
            End Get
            Set
                Me.ownerField = value
            End Set
        End Property

        Public Property parent() As SearchMultiSelectField
            Get
                Return Me.parentField
            End Get
            Set
                Me.parentField = value
            End Set
        End Property

        Public Property predecessor() As SearchMultiSelectField
            Get
                Return Me.predecessorField
            End Get
            Set
                Me.predecessorField = value
            End Set
        End Property

        ''' <summary>
        ''' Brackets escape the keyword Private so that it can serve as a property name. The
        ''' serialized element name is private.
        ''' </summary>
        Public Property [private]() As SearchBooleanField
            Get
                Return Me.privateField
            End Get
            Set
                Me.privateField = value
            End Set
        End Property

        Public Property size() As SearchLongField
            Get
                Return Me.sizeField
            End Get
            Set
                Me.sizeField = value
            End Set
        End Property

        Public Property subsidiary() As SearchMultiSelectField
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' File counterpart of FolderSearchAdvanced, using the same namespace and the same four
    ''' members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:filecabinet_2023_2.documents.webservices.netsuite.com")>  _
    Public Class FileSearchAdvanced
        Inherits SearchRecord

        ''' <summary>
        ''' The file criteria object. When it is Nothing, no criteria element is written.
        ''' </summary>
        Private criteriaField As FileSearch

        ''' <summary>
        ''' Selects the file result columns. It pairs by type with FileSearch in the criteria slot.
        ''' </summary>
        Private columnsField As FileSearchRow

        Private savedSearchIdField As String

        Private savedSearchScriptIdField As String

        Public Property criteria() As FileSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property

        Public Property columns() As FileSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property

        ''' <summary>
        ''' Serialized as an attribute of the search element, not as a child.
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
    ''' File criteria. Its join set differs from FolderSearch: it has shopperJoin where FolderSearch
    ''' has fileJoin, and the two classes share only userJoin.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:filecabinet_2023_2.documents.webservices.netsuite.com")>  _
    Public Class FileSearch
        Inherits SearchRecord

        ''' <summary>
        ''' Conditions on the file record itself, of the same FileSearchBasic type that other
        ''' criteria classes use as fileJoin.
        ''' </summary>
        Private basicField As FileSearchBasic

        ''' <summary>
        ''' Customer-type conditions under shopperJoin, matching the SiteCategorySearch layout.
        ''' </summary>
        Private shopperJoinField As CustomerSearchBasic

        Private userJoinField As EmployeeSearchBasic

        Public Property basic() As FileSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property

        Public Property shopperJoin() As CustomerSearchBasic
            Get
                Return Me.shopperJoinField
            End Get
            Set
                Me.shopperJoinField = value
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
    End Class

    ''' <summary>
    ''' Issue search, mapped into the support lists namespace, which it shares with the topic,
    ''' solution and support case types below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class IssueSearchAdvanced
        Inherits SearchRecord

        ''' <summary>
        ''' The issue criteria object. It also carries the custom joins that the simpler criteria
        ''' classes lack.
        ''' </summary>
        Private criteriaField As IssueSearch

        ''' <summary>
        ''' Selects the issue result columns. It pairs by type with IssueSearch in the criteria
        ''' slot.
        ''' </summary>
        Private columnsField As IssueSearchRow

        Private savedSearchIdField As String

        Private savedSearchScriptIdField As String

        Public Property criteria() As IssueSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property

        Public Property columns() As IssueSearchRow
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
    ''' Issue criteria with seven typed joins and an open-ended list of custom joins. Each typed
    ''' join holds one filter set. The custom list may hold any number of entries.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class IssueSearch
        Inherits SearchRecord

        Private basicField As IssueSearchBasic

        ''' <summary>
        ''' Support case conditions. SupportCaseSearch joins back to this type through issueJoin, so
        ''' an issue search can filter on cases and a case search on issues.
        ''' </summary>
        Private caseJoinField As SupportCaseSearchBasic

        ''' <summary>
        ''' Also typed EmployeeSearchBasic, like userJoin below. The two are told apart only by
        ''' their element names, employeeJoin and userJoin, so assigning a filter set to the wrong
        ''' one changes the meaning of the XML without any type error.
        ''' </summary>
        Private employeeJoinField As EmployeeSearchBasic

        Private fileJoinField As FileSearchBasic

        ''' <summary>
        ''' Group-type conditions under the element name productTeamJoin.
        ''' </summary>
        Private productTeamJoinField As EntityGroupSearchBasic

        Private userJoinField As EmployeeSearchBasic

        ''' <summary>
        ''' Note-type conditions. SolutionSearch and SupportCaseSearch repeat this same slot.
        ''' </summary>
        Private userNotesJoinField As NoteSearchBasic

        ''' <summary>
        ''' An array, unlike the single-valued joins, so several custom joins can be sent together.
        ''' Nothing means none are sent.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin

        Public Property basic() As IssueSearchBasic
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

        Public Property productTeamJoin() As EntityGroupSearchBasic
            Get
                Return Me.productTeamJoinField
            End Get
            Set
                Me.productTeamJoinField = value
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
        ''' The element attribute flattens the array. Each entry becomes its own customSearchJoin
        ''' sibling element, with no wrapping parent element. For example, two entries yield two
        ''' consecutive customSearchJoin elements, and an array left as Nothing yields none.
        ''' </summary>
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
    ''' Topic search, with the same four-member Advanced layout used throughout.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class TopicSearchAdvanced
        Inherits SearchRecord

        ''' <summary>
        ''' The topic criteria object. It is left out of the XML when it is Nothing.
        ''' </summary>
        Private criteriaField As TopicSearch

        ''' <summary>
        ''' Selects the topic result columns. It pairs by type with TopicSearch in the criteria
        ''' slot.
        ''' </summary>
        Private columnsField As TopicSearchRow

        Private savedSearchIdField As String

        Private savedSearchScriptIdField As String

        Public Property criteria() As TopicSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property

        Public Property columns() As TopicSearchRow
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class TopicSearch
        Inherits SearchRecord

        ''' <summary>
        ''' Conditions on the topic record itself.
        ''' </summary>
        Private basicField As TopicSearchBasic

        ''' <summary>
        ''' Solution conditions. SolutionSearch links back through topicJoin, so topics and
        ''' solutions can each filter on the other.
        ''' </summary>
        Private solutionJoinField As SolutionSearchBasic

        Private userJoinField As EmployeeSearchBasic

        Public Property basic() As TopicSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property

        Public Property solutionJoin() As SolutionSearchBasic
            Get
                Return Me.solutionJoinField
            End Get
            Set
                Me.solutionJoinField = value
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
    End Class

    ''' <summary>
    ''' Topic filter fields, seven in all, mapped into the common platform namespace. This set
    ''' matches part of FolderSearchBasic by both name and type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class TopicSearchBasic
        Inherits SearchRecordBasic

        Private descriptionField As SearchStringField

        Private externalIdField As SearchMultiSelectField

        Private externalIdStringField As SearchStringField

        Private internalIdField As SearchMultiSelectField

        Private internalIdNumberField As SearchLongField

        ''' <summary>
        ''' Boolean condition. It is omitted when Nothing, so inactive topics are neither excluded
        ''' nor required by default.
        ''' </summary>
        Private isInactiveField As SearchBooleanField

        ''' <summary>
        ''' String-typed, as in FolderSearchBasic, not multi-select as in SiteCategorySearchBasic.
        ''' </summary>
        Private nameField As SearchStringField

        Public Property description() As SearchStringField
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property

        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property

        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property

        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property

        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property

        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Solution search, with the same Advanced layout in the support lists namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SolutionSearchAdvanced
        Inherits SearchRecord

        ''' <summary>
        ''' The solution criteria object. It is dropped from the XML when it is Nothing.
        ''' </summary>
        Private criteriaField As SolutionSearch

        ''' <summary>
        ''' Selects the solution result columns. It pairs by type with SolutionSearch in the
        ''' criteria slot.
        ''' </summary>
        Private columnsField As SolutionSearchRow

        Private savedSearchIdField As String

        Private savedSearchScriptIdField As String

        Public Property criteria() As SolutionSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property

        Public Property columns() As SolutionSearchRow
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
    ''' Solution criteria with five typed joins and the custom join list. This class shares the
    ''' caseJoin, userJoin, userNotesJoin and customSearchJoin slots with IssueSearch.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SolutionSearch
        Inherits SearchRecord

        ''' <summary>
        ''' Conditions on the solution record itself.
        ''' </summary>
        Private basicField As SolutionSearchBasic

        Private caseJoinField As SupportCaseSearchBasic

        ''' <summary>
        ''' Uses SolutionSearchBasic, the same type as basic. The element name relatedSolutionJoin
        ''' is the only thing that separates conditions on linked solutions from conditions on the
        ''' solution itself.
        ''' </summary>
        Private relatedSolutionJoinField As SolutionSearchBasic

        ''' <summary>
        ''' Topic conditions, the reverse of the solutionJoin slot in TopicSearch.
        ''' </summary>
        Private topicJoinField As TopicSearchBasic

        Private userJoinField As EmployeeSearchBasic

        Private userNotesJoinField As NoteSearchBasic

        ''' <summary>
        ''' An array of custom joins. Each entry is serialized as its own element through the
        ''' attribute on the property below.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin

        Public Property basic() As SolutionSearchBasic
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

        Public Property relatedSolutionJoin() As SolutionSearchBasic
            Get
                Return Me.relatedSolutionJoinField
            End Get
            Set
                Me.relatedSolutionJoinField = value
            End Set
        End Property

        Public Property topicJoin() As TopicSearchBasic
            Get
                Return Me.topicJoinField
            End Get
            Set
                Me.topicJoinField = value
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
        ''' Flattened the same way as in IssueSearch: one customSearchJoin element per array entry,
        ''' and none for Nothing.
        ''' </summary>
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
    ''' Support case search, with the same Advanced layout as the other support types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SupportCaseSearchAdvanced
        Inherits SearchRecord

        ''' <summary>
        ''' The support case criteria object. It is left out of the XML when it is Nothing.
        ''' </summary>
        Private criteriaField As SupportCaseSearch

        ''' <summary>
        ''' Selects the support case result columns. It pairs by type with SupportCaseSearch in the
        ''' criteria slot.
        ''' </summary>
        Private columnsField As SupportCaseSearchRow

        Private savedSearchIdField As String

        Private savedSearchScriptIdField As String

        Public Property criteria() As SupportCaseSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property

        Public Property columns() As SupportCaseSearchRow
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
    ''' The widest criteria class here, with twelve typed joins plus the custom join list. As
    ''' elsewhere, each typed join is optional and single-valued, and only the non-Nothing ones are
    ''' written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SupportCaseSearch
        Inherits SearchRecord

        Private basicField As SupportCaseSearchBasic

        ''' <summary>
        ''' Uses EntitySearchBasic, a broader entity shape, while contactJoin, customerJoin and
        ''' employeeJoin below use record-specific types.
        ''' </summary>
        Private companyJoinField As EntitySearchBasic

        Private contactJoinField As ContactSearchBasic

        Private customerJoinField As CustomerSearchBasic

        ''' <summary>
        ''' Employee-typed, like userJoin further down. Only the element name tells them apart.
        ''' </summary>
        Private employeeJoinField As EmployeeSearchBasic

        Private fileJoinField As FileSearchBasic

        ''' <summary>
        ''' Issue conditions, the reverse of caseJoin on IssueSearch.
        ''' </summary>
        Private issueJoinField As IssueSearchBasic

        Private itemJoinField As ItemSearchBasic

        ''' <summary>
        ''' Message conditions under the element name messagesJoin.
        ''' </summary>
        Private messagesJoinField As MessageSearchBasic

        ''' <summary>
        ''' Conditions of the TimeBillSearchBasic type, carried under the element name timeJoin.
        ''' </summary>
        Private timeJoinField As TimeBillSearchBasic

        ''' <summary>
        ''' Transaction-type conditions under the element name transactionJoin.
        ''' </summary>
        Private transactionJoinField As TransactionSearchBasic

        Private userJoinField As EmployeeSearchBasic

        Private userNotesJoinField As NoteSearchBasic

        ''' <summary>
        ''' A custom join array, flattened into repeated elements by the attribute on its property.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin

        Public Property basic() As SupportCaseSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property

        Public Property companyJoin() As EntitySearchBasic
            Get
                Return Me.companyJoinField
            End Get
            Set
                Me.companyJoinField = value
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

        Public Property customerJoin() As CustomerSearchBasic
            Get
                Return Me.customerJoinField
            End Get
            Set
                Me.customerJoinField = value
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

        Public Property issueJoin() As IssueSearchBasic
            Get
                Return Me.issueJoinField
            End Get
            Set
                Me.issueJoinField = value
            End Set
        End Property

        Public Property itemJoin() As ItemSearchBasic
            Get
                Return Me.itemJoinField
            End Get
            Set
                Me.itemJoinField = value
            End Set
        End Property

        Public Property messagesJoin() As MessageSearchBasic
            Get
                Return Me.messagesJoinField
            End Get
            Set
                Me.messagesJoinField = value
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

        ''' <summary>
        ''' Each array entry becomes a separate customSearchJoin element after the typed joins.
        ''' Leaving the array as Nothing removes every custom join from the request.
        ''' </summary>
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

End Namespace
