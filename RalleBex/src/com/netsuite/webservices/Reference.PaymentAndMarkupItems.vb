' Defines two XML-serializable data classes, PaymentItem and MarkupItem, which carry item records
' in the urn:accounting_2023_2.lists namespace between .NET code and a SOAP service through
' XmlSerializer. Each class keeps plain private fields behind get/set properties. There is no
' logic, validation or shared state, so whatever a caller assigns is exactly what gets serialized.
' Each value-type field is paired with an XmlIgnore'd Specified flag that decides whether its
' element is written, while reference-type fields are written only when they are not Nothing. Both
' classes inherit Record. internalId and externalId become XML attributes, and the other
' properties become child elements in the order the properties are declared.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PaymentItem
        Inherits Record
        
        ''' <summary>
        ''' A Date cannot be Nothing, so an unset value is DateTime.MinValue (#1/1/0001#).
        ''' XmlSerializer writes this element only when createdDateFieldSpecified is True. When
        ''' reading XML that contains the element, it fills this field and sets the flag.
        ''' </summary>
        Private createdDateField As Date
        
        ''' <summary>
        ''' This is the XmlSerializer "Specified" convention. The flag's property is marked
        ''' XmlIgnore, so the flag itself never appears in the XML, but it gates whether createdDate
        ''' is written. Leaving it False omits the element even if createdDateField holds a real
        ''' date.
        ''' </summary>
        Private createdDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Follows the same Specified rule as createdDate. A lastModifiedDate set without setting
        ''' lastModifiedDateSpecified = True never leaves this object.
        ''' </summary>
        Private lastModifiedDateField As Date
        
        Private lastModifiedDateFieldSpecified As Boolean
        
        Private descriptionField As String
        
        ''' <summary>
        ''' A Nothing reference makes XmlSerializer skip the paymentMethod element entirely, so no
        ''' flag is needed for reference types. The same holds for every RecordRef field below.
        ''' </summary>
        Private paymentMethodField As RecordRef
        
        ''' <summary>
        ''' Because Boolean defaults to False, False alone cannot tell "not set" from "set to
        ''' False". For example, undepFunds = True with undepFundsSpecified still False produces no
        ''' undepFunds element at all.
        ''' </summary>
        Private undepFundsField As Boolean
        
        ''' <summary>
        ''' Set this to True whenever undepFunds should appear in the XML, including when its value
        ''' is False.
        ''' </summary>
        Private undepFundsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Paired with includeChildrenFieldSpecified under the same rule: the element is emitted
        ''' only when that flag is True.
        ''' </summary>
        Private includeChildrenField As Boolean
        
        Private includeChildrenFieldSpecified As Boolean
        
        Private issueProductField As RecordRef
        
        Private accountField As RecordRef
        
        Private customFormField As RecordRef
        
        ''' <summary>
        ''' String fields need no flag. Nothing omits the element, while an empty string "" is
        ''' written as an empty element, so the two are not interchangeable.
        ''' </summary>
        Private itemIdField As String
        
        Private displayNameField As String
        
        ''' <summary>
        ''' To send an explicit false, set isInactive = False and isInactiveSpecified = True, which
        ''' yields &lt;isInactive&gt;false&lt;/isInactive&gt;. With the flag left False, nothing is
        ''' written.
        ''' </summary>
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' Gated by availableToPartnersFieldSpecified in the same way as the other Boolean fields.
        ''' </summary>
        Private availableToPartnersField As Boolean
        
        Private availableToPartnersFieldSpecified As Boolean
        
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Serialized as a subsidiaryList wrapper element holding one recordRef child per entry, in
        ''' the core platform namespace. Nothing omits the wrapper, while an empty array writes an
        ''' empty wrapper.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        ''' <summary>
        ''' A nested TranslationList object. When it is Nothing, the translationsList element is not
        ''' written.
        ''' </summary>
        Private translationsListField As TranslationList
        
        ''' <summary>
        ''' Written as a customFieldList wrapper with one customField child per entry.
        ''' IsNullable:=false on the item attribute means Nothing entries are not emitted as nil
        ''' elements.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Emitted as an XML attribute on the record element rather than as a child element, and
        ''' omitted when Nothing.
        ''' </summary>
        Private internalIdField As String
        
        ''' <summary>
        ''' Also an attribute, like internalId. The two are independent strings, and neither is
        ''' checked against the other here.
        ''' </summary>
        Private externalIdField As String
        
        '''<remarks/>
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                ' The setter stores the value without checking it and does not touch
                ' createdDateSpecified, so callers must set that flag themselves.
                Me.createdDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property createdDateSpecified() As Boolean
            Get
                Return Me.createdDateFieldSpecified
            End Get
            Set
                ' Setting this flag changes only serialization output. It does not alter or reset
                ' createdDateField.
                Me.createdDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property paymentMethod() As RecordRef
            Get
                Return Me.paymentMethodField
            End Get
            Set
                Me.paymentMethodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property undepFunds() As Boolean
            Get
                Return Me.undepFundsField
            End Get
            Set
                Me.undepFundsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property undepFundsSpecified() As Boolean
            Get
                Return Me.undepFundsFieldSpecified
            End Get
            Set
                ' Nothing ties this flag to undepFunds. Setting undepFunds later does not flip it,
                ' and clearing it does not reset the stored Boolean.
                Me.undepFundsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property includeChildren() As Boolean
            Get
                Return Me.includeChildrenField
            End Get
            Set
                Me.includeChildrenField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property includeChildrenSpecified() As Boolean
            Get
                Return Me.includeChildrenFieldSpecified
            End Get
            Set
                Me.includeChildrenFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property issueProduct() As RecordRef
            Get
                Return Me.issueProductField
            End Get
            Set
                Me.issueProductField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property account() As RecordRef
            Get
                Return Me.accountField
            End Get
            Set
                Me.accountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property customForm() As RecordRef
            Get
                Return Me.customFormField
            End Get
            Set
                Me.customFormField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property itemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property availableToPartners() As Boolean
            Get
                Return Me.availableToPartnersField
            End Get
            Set
                Me.availableToPartnersField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property availableToPartnersSpecified() As Boolean
            Get
                Return Me.availableToPartnersFieldSpecified
            End Get
            Set
                Me.availableToPartnersFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                ' Class is a Visual Basic keyword, so the name is bracketed. The identifier is
                ' still "class", and that is the element name XmlSerializer uses.
                Me.classField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property subsidiaryList() As RecordRef()
            Get
                Return Me.subsidiaryListField
            End Get
            Set
                ' The array reference is stored as-is, without a copy. Later changes the caller
                ' makes to the same array's entries show up when this object is serialized.
                Me.subsidiaryListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property translationsList() As TranslationList
            Get
                Return Me.translationsListField
            End Get
            Set
                Me.translationsListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                ' Stores the caller's array reference directly, just as subsidiaryList does, so
                ' the array is shared with the caller.
                Me.customFieldListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                ' No format or emptiness check is applied to the identifier before it is stored.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class MarkupItem
        Inherits Record
        
        ''' <summary>
        ''' Follows the same Date/Specified pairing as in PaymentItem. The date is written only when
        ''' createdDateFieldSpecified is True.
        ''' </summary>
        Private createdDateField As Date
        
        Private createdDateFieldSpecified As Boolean
        
        Private lastModifiedDateField As Date
        
        ''' <summary>
        ''' Gates lastModifiedDate. An unset value would otherwise serialize as DateTime.MinValue.
        ''' </summary>
        Private lastModifiedDateFieldSpecified As Boolean
        
        Private descriptionField As String
        
        ''' <summary>
        ''' nonPosting is emitted only when nonPostingFieldSpecified is True, so both must be set to
        ''' send either True or False.
        ''' </summary>
        Private nonPostingField As Boolean
        
        Private nonPostingFieldSpecified As Boolean
        
        Private accountField As RecordRef
        
        Private includeChildrenField As Boolean
        
        Private includeChildrenFieldSpecified As Boolean
        
        ''' <summary>
        ''' The rate is held as text, not as a number. No parsing, rounding or range check happens
        ''' in this class, and XmlSerializer writes the string exactly as assigned.
        ''' </summary>
        Private rateField As String
        
        ''' <summary>
        ''' Gated by isPreTaxFieldSpecified. For example, isPreTax = True with the flag False sends
        ''' no isPreTax element.
        ''' </summary>
        Private isPreTaxField As Boolean
        
        Private isPreTaxFieldSpecified As Boolean
        
        Private customFormField As RecordRef
        
        Private itemIdField As String
        
        Private issueProductField As RecordRef
        
        ''' <summary>
        ''' A plain string with no length or digit check here. Nothing omits the element, while ""
        ''' writes an empty one.
        ''' </summary>
        Private upcCodeField As String
        
        Private displayNameField As String
        
        Private vendorNameField As String
        
        ''' <summary>
        ''' A RecordRef pointing at another record. When it is Nothing, no parent element is
        ''' written.
        ''' </summary>
        Private parentField As RecordRef
        
        Private isInactiveField As Boolean
        
        ''' <summary>
        ''' Applies the Specified rule to isInactive for MarkupItem, in the same way as in
        ''' PaymentItem.
        ''' </summary>
        Private isInactiveFieldSpecified As Boolean
        
        Private availableToPartnersField As Boolean
        
        Private availableToPartnersFieldSpecified As Boolean
        
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Written as a subsidiaryList wrapper with recordRef children in the core namespace.
        ''' Nothing and an empty array give different XML: no wrapper versus an empty wrapper.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        ''' <summary>
        ''' This and the five RecordRef fields after it are each written only when not Nothing, and
        ''' each is independent of the others. No field is copied from another or defaulted.
        ''' </summary>
        Private taxScheduleField As RecordRef
        
        Private deferredRevenueAccountField As RecordRef
        
        Private expenseAccountField As RecordRef
        
        Private incomeAccountField As RecordRef
        
        Private revRecScheduleField As RecordRef
        
        Private salesTaxCodeField As RecordRef
        
        Private translationsListField As TranslationList
        
        ''' <summary>
        ''' Serialized as a customFieldList wrapper with customField children. Nothing entries are
        ''' skipped because IsNullable:=false.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Written as an attribute on the MarkupItem element, not as a child element.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                ' Assigning a date here does not mark it for output. createdDateSpecified must
                ' also be set to True.
                Me.createdDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property createdDateSpecified() As Boolean
            Get
                Return Me.createdDateFieldSpecified
            End Get
            Set
                Me.createdDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property nonPosting() As Boolean
            Get
                Return Me.nonPostingField
            End Get
            Set
                Me.nonPostingField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property nonPostingSpecified() As Boolean
            Get
                Return Me.nonPostingFieldSpecified
            End Get
            Set
                ' Setting this flag does not change nonPostingField. An unset nonPosting with the
                ' flag True serializes as false.
                Me.nonPostingFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property account() As RecordRef
            Get
                Return Me.accountField
            End Get
            Set
                Me.accountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property includeChildren() As Boolean
            Get
                Return Me.includeChildrenField
            End Get
            Set
                Me.includeChildrenField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property includeChildrenSpecified() As Boolean
            Get
                Return Me.includeChildrenFieldSpecified
            End Get
            Set
                Me.includeChildrenFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property rate() As String
            Get
                Return Me.rateField
            End Get
            Set
                ' Stores the text verbatim. Any formatting of the rate is left to the caller.
                Me.rateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isPreTax() As Boolean
            Get
                Return Me.isPreTaxField
            End Get
            Set
                Me.isPreTaxField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isPreTaxSpecified() As Boolean
            Get
                Return Me.isPreTaxFieldSpecified
            End Get
            Set
                Me.isPreTaxFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property customForm() As RecordRef
            Get
                Return Me.customFormField
            End Get
            Set
                Me.customFormField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property itemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property issueProduct() As RecordRef
            Get
                Return Me.issueProductField
            End Get
            Set
                Me.issueProductField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property upcCode() As String
            Get
                Return Me.upcCodeField
            End Get
            Set
                Me.upcCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vendorName() As String
            Get
                Return Me.vendorNameField
            End Get
            Set
                Me.vendorNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property parent() As RecordRef
            Get
                Return Me.parentField
            End Get
            Set
                Me.parentField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property availableToPartners() As Boolean
            Get
                Return Me.availableToPartnersField
            End Get
            Set
                Me.availableToPartnersField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property availableToPartnersSpecified() As Boolean
            Get
                Return Me.availableToPartnersFieldSpecified
            End Get
            Set
                Me.availableToPartnersFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                ' Class is bracketed because it is a keyword. The serialized element name is
                ' "class".
                Me.classField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property subsidiaryList() As RecordRef()
            Get
                Return Me.subsidiaryListField
            End Get
            Set
                ' The array is shared with the caller rather than copied, so it should not be
                ' mutated while serialization is in progress.
                Me.subsidiaryListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property taxSchedule() As RecordRef
            Get
                Return Me.taxScheduleField
            End Get
            Set
                Me.taxScheduleField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property deferredRevenueAccount() As RecordRef
            Get
                Return Me.deferredRevenueAccountField
            End Get
            Set
                Me.deferredRevenueAccountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property expenseAccount() As RecordRef
            Get
                Return Me.expenseAccountField
            End Get
            Set
                Me.expenseAccountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property incomeAccount() As RecordRef
            Get
                Return Me.incomeAccountField
            End Get
            Set
                Me.incomeAccountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property revRecSchedule() As RecordRef
            Get
                Return Me.revRecScheduleField
            End Get
            Set
                Me.revRecScheduleField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property salesTaxCode() As RecordRef
            Get
                Return Me.salesTaxCodeField
            End Get
            Set
                Me.salesTaxCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property translationsList() As TranslationList
            Get
                Return Me.translationsListField
            End Get
            Set
                Me.translationsListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                ' Stores the caller's array reference as-is, in the same way as subsidiaryList.
                Me.customFieldListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                ' No validation is applied. The value becomes the externalId attribute, and a
                ' value of Nothing leaves the attribute out.
                Me.externalIdField = value
            End Set
        End Property
    End Class
    
End Namespace
