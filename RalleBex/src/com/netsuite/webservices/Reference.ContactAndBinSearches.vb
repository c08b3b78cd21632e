' Defines the objects that make up a search request for contact roles, contact categories,
' accounting periods, gift certificates, subsidiaries, bins and items. Most record kinds have
' three layers. A ...Basic class holds typed filter fields. A ...Search class wraps one Basic
' block plus join filters on related records. A ...SearchAdvanced envelope carries that Search as
' criteria, together with a result-row column type and two saved-search identifier attributes.
' Callers fill these objects from the inside out and hand the outer one to XmlSerializer, whose
' attributes here fix element names, namespaces and attribute placement. No class holds logic or
' shared state, and unset members are left out of the XML.
Option Strict Off
Option Explicit On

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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ContactRoleSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Root of the filter tree for a contact-role search, written as the criteria child
        ''' element. When it is left as Nothing the XML serializer omits the element, so a request
        ''' that carries only savedSearchId has no criteria at all.
        ''' </summary>
        Private criteriaField As ContactRoleSearch
        
        ''' <summary>
        ''' Result-column selection for role searches. The property type ties it to
        ''' ContactRoleSearchRow, so a row object built for a different record kind does not fit
        ''' here.
        ''' </summary>
        Private columnsField As ContactRoleSearchRow
        
        ''' <summary>
        ''' XmlAttributeAttribute on the matching property puts this value on the envelope element
        ''' itself, as savedSearchId="...", instead of in a child element. Nothing leaves the
        ''' attribute out.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Kept apart from savedSearchId. No code here checks that only one of the two identifiers
        ''' is set, so both attributes are written if the caller assigns both.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As ContactRoleSearch
            Get
                ' Returns the stored reference, not a copy, so changes made through the returned
                ' object still appear when this envelope is serialized later.
                Return Me.criteriaField
            End Get
            Set
                ' Accepts Nothing or any ContactRoleSearch without checks, and the caller goes on
                ' sharing the assigned object.
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As ContactRoleSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ContactRoleSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' The role's own filter block. Its members are emitted in the common platform namespace
        ''' set on ContactRoleSearchBasic, while this wrapper belongs to the lists namespace, so the
        ''' XML switches namespace between this class and the filter fields inside basic.
        ''' </summary>
        Private basicField As ContactRoleSearchBasic
        
        ''' <summary>
        ''' Adds filters on a related employee under a userJoin element, using EmployeeSearchBasic.
        ''' Nothing drops the join, leaving only the basic filters in the request.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As ContactRoleSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                ' Like every accessor in these classes, this is a plain pass-through with no lazy
                ' creation. Reading userJoin before it is assigned returns Nothing, so callers
                ' must create the EmployeeSearchBasic themselves before setting its fields.
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ContactRoleSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' description exists on the role filters but not on ContactCategorySearchBasic. Each
        ''' Search*Field member that is not Nothing becomes one child element named after its
        ''' property.
        ''' </summary>
        Private descriptionField As SearchStringField
        
        ''' <summary>
        ''' Multi-select form of the external identifier filter. externalIdString below filters the
        ''' same identifier as a string; nothing here stops both being set or reconciles them.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        ''' <summary>
        ''' internalId and internalIdNumber likewise give two field types for one identifier. Both
        ''' are serialized independently whenever each is set.
        ''' </summary>
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' Named isInactive here, isActive on gift certificates and inactive on bins. Because the
        ''' property name is the element name, renaming one to match the others changes the XML
        ''' sent.
        ''' </summary>
        Private isInactiveField As SearchBooleanField
        
        ''' <summary>
        ''' name uses the same SearchStringField type as description, so only the property name
        ''' tells the two elements apart in the output.
        ''' </summary>
        Private nameField As SearchStringField
        
        '''<remarks/>
        Public Property description() As SearchStringField
            Get
                Return Me.descriptionField
            End Get
            Set
                ' Overwrites any earlier description filter outright. Conditions are not merged,
                ' so a second assignment discards the first.
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ContactCategorySearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Category-search criteria. The envelope has the same shape as ContactRoleSearchAdvanced
        ''' but is typed to ContactCategorySearch, so role and category filter trees cannot be mixed
        ''' in one envelope.
        ''' </summary>
        Private criteriaField As ContactCategorySearch
        
        ''' <summary>
        ''' Column selection typed as ContactCategorySearchRow, pairing with the criteria type
        ''' above.
        ''' </summary>
        Private columnsField As ContactCategorySearchRow
        
        ''' <summary>
        ''' Emitted as an attribute of the envelope element, like the role search's identifier, and
        ''' omitted when Nothing.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Second identifier attribute. It and savedSearchId are stored and written separately, and
        ''' nothing here decides which takes precedence.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As ContactCategorySearch
            Get
                Return Me.criteriaField
            End Get
            Set
                ' Assigning a new criteria object replaces the whole tree. The old object is left
                ' untouched and may still be referenced elsewhere.
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As ContactCategorySearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ContactCategorySearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Category filter block, serialized under basic in the common platform namespace declared
        ''' on ContactCategorySearchBasic.
        ''' </summary>
        Private basicField As ContactCategorySearchBasic
        
        ''' <summary>
        ''' Employee join with the same type and element name as in the role search. One
        ''' EmployeeSearchBasic instance could be assigned to both searches; it would then be
        ''' shared, and edits to it would affect both requests.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        '''<remarks/>
        Public Property basic() As ContactCategorySearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ContactCategorySearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' Category filters start at externalId. Unlike ContactRoleSearchBasic there is no
        ''' description member, and a private flag is added at the end.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' Same name and type as the isInactive flag on the role filter block, so this boolean
        ''' filter is written identically for roles and categories.
        ''' </summary>
        Private isInactiveField As SearchBooleanField
        
        Private nameField As SearchStringField
        
        ''' <summary>
        ''' Backing store for the [private] property. The brackets there escape the Visual Basic
        ''' keyword Private, and the XML element is still named private.
        ''' </summary>
        Private privateField As SearchBooleanField
        
        '''<remarks/>
        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property [private]() As SearchBooleanField
            Get
                ' Returns the stored private filter. With no lazy creation, reading it before any
                ' assignment gives Nothing.
                Return Me.privateField
            End Get
            Set
                Me.privateField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class AccountingPeriodSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Criteria for accounting-period searches. AccountingPeriodSearch differs from the contact
        ''' searches by also carrying a notes join.
        ''' </summary>
        Private criteriaField As AccountingPeriodSearch
        
        ''' <summary>
        ''' Row layout for period results, typed as AccountingPeriodSearchRow to match the criteria
        ''' type.
        ''' </summary>
        Private columnsField As AccountingPeriodSearchRow
        
        ''' <summary>
        ''' Serialized as an attribute, like the other envelopes' identifiers, and omitted when
        ''' Nothing.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Script identifier attribute. It may be set alongside savedSearchId or instead of it,
        ''' since nothing here enforces a choice.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As AccountingPeriodSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As AccountingPeriodSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class AccountingPeriodSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Period filter block of type AccountingPeriodSearchBasic, written under a basic element.
        ''' </summary>
        Private basicField As AccountingPeriodSearchBasic
        
        ''' <summary>
        ''' Employee join, typed and named the same as on the contact searches.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        ''' <summary>
        ''' userNotesJoin applies NoteSearchBasic filters. AccountingPeriodSearch is the only search
        ''' class here with a notes join, and it has no customSearchJoin array, so custom-record
        ''' joins cannot be expressed through it.
        ''' </summary>
        Private userNotesJoinField As NoteSearchBasic
        
        '''<remarks/>
        Public Property basic() As AccountingPeriodSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userNotesJoin() As NoteSearchBasic
            Get
                Return Me.userNotesJoinField
            End Get
            Set
                Me.userNotesJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class GiftCertificateSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Gift-certificate criteria, wrapped the same way as in the other envelopes.
        ''' </summary>
        Private criteriaField As GiftCertificateSearch
        
        ''' <summary>
        ''' Column selection typed as GiftCertificateSearchRow.
        ''' </summary>
        Private columnsField As GiftCertificateSearchRow
        
        ''' <summary>
        ''' Attribute on the envelope element, omitted when Nothing.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Written as its own attribute beside savedSearchId when set.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As GiftCertificateSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As GiftCertificateSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class GiftCertificateSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Gift-certificate filter block. GiftCertificateSearchBasic also carries custom-field
        ''' filters through its customFieldList.
        ''' </summary>
        Private basicField As GiftCertificateSearchBasic
        
        ''' <summary>
        ''' Employee join, the same type used on every Search class here.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        ''' <summary>
        ''' Array of custom-record joins. XmlElementAttribute on its property flattens the array:
        ''' each entry becomes its own customSearchJoin element directly under the search, with no
        ''' wrapper. An array of 2 gives two sibling elements, and Nothing or a zero-length array
        ''' gives none.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin
        
        '''<remarks/>
        Public Property basic() As GiftCertificateSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchJoin()
            Get
                ' Hands back the live array. Replacing an element in it after assignment changes
                ' what gets serialized, because the setter kept the caller's array rather than
                ' copying it.
                Return Me.customSearchJoinField
            End Get
            Set
                ' Stores the array reference as given. If the caller later resizes its variable
                ' with ReDim, a new array is created, and this field still points at the old one.
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class GiftCertificateSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' amountAvailableBilled, amountRemaining and originalAmount all use SearchDoubleField. The
        ''' three amount filters share one condition type and differ only by element name.
        ''' </summary>
        Private amountAvailableBilledField As SearchDoubleField
        
        Private amountRemainingField As SearchDoubleField
        
        ''' <summary>
        ''' createdDate, expirationDate and purchaseDate are separate SearchDateField members, so a
        ''' different condition can be set on each date.
        ''' </summary>
        Private createdDateField As SearchDateField
        
        ''' <summary>
        ''' email, giftCertCode, message, name and sender are string filters. No format check is
        ''' made on email or on the code value here.
        ''' </summary>
        Private emailField As SearchStringField
        
        Private expirationDateField As SearchDateField
        
        Private giftCertCodeField As SearchStringField
        
        ''' <summary>
        ''' incomeAccount and liabilityAccount have the same multi-select type. Only the element
        ''' name separates them, so an assignment to the wrong property still serializes without
        ''' error.
        ''' </summary>
        Private incomeAccountField As SearchMultiSelectField
        
        ''' <summary>
        ''' Gift certificates expose internalId and internalIdNumber but no externalId or
        ''' externalIdString members, unlike the contact and bin filter blocks.
        ''' </summary>
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' Named isActive, the reverse wording of isInactive on the role and category blocks. When
        ''' a filter is copied between record kinds, the element name and its wording both change.
        ''' </summary>
        Private isActiveField As SearchBooleanField
        
        Private itemField As SearchMultiSelectField
        
        Private liabilityAccountField As SearchMultiSelectField
        
        Private messageField As SearchStringField
        
        Private nameField As SearchStringField
        
        Private originalAmountField As SearchDoubleField
        
        Private purchaseDateField As SearchDateField
        
        Private senderField As SearchStringField
        
        ''' <summary>
        ''' Unlike the flattened customSearchJoin arrays, XmlArrayItemAttribute keeps a
        ''' customFieldList wrapper with one customField child per entry, in the core namespace.
        ''' IsNullable false skips Nothing entries instead of writing nil elements, so three entries
        ''' with one Nothing give two children. An empty array writes an empty wrapper, and Nothing
        ''' writes none.
        ''' </summary>
        Private customFieldListField() As SearchCustomField
        
        '''<remarks/>
        Public Property amountAvailableBilled() As SearchDoubleField
            Get
                ' Returns Nothing until a filter is assigned. There is no default object, so
                ' setting a nested value requires creating the SearchDoubleField first.
                Return Me.amountAvailableBilledField
            End Get
            Set
                Me.amountAvailableBilledField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property amountRemaining() As SearchDoubleField
            Get
                Return Me.amountRemainingField
            End Get
            Set
                Me.amountRemainingField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property createdDate() As SearchDateField
            Get
                Return Me.createdDateField
            End Get
            Set
                Me.createdDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property email() As SearchStringField
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property expirationDate() As SearchDateField
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property giftCertCode() As SearchStringField
            Get
                Return Me.giftCertCodeField
            End Get
            Set
                Me.giftCertCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property incomeAccount() As SearchMultiSelectField
            Get
                Return Me.incomeAccountField
            End Get
            Set
                Me.incomeAccountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isActive() As SearchBooleanField
            Get
                Return Me.isActiveField
            End Get
            Set
                Me.isActiveField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property item() As SearchMultiSelectField
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property liabilityAccount() As SearchMultiSelectField
            Get
                Return Me.liabilityAccountField
            End Get
            Set
                Me.liabilityAccountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property message() As SearchStringField
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property originalAmount() As SearchDoubleField
            Get
                Return Me.originalAmountField
            End Get
            Set
                Me.originalAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property purchaseDate() As SearchDateField
            Get
                Return Me.purchaseDateField
            End Get
            Set
                Me.purchaseDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sender() As SearchStringField
            Get
                Return Me.senderField
            End Get
            Set
                Me.senderField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchCustomField()
            Get
                ' Returns the stored array. Its length is the caller's choice and is not bounded
                ' here.
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class SubsidiarySearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Subsidiary criteria. SubsidiarySearch carries five typed joins, more than any other
        ''' search class here.
        ''' </summary>
        Private criteriaField As SubsidiarySearch
        
        ''' <summary>
        ''' Column selection typed as SubsidiarySearchRow.
        ''' </summary>
        Private columnsField As SubsidiarySearchRow
        
        ''' <summary>
        ''' Identifier attribute on the subsidiary envelope, omitted when Nothing.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Script identifier attribute, written independently of savedSearchId.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As SubsidiarySearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As SubsidiarySearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class SubsidiarySearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Subsidiary filter block, written under basic.
        ''' </summary>
        Private basicField As SubsidiarySearchBasic
        
        ''' <summary>
        ''' addressJoin, returnAddressJoin and shippingAddressJoin all share AddressSearchBasic.
        ''' Only the property, and so the element name, tells the three apart, so an address filter
        ''' assigned to the wrong one serializes without error under the other join's element.
        ''' </summary>
        Private addressJoinField As AddressSearchBasic
        
        ''' <summary>
        ''' Join through AccountSearchBasic, the only account-typed join in these classes.
        ''' </summary>
        Private defaultAdvanceToApplyAccountJoinField As AccountSearchBasic
        
        ''' <summary>
        ''' Second address join. Each of the three can hold its own AddressSearchBasic, or the same
        ''' instance if the caller assigns it to more than one.
        ''' </summary>
        Private returnAddressJoinField As AddressSearchBasic
        
        Private shippingAddressJoinField As AddressSearchBasic
        
        ''' <summary>
        ''' Employee join, present under this name on every Search class here.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        ''' <summary>
        ''' Custom-record joins, flattened into repeated customSearchJoin elements the same way as
        ''' on GiftCertificateSearch.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin
        
        '''<remarks/>
        Public Property basic() As SubsidiarySearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property addressJoin() As AddressSearchBasic
            Get
                Return Me.addressJoinField
            End Get
            Set
                Me.addressJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property defaultAdvanceToApplyAccountJoin() As AccountSearchBasic
            Get
                Return Me.defaultAdvanceToApplyAccountJoinField
            End Get
            Set
                Me.defaultAdvanceToApplyAccountJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property returnAddressJoin() As AddressSearchBasic
            Get
                Return Me.returnAddressJoinField
            End Get
            Set
                Me.returnAddressJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property shippingAddressJoin() As AddressSearchBasic
            Get
                Return Me.shippingAddressJoinField
            End Get
            Set
                Me.shippingAddressJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class BinSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Bin criteria, in the same envelope layout as the others.
        ''' </summary>
        Private criteriaField As BinSearch
        
        ''' <summary>
        ''' Column selection typed as BinSearchRow.
        ''' </summary>
        Private columnsField As BinSearchRow
        
        ''' <summary>
        ''' Attribute on the bin envelope, omitted when Nothing.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Script identifier attribute, stored and written independently.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As BinSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As BinSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class BinSearch
        Inherits SearchRecord
        
        ''' <summary>
        ''' Bin filter block. Besides GiftCertificateSearchBasic, BinSearchBasic is the only basic
        ''' class here that holds a customFieldList.
        ''' </summary>
        Private basicField As BinSearchBasic
        
        ''' <summary>
        ''' Employee join, as on the other searches.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic
        
        ''' <summary>
        ''' Flattened custom-record joins. A zero-length array and Nothing produce the same output:
        ''' no customSearchJoin elements.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchJoin
        
        '''<remarks/>
        Public Property basic() As BinSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class BinSearchBasic
        Inherits SearchRecordBasic
        
        ''' <summary>
        ''' binNumber is the bin-specific text filter. The remaining members mirror the identifier
        ''' and flag filters of the contact blocks.
        ''' </summary>
        Private binNumberField As SearchStringField
        
        Private externalIdField As SearchMultiSelectField
        
        Private externalIdStringField As SearchStringField
        
        ''' <summary>
        ''' inactive drops the "is" prefix used by isInactive and isActive elsewhere, and the
        ''' element is written as inactive. Copying a flag between record kinds therefore means
        ''' using a different property name.
        ''' </summary>
        Private inactiveField As SearchBooleanField
        
        Private internalIdField As SearchMultiSelectField
        
        Private internalIdNumberField As SearchLongField
        
        ''' <summary>
        ''' location is the only multi-select bin filter apart from the two identifier filters,
        ''' externalId and internalId.
        ''' </summary>
        Private locationField As SearchMultiSelectField
        
        ''' <summary>
        ''' memo is a plain string filter with no length or content check here.
        ''' </summary>
        Private memoField As SearchStringField
        
        ''' <summary>
        ''' Custom-field conditions for bins, wrapped in customFieldList with customField children
        ''' in the core namespace. Nothing entries are skipped, as on gift certificates.
        ''' </summary>
        Private customFieldListField() As SearchCustomField
        
        '''<remarks/>
        Public Property binNumber() As SearchStringField
            Get
                Return Me.binNumberField
            End Get
            Set
                Me.binNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property inactive() As SearchBooleanField
            Get
                Return Me.inactiveField
            End Get
            Set
                Me.inactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property location() As SearchMultiSelectField
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property memo() As SearchStringField
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchCustomField()
            Get
                Return Me.customFieldListField
            End Get
            Set
                ' Stores the caller's array. Assigning Nothing removes the whole customFieldList
                ' element from the output.
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ItemSearchAdvanced
        Inherits SearchRecord
        
        ''' <summary>
        ''' Item criteria, following the same criteria, columns and two-attribute layout as the
        ''' envelopes above.
        ''' </summary>
        Private criteriaField As ItemSearch
        
        ''' <summary>
        ''' Column selection typed as ItemSearchRow, pairing with the ItemSearch criteria.
        ''' </summary>
        Private columnsField As ItemSearchRow
        
        ''' <summary>
        ''' Attribute on the item envelope, omitted when Nothing, as on every envelope here.
        ''' </summary>
        Private savedSearchIdField As String
        
        ''' <summary>
        ''' Script identifier attribute. Like the others, it is written whenever it is not Nothing,
        ''' whether or not savedSearchId or criteria are also set.
        ''' </summary>
        Private savedSearchScriptIdField As String
        
        '''<remarks/>
        Public Property criteria() As ItemSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property columns() As ItemSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                ' Replaces any earlier script identifier. Only the last assigned value is
                ' serialized.
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class
    
End Namespace
